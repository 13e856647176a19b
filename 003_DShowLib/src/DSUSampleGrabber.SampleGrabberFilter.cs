using System;
using System.Runtime.InteropServices;
using DSInterface;

namespace DShowLib
{
    public sealed partial class DSUSampleGrabber
    {
        public partial class FrameCapture
        {
            /// <summary>
            /// [概 要] グラフとフィルタ・ピン・サンプルグラバ・読込バッファを解放する。
            /// </summary>
            /// <remarks>
            /// [機 能] 取得中ならば停止してから解放し、グラフのない状態に戻す。
            /// </remarks>
            public void Release()
            {
                CaptureStop();

                DSUtility.ReleaseInstance(ref mSmp);
                DSUtility.ReleaseInstance(ref mPin);
                DSUtility.ReleaseInstance(ref mFlt);
                DSUtility.ReleaseInstance(ref mGrp);

                if (mBuff != IntPtr.Zero)
                {
                    Marshal.FreeHGlobal(mBuff);
                    mBuff = IntPtr.Zero;
                }

                mFmt = PIXELFORMATYPE.Unknown;
                mSize = System.Drawing.Size.Empty;
                mIsLoop = false;
            }

            /// <summary>
            /// [概 要] サンプルグラバフィルタを作成し、フォーマットを指定してグラフに追加する。
            /// </summary>
            /// <param name="FormatType">サンプルグラバが受け取る画像フォーマット(Unknownならば指定しない)</param>
            /// <returns>追加したサンプルグラバのフィルタ</returns>
            private IBaseFilter InsertSampleGrabberFilter(PIXELFORMATYPE FormatType)
            {
                IBaseFilter SmpFlt = (IBaseFilter)new SampleGrabber();
                ISampleGrabber Smp = (ISampleGrabber)SmpFlt;

                DSStructure.AM_MEDIA_TYPE mt = new DSStructure.AM_MEDIA_TYPE();
                mt.majorType = new Guid(DSConst.MediaTypeGUID.MEDIATYPE_Video);
                switch (FormatType)
                {
                    case PIXELFORMATYPE.BGR24:
                        mt.subType = new Guid(DSConst.MediaTypeGUID.MEDIASUBTYPE_RGB24);
                        break;
                    case PIXELFORMATYPE.BGR32:
                        mt.subType = new Guid(DSConst.MediaTypeGUID.MEDIASUBTYPE_RGB32);
                        break;
                }
                mt.formatType = new Guid(DSConst.FormatTypeGUID.FORMAT_VideoInfo);
                Smp.SetMediaType(mt);

                mGrp.AddFilter(SmpFlt, SAMPLEGRABBERFILTERCAPTION);

                mSmp = Smp;
                mFmt = FormatType;
                return SmpFlt;
            }
        }
    }
}
