// The members of USBComm (the USB library of cs_version.cs) that cs_version.cs lacks. The device is
// reached through the USB driver stand-in, stubs/usbdriver.
using System;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using usbdriver;

namespace libProgrammerUSB {
	internal struct USB_Configuration {
		public uint bufferSize;   // receive buffer, bytes
		public uint writeTimeout; // ms (0 = no limit)
		public uint readTimeout;  // ms (0 = no limit)
	}

	public partial class USBComm : IDisposable {
		// 0, 0x20001020 (read time-out) and 0x20001021 (write time-out) are the codes the callers test;
		// the callers test the open and I/O error codes for non-zero only.
		private const uint USB_OK = 0u, USB_ERR_OPEN = 0x20001001u, USB_ERR_IO = 0x20001002u;
		private const uint USB_ERR_READ_TIMEOUT = 0x20001020u, USB_ERR_WRITE_TIMEOUT = 0x20001021u;
		private static readonly Encoding sjis = Encoding.GetEncoding(932);
		/// <summary>
		/// Guards the ring fields and flags shared with the receive thread; changes are followed by
		/// PulseAll so waiters re-check.
		/// </summary>
		private readonly object rxLock = new object();
		/// <summary>
		/// Ring buffer: rxCount bytes start at rxHead and wrap to index 0.
		/// </summary>
		private byte[] rxBuf;
		private int rxHead, rxCount;
		private bool rxRunning, rxStop;

		public unsafe bool isOpen {
			get { return hDevice != null; }
		}

		public unsafe uint USB_OpenDevice(uint index) {
			// A second open while a handle is held fails and keeps the first handle.
			if (hDevice != null) return USB_ERR_OPEN;
			string[] paths = UsbDriver.Enumerate();
			nDevices = (uint) paths.Length;
			deviceList = new DeviceList[nDevices];
			for (int i = 0; i < paths.Length; i++) {
				deviceList[i] = new DeviceList();
				deviceList[i].path = paths[i];
			}
			if (index >= nDevices) return USB_ERR_OPEN;
			IntPtr h = UsbDriver.Open(deviceList[index].path);
			if (h == IntPtr.Zero) return USB_ERR_OPEN;
			// The configuration must exist before the ring is sized from bufferSize below.
			LoadConf();
			hDevice = (void*) h;
			maxPacketSize = 32768u;
			rxBuf = new byte[conf->bufferSize];
			// Reset before the thread starts, so a reopen after close begins empty.
			rxHead = rxCount = 0;
			rxStop = false;
			rxRunning = true;
			return StartRecieveDataThread();
		}

		public unsafe uint USB_CloseDevice() {
			if (hDevice == null) return USB_OK;
			// Blocks until the receive thread clears rxRunning, so the handle is closed only after
			// the thread stops using it.
			lock (rxLock) {
				rxStop = true;
				Monitor.PulseAll(rxLock);
				while (rxRunning) Monitor.Wait(rxLock);
			}
			UsbDriver.Close((IntPtr) hDevice);
			hDevice = null;
			rxBuf = null;
			return USB_OK;
		}

		public unsafe uint USB_SetTimeout(uint writeTimeout, uint readTimeout) {
			// Works before any open; the next writes and reads use the new values.
			LoadConf();
			conf->writeTimeout = writeTimeout;
			conf->readTimeout = readTimeout;
			return USB_OK;
		}

		public uint USB_SendData(string data, uint size, ref uint sent) {
			data = data ?? "";
			// size counts characters, not bytes: "abcdef" with size 4 sends the encoded bytes of
			// "abcd".
			byte[] b = sjis.GetBytes(data.Substring(0, (int) Math.Min(size, (uint) data.Length)));
			return USB_SendDataB(b, (uint) b.Length, ref sent);
		}

		public unsafe uint USB_SendDataB(byte[] data, uint size, ref uint sent) {
			int n;
			sent = 0;
			if (hDevice == null) return USB_ERR_IO;
			int r = UsbDriver.Write((IntPtr) hDevice, data, (int) size, out n, (int) conf->writeTimeout);
			// Set even on timeout or error, so a partial write is visible to the caller.
			sent = (uint) n;
			return r == UsbDriver.OK ? USB_OK : r == UsbDriver.TIMEOUT ? USB_ERR_WRITE_TIMEOUT : USB_ERR_IO;
		}

		/// <summary>Assigns to data what has arrived (at most size bytes, 0 = all), waiting up to the read
		/// timeout for the first byte.</summary>
		public uint USB_ReceiveData(ref string data, uint size, ref uint received) {
			byte[] b;
			uint r = Take(size != 0 ? size : defaultReadSize, out b);
			data = r == USB_OK ? sjis.GetString(b) : "";
			received = r == USB_OK ? (uint) b.Length : 0;
			return r;
		}

		public uint USB_ReceiveDataB(byte[] data, uint size, ref uint received) {
			byte[] b;
			// Capped at the array length: size 0 or 50 with a 16-byte array takes at most 16
			// bytes, copied to its start.
			uint r = Take(size != 0 && size < data.Length ? size : (uint) data.Length, out b);
			received = r == USB_OK ? (uint) b.Length : 0;
			if (r == USB_OK) Buffer.BlockCopy(b, 0, data, 0, b.Length);
			return r;
		}

		public unsafe void Dispose() {
			// Closing first stops the receive thread; a later open or timeout call allocates a
			// fresh configuration through LoadConf.
			USB_CloseDevice();
			if (conf != null) {
				Marshal.FreeHGlobal((IntPtr) conf);
				conf = null;
			}
		}

		private unsafe void LoadConf() {
			// Defaults are filled only once, so values set by USB_SetTimeout are kept.
			if (conf != null) return;
			conf = (USB_Configuration*) Marshal.AllocHGlobal(sizeof(USB_Configuration));
			conf->bufferSize = libPRGUSB_BUFFER_SIZE_DEF;
			conf->writeTimeout = USB_INIT_RESET_TIMEOUT_DEF;
			conf->readTimeout = USB_INIT_RESET_TIMEOUT_DEF;
		}

		private unsafe uint Take(uint max, out byte[] b) {
			b = null;
			if (hDevice == null) return USB_ERR_IO;
			uint timeout = conf->readTimeout;
			// The deadline is fixed once, so early wake-ups wait only the remaining time; a
			// timeout of 0 waits without limit.
			DateTime end = DateTime.UtcNow.AddMilliseconds(timeout);
			lock (rxLock) {
				while (rxCount == 0) {
					// With the receive thread stopped and nothing buffered, fails at once instead
					// of waiting.
					if (!rxRunning) return USB_ERR_IO;
					int left = (int) Math.Ceiling((end - DateTime.UtcNow).TotalMilliseconds);
					if (timeout == 0) Monitor.Wait(rxLock);
					else if (left <= 0) return USB_ERR_READ_TIMEOUT;
					else Monitor.Wait(rxLock, left);
				}
				// 10 buffered with max 4 takes 4 and leaves 6; max 0 takes all.
				int n = max == 0 || max > rxCount ? rxCount : (int) max;
				// Copies around the wrap: with 16 bytes, rxHead 14 and n 5, two bytes come from
				// 14-15, three from 0-2, and rxHead becomes 3.
				int first = Math.Min(n, rxBuf.Length - rxHead);
				b = new byte[n];
				Buffer.BlockCopy(rxBuf, rxHead, b, 0, first);
				Buffer.BlockCopy(rxBuf, 0, b, first, n - first);
				rxHead = (rxHead + n) % rxBuf.Length;
				rxCount -= n;
				Monitor.PulseAll(rxLock);
				return USB_OK;
			}
		}

		/// <summary>Moves what the driver reads into rxBuf until the device is closed or gone.</summary>
		private unsafe void RecieveDataThread() {
			IntPtr h = (IntPtr) hDevice;
			byte[] chunk = new byte[maxPacketSize];
			bool stop = false;
			while (!stop) {
				int n;
				// The 100 ms wait lets the loop see rxStop regularly; a TIMEOUT result only
				// repeats the read.
				int r = UsbDriver.Read(h, chunk, chunk.Length, out n, 100);
				lock (rxLock) {
					while (r == UsbDriver.OK && rxCount + n > rxBuf.Length && !rxStop) Monitor.Wait(rxLock);
					if (r == UsbDriver.OK && !rxStop) {
						int tail = (rxHead + rxCount) % rxBuf.Length;
						int first = Math.Min(n, rxBuf.Length - tail);
						Buffer.BlockCopy(chunk, 0, rxBuf, tail, first);
						Buffer.BlockCopy(chunk, first, rxBuf, 0, n - first);
						rxCount += n;
					}
					// A driver error ends the thread like a stop; Take calls with nothing buffered
					// then fail, and USB_CloseDevice can continue.
					stop = rxStop || r == UsbDriver.ERROR;
					if (stop) rxRunning = false;
					Monitor.PulseAll(rxLock);
				}
			}
		}
	}
}

namespace std {
	internal static class Module1 {
		/// <summary>
		/// Copies the whole struct at s over the one at p.
		/// </summary>
		public unsafe static void me(NativeCopyOps* p, NativeCopyOps* s) {
			*p = *s;
		}

		/// <summary>
		/// Same whole-struct copy for the move type.
		/// </summary>
		public unsafe static void nq(NativeMoveOps* p, NativeMoveOps* s) {
			*p = *s;
		}
	}
}
