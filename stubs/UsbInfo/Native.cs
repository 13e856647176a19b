// Stand-in for the native CUsbInfo class that UsbInfoLib.UsbInfo wraps (Windows SetupAPI and USB hub
// IOCTL calls). Its device tree holds one device, the stand-in splicer's composite device
// ("USB Composite Device", VID 0x1B58, PID 0x0110), connected at the speed named by the environment
// variable USBINFO_STUB_SPEED: "1.1" (full speed) or "2.0" (high speed, the default). The tree is
// read when the object is constructed and again on each rescan (ScanForHardwareChanges).
using System;
using System.Runtime.InteropServices;

namespace UsbInfoLib
{
    [StructLayout(LayoutKind.Sequential, Size = 92)]
    public unsafe struct CUsbInfo
    {
        internal uint VendorId;
        internal uint ProductId;
        internal int Speed;
        internal fixed char Description[32];
    }

    public static unsafe class Native
    {
        // USB_DEVICE_SPEED values of the hub connection information.
        private const int UsbFullSpeed = 1;
        private const int UsbHighSpeed = 2;
        private const int CR_SUCCESS = 0;

        public static void* Alloc(uint size)
        {
            return (void*)Marshal.AllocHGlobal((int)size);
        }

        public static void Free(void* memory)
        {
            Marshal.FreeHGlobal((IntPtr)memory);
        }

        public static CUsbInfo* Construct(CUsbInfo* info)
        {
            Enumerate(info);
            return info;
        }

        public static void Delete(CUsbInfo* info)
        {
            *info = default(CUsbInfo);
        }

        // CM_Reenumerate_DevNode on the root: the device tree is read again.
        public static int ScanForHardwareChanges(CUsbInfo* info)
        {
            Enumerate(info);
            return CR_SUCCESS;
        }

        // 1 when the named device with this VID/PID is connected below USB 2.0 high speed.
        public static int CheckUsbVer11Device(CUsbInfo* info, char* deviceName, uint vendorId, uint productId)
        {
            string name = new string(deviceName);
            string found = new string(info->Description);
            if (info->VendorId != vendorId || info->ProductId != productId || name != found)
            {
                return 0;
            }
            return info->Speed < UsbHighSpeed ? 1 : 0;
        }

        private static void Enumerate(CUsbInfo* info)
        {
            string speed = Environment.GetEnvironmentVariable("USBINFO_STUB_SPEED");
            info->VendorId = 0x1B58;
            info->ProductId = 0x0110;
            info->Speed = speed != null && speed.Trim().StartsWith("1.") ? UsbFullSpeed : UsbHighSpeed;
            string description = "USB Composite Device";
            for (int i = 0; i < 32; i++)
            {
                info->Description[i] = i < description.Length ? description[i] : '\0';
            }
        }
    }
}
