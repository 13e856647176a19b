using System;

namespace DShowLib
{
    /// <summary>
    /// [概 要] DirectShowで使う定数群。
    /// </summary>
    public static class DSConst
    {
        public const int S_OK = 0;
        public const int S_FALSE = 1;
        public const int E_ABORT = unchecked((int)0x80004004);
        public const int VFW_E_WRONG_STATE = unchecked((int)0x80040227);
        public const int VFW_S_STATE_INTERMEDIATE = 0x00040237;

        // イベントコード
        public const int EC_COMPLETE = 0x01;

        // OLE Automation の真偽値
        public const int OATRUE = -1;
        public const int OAFALSE = 0;

        public enum PIN_DIRECTION
        {
            PINDIR_INPUT = 0,
            PINDIR_OUTPUT = 1
        }

        /// <summary>
        /// グラフの状態。Busy* は状態遷移が終わっていないことを表す。
        /// </summary>
        public enum FILTER_STATE
        {
            Stopped = 0,
            Paused = 1,
            Running = 2,
            BusyToStopped = 3,
            BusyToPaused = 4,
            BusyToRunning = 5
        }

        public static class FilterCategoryGUID
        {
            public const string CLSID_VideoInputDeviceCategory = "860bb310-5d01-11d0-bd3b-00a0c911ce86";
            public const string CLSID_VideoCompressorCategory = "33d9a760-90c8-11d0-bd43-00a0c911ce86";
        }

        public static class FormatTypeGUID
        {
            public const string FORMAT_VideoInfo = "05589f80-c356-11ce-bf01-00aa0055595a";
        }

        public static class MediaTypeGUID
        {
            public const string MEDIATYPE_Video = "73646976-0000-0010-8000-00aa00389b71";
            public const string MEDIASUBTYPE_RGB24 = "e436eb7d-524f-11ce-9f53-0020af0ba770";
            public const string MEDIASUBTYPE_RGB32 = "e436eb7e-524f-11ce-9f53-0020af0ba770";
        }
    }
}
