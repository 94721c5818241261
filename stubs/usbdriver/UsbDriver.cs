// Stands in for the USB device driver: the calls under libProgrammerUSB (enumerate, open, close,
// write, read with timeouts). The device is the device stand-in's USB port, reached over TCP on
// 127.0.0.1 as a raw byte stream; the port is environment variable AIRCONNECT_USB_PORT (default 8082).
using System;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;

namespace usbdriver {
	public static class UsbDriver {
		public const int OK = 0, TIMEOUT = 1, ERROR = 2;

		/// <summary>Device paths: the one configured port.</summary>
		public static string[] Enumerate() {
			string port = Environment.GetEnvironmentVariable("AIRCONNECT_USB_PORT");
			return new string[] { "127.0.0.1:" + (string.IsNullOrEmpty(port) ? "8082" : port) };
		}

		/// <summary>Opens a device path; returns its handle, or IntPtr.Zero when nothing answers.</summary>
		public static IntPtr Open(string path) {
			int i = path.LastIndexOf(':');
			Socket s = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
			try {
				s.Connect(IPAddress.Parse(path.Substring(0, i)), int.Parse(path.Substring(i + 1)));
				s.NoDelay = true;
				s.Blocking = false;
				return GCHandle.ToIntPtr(GCHandle.Alloc(s));
			} catch (Exception) {
				s.Close();
				return IntPtr.Zero;
			}
		}

		public static void Close(IntPtr h) {
			GCHandle g = GCHandle.FromIntPtr(h);
			((Socket)g.Target).Close();
			g.Free();
		}

		/// <summary>Writes len bytes; TIMEOUT when the device takes nothing for timeoutMs (0 = no limit).</summary>
		public static int Write(IntPtr h, byte[] buf, int len, out int done, int timeoutMs) {
			done = 0;
			try {
				Socket s = (Socket)GCHandle.FromIntPtr(h).Target;
				while (done < len) {
					if (!Wait(s, SelectMode.SelectWrite, timeoutMs)) return TIMEOUT;
					SocketError e;
					// The segment-list Send sends once and returns; Mono's Send(byte[], ...) retries until all is sent.
					int n = s.Send(new ArraySegment<byte>[] { new ArraySegment<byte>(buf, done, len - done) }, SocketFlags.None, out e);
					if (e == SocketError.WouldBlock) continue;
					if (e != SocketError.Success) return ERROR;
					done += n;
				}
				return OK;
			} catch (Exception) {
				return ERROR;
			}
		}

		/// <summary>Reads what has arrived, up to len bytes, waiting up to timeoutMs (0 = no limit) for the
		/// first; ERROR when the device has gone.</summary>
		public static int Read(IntPtr h, byte[] buf, int len, out int done, int timeoutMs) {
			done = 0;
			try {
				Socket s = (Socket)GCHandle.FromIntPtr(h).Target;
				if (!Wait(s, SelectMode.SelectRead, timeoutMs)) return TIMEOUT;
				SocketError e;
				int n = s.Receive(buf, 0, len, SocketFlags.None, out e);
				if (e == SocketError.WouldBlock) return TIMEOUT;
				if (e != SocketError.Success || n == 0) return ERROR;
				done = n;
				return OK;
			} catch (Exception) {
				return ERROR;
			}
		}

		static bool Wait(Socket s, SelectMode mode, int timeoutMs) {
			DateTime end = DateTime.UtcNow.AddMilliseconds(timeoutMs);
			while (true) {
				int left = timeoutMs == 0 ? 1000 : Math.Min(1000, (int)Math.Ceiling((end - DateTime.UtcNow).TotalMilliseconds));
				if (left <= 0) return false;
				if (s.Poll(left * 1000, mode)) return true;
			}
		}
	}
}
