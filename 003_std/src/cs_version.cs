/*
 * Declares two native-layout structs whose static copy and move methods hand both pointers to
 * Module1, and a partial USB class holding a device handle, a device list and static defaults. The
 * instance constructor starts with a null configuration pointer and a zero read size.
 * StartRecieveDataThread runs RecieveDataThread on a new thread and returns 0 at once.
 */
using System.Runtime.CompilerServices;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Threading;
using Microsoft.Win32;
using Microsoft.VisualC;

namespace std {
	[NativeCppClass]
	[MiscellaneousBits(64)]
	[DebugInfoInPDB]
	internal struct NativeCopyOps
	{
		[SpecialName]
		public unsafe static void CopyFrom(NativeCopyOps* p, NativeCopyOps* s)
		{
			Module1.me(p, s);
		}
	}
}
namespace libProgrammerUSB {
	internal class DeviceList {
		public string path;
		public string serial;
		public DeviceList(){}
	}
	public partial class USBComm {
		private unsafe void* hDevice;
		private static uint libPRGUSB_BUFFER_SIZE_DEF;
		private static uint USB_INIT_RESET_TYPE_DEF;
		private static uint USB_INIT_RESET_TIMEOUT_DEF;
		private static uint USB_DRV_VERSION;
		private static uint USB_DRV_FUNC;
		private int tmout_split_count;
		private uint maxPacketSize;
		private unsafe USB_Configuration* conf;
		private uint defaultReadSize;
		private uint nDevices;
		private DeviceList[] deviceList;
		public unsafe USBComm() {
			this.conf = (USB_Configuration*) null;
			this.defaultReadSize = (uint) 0;
		}

		public uint StartRecieveDataThread()
		{
			Thread RThread = null;
			RThread = new Thread(RecieveDataThread);
			// The thread object is not kept, so nothing here can later join or stop it.
			RThread.Start();
			uint num = 0;
			return num;
		}

		/// <summary>
		/// Runs once, before the first use of USBComm, so these defaults are set before any
		/// instance code reads them.
		/// </summary>
		static USBComm() {
			USB_DRV_FUNC = 1u;
			USB_DRV_VERSION = 131072u;
			USB_INIT_RESET_TIMEOUT_DEF = 1000u;
			USB_INIT_RESET_TYPE_DEF = 0u;
			libPRGUSB_BUFFER_SIZE_DEF = 8388608u;
		}
	}
}
namespace std {
	[DebugInfoInPDB]
	[NativeCppClass]
	[MiscellaneousBits(64)]
	internal struct NativeMoveOps
	{
		[SpecialName]
		public unsafe static void MoveFrom(NativeMoveOps* p, NativeMoveOps* s)
		{
			Module1.nq(p, s);
		}
	}
}
