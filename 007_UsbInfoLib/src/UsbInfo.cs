/*
 * Wraps a native USB information object held through an unmanaged pointer: the constructor
 * allocates and constructs it, the two query methods pass it to native calls, and Dispose(true)
 * deletes, frees and clears it.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;

namespace UsbInfoLib
{
    public class UsbInfo : IDisposable
    {
        private unsafe CUsbInfo* cInfo;

        public unsafe UsbInfo()
        {
            // Raw 92-byte block for the native object, which is constructed in place below; a null
            // allocation leaves the pointer null without calling Construct.
            CUsbInfo* memory = (CUsbInfo*)Native.Alloc(92u);
            bool constructed = false;
            CUsbInfo* info;
            try
            {
                info = memory != null ? Native.Construct(memory) : null;
                constructed = true;
            }
            finally
            {
                // If Construct throws, constructed stays false and the block is freed here rather
                // than leaked.
                if (!constructed)
                {
                    Native.Free(memory);
                }
            }
            cInfo = info;
        }

        /// <summary>
        /// True when the named device with this vendor and product ID is connected at USB 1.1
        /// (low or full speed).
        /// </summary>
        public unsafe bool CheckUsbVer11Device(string deviceName, uint vendorId, uint productId)
        {
            // The name is copied to unmanaged UTF-16 memory and released in finally even if the
            // native call throws.
            IntPtr name = Marshal.StringToHGlobalUni(deviceName);
            try
            {
                return Native.CheckUsbVer11Device(cInfo, (char*)name, vendorId, productId) != 0;
            }
            finally
            {
                Marshal.FreeHGlobal(name);
            }
        }

        /// <summary>
        /// Asks Plug and Play to enumerate the devices again; true when the rescan succeeded.
        /// </summary>
        public unsafe bool ScanForHardwareChanges()
        {
            // Here a zero native result means success, unlike the check above where nonzero means
            // true.
            return Native.ScanForHardwareChanges(cInfo) == 0;
        }

        private unsafe void Destructor()
        {
            if (cInfo != null)
            {
                Native.Delete(cInfo);
                Native.Free(cInfo);
            }
        }

        // finalizer
        private unsafe void Finalizer()
        {
            if (cInfo != null)
            {
                Native.Delete(cInfo);
                Native.Free(cInfo);
            }
        }

        [HandleProcessCorruptedStateExceptions]
        protected unsafe virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                if (cInfo != null)
                {
                    // The object is torn down before its memory is released; nulling the pointer
                    // stops a repeated Dispose(true) from doing both again.
                    Native.Delete(cInfo);
                    Native.Free(cInfo);
                    cInfo = null;
                }
            }
            else
            {
                Finalizer();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
