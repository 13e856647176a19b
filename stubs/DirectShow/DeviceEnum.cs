// Stand-in for the DirectShow System Device Enumerator (CLSID_SystemDeviceEnum) and the device
// monikers it returns. The machine it stands for has one camera, "USB Video Device", in
// CLSID_VideoInputDeviceCategory and one video compressor, "Microsoft Windows Media Video 9", in
// CLSID_VideoCompressorCategory (both names are the program's default settings); other
// categories are empty. With DSHOW_STAND_IN_CAMERA=none in the environment the machine has no
// camera (the video input category is empty too).
using System;
using System.Collections.Generic;
using DShowLib;

namespace DSInterface
{
    public class SystemDeviceEnum : ICreateDevEnum
    {
        public int CreateClassEnumerator(ref Guid clsidDeviceClass, out IEnumMoniker ppEnumMoniker, int dwFlags)
        {
            List<DeviceMoniker> Devices = new List<DeviceMoniker>();
            if (clsidDeviceClass == new Guid(DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory)
                && Environment.GetEnvironmentVariable("DSHOW_STAND_IN_CAMERA") != "none")
            {
                Devices.Add(new DeviceMoniker("USB Video Device", () => new VideoInputDevice()));
            }
            else if (clsidDeviceClass == new Guid(DSConst.FilterCategoryGUID.CLSID_VideoCompressorCategory))
            {
                Devices.Add(new DeviceMoniker("Microsoft Windows Media Video 9", () => new VideoCompressor()));
            }
            if (Devices.Count == 0)
            {
                ppEnumMoniker = null;
                return DSConst.S_FALSE;
            }
            ppEnumMoniker = new Enumerator<DeviceMoniker>(Devices);
            return DSConst.S_OK;
        }
    }

    internal sealed class DeviceMoniker : IMoniker, IPropertyBag
    {
        private readonly string mName;
        private readonly Func<BaseFilter> mCreate;

        public DeviceMoniker(string name, Func<BaseFilter> create)
        {
            mName = name;
            mCreate = create;
        }

        /// <summary>Creates a new filter for the device.</summary>
        public void BindToObject(object pbc, IMoniker pmkToLeft, ref Guid riidResult, out object ppvResult)
        {
            ppvResult = Query(mCreate(), riidResult);
        }

        /// <summary>The device's property bag (FriendlyName).</summary>
        public void BindToStorage(object pbc, IMoniker pmkToLeft, ref Guid riid, out object ppvObj)
        {
            ppvObj = Query(this, riid);
        }

        public void Read(string pszPropName, out object pVar, object pErrorLog)
        {
            if (pszPropName != "FriendlyName")
            {
                throw HResult.Error(HResult.E_INVALIDARG);
            }
            pVar = mName;
        }

        private static object Query(object obj, Guid iid)
        {
            foreach (Type T in obj.GetType().GetInterfaces())
            {
                if (T.GUID == iid)
                {
                    return obj;
                }
            }
            throw HResult.Error(HResult.E_NOINTERFACE);
        }
    }
}
