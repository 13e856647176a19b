/*
 * FrameCapture builds a DirectShow graph that runs frames from a capture device or a video file
 * through a sample grabber, and then reads the latest frame as raw bytes or as a Bitmap. Each
 * CreateGraph overload first obtains a graph, a source filter and its output pin. It then hands
 * them to the four-argument overload, which inserts the grabber, connects and renders the graph,
 * and records the video size. CaptureStart runs the graph, and CaptureStop stops it. For file
 * sources, a thread from DSUtilityPlay rewinds at each end of stream and calls CaptureLoop, which
 * raises OnLoop. GetCurrentBuffer and QueryFrameBitmap copy the grabber's last sample into a
 * buffer that the instance owns and reuses.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using DSInterface;





namespace DShowLib
{
    // サンプルグラバフィルタに関する関数群
    public sealed partial class DSUSampleGrabber
    {
        /// <summary>
        /// [概 要]フレーム取得コンポーネント。
        /// </summary>
        /// <remarks>
        /// [機 能]カメラ・レンダラを指定しフレームを取得するグラフを作成する。
        /// [参 照]
        /// </remarks>
        public partial class FrameCapture
        {
            // 定数
            public const string CAPTUREFILTERCAPTION = "CAMERA";
            public const string SAMPLEGRABBERFILTERCAPTION = "SAMPLEGRABBER";

            /// <summary>
            /// Receives the pass count, which starts at 1, and can set PlayStop to true to end file
            /// looping after the current pass.
            /// </summary>
            public delegate void OnLoopEventHandler(int LoopCount, ref bool PlayStop);

            /// <summary>
            /// Raised from CaptureLoop on the loop thread, not on the caller's thread, once each
            /// time a file source reaches its end.
            /// </summary>
            public event OnLoopEventHandler OnLoop;

            /// <summary>
            /// [概 要] ピクセルフォーマットタイプの列挙型。
            /// </summary>
            /// <remarks>
            /// [機 能]画像フォーマットの種類を表す。
            /// [参 照]なし
            /// </remarks>
            public enum PIXELFORMATYPE
            {
                /// <summary>対応しているフォーマットでない場合。</summary>
                Unknown = 0,
                /// <summary>RGB 24ビット</summary>
                BGR24 = 3,
                /// <summary>RGB 32ビット</summary>
                BGR32 = 4
            }

            /// <summary>
            /// [概要]DirectShowのカメラ取得用のグラフに使うデバイスの名前を返す。
            /// </summary>
            /// <remarks>
            /// [機能]DirectShowのカメラ取得用のグラフに使うデバイスの名前を返す。
            /// [参照先]なし
            /// </remarks>
            public static System.Collections.Generic.List<DSUtility.FILTERINFORMATION> GetCameraName()
            {
                // カメラフィルタコレクションを取得
                return DSUtility.EnumFilters(DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory);
            }

            // プロパティ群
            // フレーム取得用フィルタグラフのインターフェイス
            // 開けて通知しないとリークするので注意
            protected IGraphBuilder mGrp;
            /// <summary>
            /// Graph, Filter, FilterPin and SampleGrabber return the fields as the last CreateGraph
            /// left them; a failed build sets all four to null.
            /// </summary>
            public IGraphBuilder Graph
            {
                get
                {
                    return mGrp;
                }
            }

            // フレーム取得用フィルタインターフェイス
            // 開けて通知しないとリークするので注意
            protected IBaseFilter mFlt;
            public IBaseFilter Filter
            {
                get
                {
                    return mFlt;
                }
            }

            /// <summary>
            /// [概 要] フレーム取得フィルタグラフに接続されたピンを表すインターフェイスを取得する。
            /// </summary>
            // フレーム取得用フィルタのピンインターフェイス
            // 開けて通知しないとリークするので注意
            protected IPin mPin;
            public IPin FilterPin
            {
                get
                {
                    return mPin;
                }
            }

            // サンプルグラバフィルタインターフェイス
            // 開けて通知しないとリークするので注意
            protected ISampleGrabber mSmp;
            public ISampleGrabber SampleGrabber
            {
                get
                {
                    return mSmp;
                }
            }

            /// <summary>
            /// [概 要] ビデオウィンドウの表示状態を確認または設定する。
            /// </summary>
            /// <remarks>
            /// [機 能] 接続されたカメラの映像画面を表示するか確認または設定する。
            /// [参 照] 
            /// [注意事項] Trueが設定されたときには接続したカメラの映像が直接ディスプレイに表示される。
            /// </remarks>
            protected bool mVisible;
            /// <summary>
            /// When a graph exists, the new value is applied immediately; otherwise it is only
            /// stored, and the next CreateGraph applies it through SetVisible.
            /// </summary>
            public bool Visible
            {
                get
                {
                    return mVisible;
                }
                set
                {
                    mVisible = value;
                    SetVisible();
                }
            }

            /// <summary>
            /// Does nothing without a graph, so setting Visible early is harmless.
            /// </summary>
            private void SetVisible()
            {
                // ビデオウィンドウを設定
                if (mGrp != null)
                {
                    // Casting the graph manager to IVideoWindow controls the renderer's window,
                    // which the graph manager forwards to.
                    IVideoWindow VWnd = (IVideoWindow)mGrp;

                    if (mVisible == true)
                    {
                        VWnd.put_Visible(DSConst.OATRUE);

                        // この動作を別のスレッドで行うと応答がなくなるので注意
                        VWnd.put_AutoShow(DSConst.OATRUE);
                    }
                    else
                    {
                        VWnd.put_Visible(DSConst.OAFALSE);
                        VWnd.put_AutoShow(DSConst.OAFALSE);
                    }
                }
            }

            protected System.Drawing.Size mSize;

            /// <summary>
            /// [概 要]ピン上におけるビデオの領域を表す構造体を取得する。
            /// </summary>
            /// <returns>ビデオの領域を表す構造体。</returns>
            /// <remarks>
            /// [機 能]ピン上におけるビデオの領域を表す構造体を取得する。
            /// [参 照先]DSInterfaceライブラリのIBasicVideo2::GetVideoSize
            /// </remarks>
            public System.Drawing.Size VideoSize
            {
                get
                {
                    return mSize;
                }
            }

            /// <summary>
            /// Width and Height are 0 until a graph has been built, because mSize is only filled at
            /// the end of the four-argument CreateGraph.
            /// </summary>
            public int Width
            {
                get
                {
                    return mSize.Width;
                }
            }

            public int Height
            {
                get
                {
                    return mSize.Height;
                }
            }

            protected IntPtr mBuff;
            /// <summary>
            /// Unmanaged memory that the first GetCurrentBuffer(int) call allocates at the size of
            /// that first sample; later calls reuse it without resizing.
            /// </summary>
            public IntPtr ReadBuffer
            {
                get
                {
                    return mBuff;
                }
            }

            protected PIXELFORMATYPE mFmt;
            public PIXELFORMATYPE PixelFormat
            {
                get
                {
                    return mFmt;
                }
            }

            /// <summary>
            /// Set to true only by the file overload of CreateGraph, so only file graphs get a loop
            /// thread in CaptureStart.
            /// </summary>
            protected bool mIsLoop;
            protected System.Threading.Thread mLoopThread;
            protected int mLoopCount;
            public int LoopCount
            {
                get
                {
                    return mLoopCount;
                }

            }

            /// <summary>
            /// [概 要] フレーム取得用のグラフを組み立てる。
            /// </summary>
            /// <param name="Index">使用するビデオ機器のインデックス引数</param>
            /// <param name="Width">幅</param>
            /// <param name="Height">高さ</param>
            /// <param name="PinIndex">使用するカメラのピンのインデックス</param>
            /// <param name="FormatType">グラフで使われる画像フォーマットのタイプ</param>
            /// <remarks>
            /// [機 能]指定されたビデオ機器・ピンのインデックスから、フレーム取得
            ///用のグラフを組み立てる。引数の値が不正、グラフ構築に失敗した場合
            ///には例外がスローされる。
            /// [参 照]なし
            /// [注意事項]なし
            /// </remarks>
            public void CreateGraph(int Index, int Width = 0, int Height = 0, int PinIndex = 0, PIXELFORMATYPE FormatType = PIXELFORMATYPE.BGR24)
            {
                try
                {
                    // 新規にインスタンス作成してグラフ
                    this.Release();

                    IBaseFilter Flt; //フレーム取得用フィルタインターフェイス
                    IGraphBuilder Grp = DSUtility.CreateNewGraph(); ;

                    Flt = DSUtility.AddFilter(Grp, DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory, Index, CAPTUREFILTERCAPTION);
                    // The pin at PinIndex is used as the output pin of the device at Index. The
                    // size is requested from it before it is connected to the grabber, so the
                    // connection is made in the chosen format.
                    IPin Pin = DSUtility.FindPin(Flt, PinIndex, DSConst.PIN_DIRECTION.PINDIR_OUTPUT);

                    //ピンに接続されたカメラがサポートするサイズを指定する。
                    SelectFormat(Pin, Width, Height);
                    CreateGraph(Grp, Flt, Pin, FormatType);
                }
                catch (Exception ex)
                {
                    throw new DSUtilityException.DSException(ex, "フレーム取得用のグラフ生成に失敗しました。");
                }

            }

            /// <summary>
            /// [概 要] フレーム取得用のグラフを組み立てる。
            /// </summary>
            /// <param name="GrpInfo">フレーム取得に使用するビデオキャプチャのフィルタ機器インターフェイス等の情報を有する構造体</param>
            /// <param name="FormatType">グラフで使われる画像フォーマットのタイプ</param>
            /// <remarks>
            /// [機 能]フレーム取得用のグラフを組み立てる。
            /// </remarks>
            public void CreateGraph(DSUSelectCameraDialog.VIDEOCAPTUREGRAPHINFO GrpInfo, PIXELFORMATYPE FormatType = PIXELFORMATYPE.BGR24)
            {
                try
                {
                    // Uses the non-short-circuit | operator, so all three members are tested. The
                    // argument exception thrown here is itself caught below and wrapped a second
                    // time.
                    if (GrpInfo.Graph == null | GrpInfo.Filter == null | GrpInfo.Pin == null)
                    {
                        throw new DSUtilityException.DSException("引数が不正です。");
                    }

                    CreateGraph(GrpInfo.Graph, GrpInfo.Filter, GrpInfo.Pin, FormatType);
                }
                catch (Exception ex)
                {
                    throw new DSUtilityException.DSException(ex, "フレーム取得用のグラフ生成に失敗しました。");
                }

            }

            /// <summary>
            /// [概 要] フレーム取得用のグラフを組み立てる。
            /// </summary>
            /// <param name="FormatType">グラフで使われる画像のフォーマットのタイプ</param>
            /// <remarks>
            /// [機 能]DSUSelectCameraDialogモジュールを使用して、接続されているビデオ機器を取得しフレーム取得用のグラフを組み立てる。
            /// 処理をキャンセルした場合には即座にメソッドを終了する。
            /// </remarks>
            public void CreateGraph(PIXELFORMATYPE FormatType = PIXELFORMATYPE.BGR24)
            {
                // ビデオキャプチャ機器を選択する。
                DSUSelectCameraDialog Dlg = new DSUSelectCameraDialog();
                DSUSelectCameraDialog.VIDEOCAPTUREGRAPHINFO GrpInfo = new DSUSelectCameraDialog.VIDEOCAPTUREGRAPHINFO();

                // 処理が選択されなかったら抜ける。
                System.Windows.Forms.DialogResult DlgR = Dlg.ShowDialog(ref GrpInfo);
                // On Cancel, or any result other than OK, the method returns and leaves the
                // current graph and fields as they were.
                if (DlgR != System.Windows.Forms.DialogResult.OK)
                {
                    return;
                }

                // This call is not wrapped in try/catch; failures arrive as the DSException that
                // the four-argument overload already throws.
                CreateGraph(GrpInfo.Graph, GrpInfo.Filter, GrpInfo.Pin, FormatType);
            }

            /// <summary>
            /// [概 要] フレーム取得用のグラフを組み立てる。
            /// </summary>
            /// <param name="Filename">フレーム取得に使用するビデオファイルのファイルパス</param>
            /// <param name="FormatType">グラフで使われる画像のフォーマットのタイプ</param>
            /// <remarks>
            /// [機 能]指定されたファイルパスでフレーム取得用のグラフを組み立てる。
            /// </remarks>
            public void CreateGraph(string Filename, PIXELFORMATYPE FormatType = PIXELFORMATYPE.BGR24)
            {
                try
                {
                    // 新規にインスタンス作成してグラフを組み立てる
                    Release();

                    IBaseFilter Flt;
                    IGraphBuilder Grp = DSUtility.CreateNewGraph();

                    Flt = null;
                    // The graph picks a source filter for the file and adds it under the
                    // CAPTUREFILTERCAPTION name; its first output pin becomes the source pin.
                    Grp.AddSourceFilter(Filename, CAPTUREFILTERCAPTION, out Flt);
                    IPin Pin = DSUtility.FindPin(Flt, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT);

                    CreateGraph(Grp, Flt, Pin, FormatType);
                    // Reached only when the graph built successfully, which makes CaptureStart
                    // loop this file.
                    mIsLoop = true;

                }
                catch (Exception ex)
                {
                    throw new DSUtilityException.DSException(ex, "フレーム取得用のグラフ生成に失敗しました。");
                }
            }

            /// <summary>
            /// [概 要] フレーム取得用のグラフを組み立てる。
            /// </summary>
            /// <param name="Grp">
            /// メディアを再生するピンなどがフィルタ接続されたDSInterfaceライブラリのGraphBuilderクラスで作成されたフィルタグラフ
            /// </param>
            /// <param name="Filter">
            /// メディアを再生するピンがフィルタ接続されたDSInterfaceライブラリのIBaseFilterインターフェイス・フィルタグラフ
            /// </param>
            /// <param name="Pin">
            /// メディアを再生されるDSInterfaceライブラリのIPinインターフェイス・フィルタグラフ
            /// </param>
            /// <param name="FormatType">目的のフォーマットタイプ</param>
            /// <remarks>
            /// [機 能]指定されたフィルタで、フレーム取得用のグラフを組み立てる。
            /// </remarks>
            public void CreateGraph(IGraphBuilder Grp, IBaseFilter Filter, IPin Pin, PIXELFORMATYPE FormatType = PIXELFORMATYPE.BGR24)
            {
                try
                {
                    // 新規にインスタンス作成してグラフを組み立てる
                    this.Release();

                    // The fields are assigned before the null check so that the catch below clears
                    // them on any failure, including bad arguments.
                    mGrp = Grp;
                    mFlt = Filter;
                    mPin = Pin;

                    if (mGrp == null | mFlt == null | mPin == null)
                    {
                        throw new DSUtilityException.DSException("引数が不正です。");
                    }

                    // サンプルグラバを組み込む
                    IBaseFilter SmpFlt;
                    // The format passed here is the one the grabber asks for, and PixelFormat and
                    // QueryFrameBitmap later depend on it.
                    SmpFlt = InsertSampleGrabberFilter(FormatType);

                    IPin SmpPin;
                    IPin RndPin;
                    SmpPin = DSUtility.FindPin(SmpFlt, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT);
                    RndPin = DSUtility.FindPin(SmpFlt, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT);

                    // Connect links the source pin to the grabber input and may add intermediate
                    // filters, such as a colour converter, to reach the grabber's format. Render
                    // then builds the downstream path, normally a video renderer, from the grabber
                    // output.
                    mGrp.Connect(Pin, SmpPin);
                    mGrp.Render(RndPin);

                    // Makes the grabber keep a copy of each sample, which GetCurrentBuffer reads.
                    mSmp.SetBufferSamples(true);

                    // ビデオウィンドウを設定
                    SetVisible();

                    // The size is read from the connected graph. The values passed in are the
                    // previous mSize and are overwritten by GetVideoSize.
                    IBasicVideo2 BasV = (IBasicVideo2)mGrp;

                    int AspectX = mSize.Width;
                    int AspectY = mSize.Height;
                    BasV.GetVideoSize(ref AspectX, ref AspectY);


                    mSize.Height = AspectY;
                    mSize.Width = AspectX;
                    return;

                }
                catch (Exception ex)
                {
                    // Leaves the instance in the no-graph state, so CaptureStart refuses to run
                    // and CaptureStop does nothing.
                    mGrp = null;
                    mFlt = null;
                    mPin = null;
                    mSmp = null;
                    mFmt = PIXELFORMATYPE.Unknown;

                    throw new DSUtilityException.DSException(ex, "グラフを生成できません。");
                }
            }

            /// <summary>
            /// [概 要]ビデオ機器から提供されているフォーマットに幅と高さが指定されたフォーマットがあるか確認し、あれば機器に設定する。
            /// </summary>
            /// <param name="Pin">
            /// 設定機能を所有されているピン
            /// </param>
            /// <param name="Width">
            /// カメラから送られるフレームの映像の横幅（ピクセル数）
            /// </param>
            /// <param name="Height">
            /// カメラから送られるフレームの映像の縦幅（ピクセル数）
            /// </param>
            /// <remarks>
            /// [機 能]ビデオ機器から提供されているフォーマットに幅と高さが指定されたフォーマットがあるか確認し、あれば機器に設定する。
            /// </remarks>
            private void SelectFormat(IPin Pin, int Width, int Height)
            {
                // A zero or negative width or height keeps the device's current format. For
                // example, the Index overload called with its defaults of 0 and 0 returns here.
                if (Width <= 0 | Height <= 0)
                {
                    return;
                }

                // VIDEOINFOHEADER構造体のクラス化
                DSStructure.DSVIDEOINFOHEADER Vie = new DSStructure.DSVIDEOINFOHEADER();


                IntPtr Capabilities = IntPtr.Zero;
                DSStructure.AM_MEDIA_TYPE mt = null;

                try
                {
                    IAMStreamConfig Cnf = (IAMStreamConfig)Pin;

                    // キャプチャフォーマットの数と各フォーマットが必要とする構造体のサイズを取得する。
                    int Cnt = 0;
                    int Size = 0;
                    // Cnt is the number of capability entries, and Size is the byte size of one
                    // capability structure. The single buffer allocated next is reused for every
                    // entry.
                    Cnf.GetNumberOfCapabilities(ref Cnt, ref Size);
                    // 引数Capabilitiesに必要な上で必要なバッファ領域を確保する。
                    Capabilities = Marshal.AllocHGlobal(Size);

                    // Capabilities are scanned in device order, and the first VideoInfo entry
                    // whose header has exactly Width by Height is applied.
                    for (int I = 0; I < Cnt; I++)
                    {
                        // キャプチャ機能を取得する。
                        Cnf.GetStreamCaps(I, out mt, Capabilities);

                        // キャプチャ機能が定義されたフォーマットタイプであることが判りました。
                        if (DSUtility.CompGUIDString(mt.formatType.ToString(), DSConst.FormatTypeGUID.FORMAT_VideoInfo) == true)
                        {
                            // 構造体のサイズが追加情報を持たないVIDEOINFOHEADERと一致しました。
                            // VIDEOINFOHEADERクラスに読み込みます。
                            Vie = DSUtility.PtrToStructure<DSStructure.DSVIDEOINFOHEADER>(mt.formatPtr);

                            // Width/Heightとキャプチャ機能の情報が一致したら、キャプチャフォーマットを設定する。
                            if (Vie.BmiHeader.Width == Width & Vie.BmiHeader.Height == Height)
                            {
                                Cnf.SetFormat(mt);
                                return;
                            };
                        }

                        // 今回のポインタを含めてメモリを解放する。
                        if (mt != null)
                        {
                            // Entries that do not match are freed on each iteration, so only the
                            // latest one remains for the finally block.
                            DSUtility.DeleteMediaType(ref mt);
                        }
                    }

                    // Width/Heightが一致しなかったので、キャプチャフォーマットはそのままでWidth/Heightを設定する。
                    mt = DSUtility.GetFormat(Pin);
                    Vie = DSUtility.PtrToStructure<DSStructure.DSVIDEOINFOHEADER>(mt.formatPtr);
                    Vie.BmiHeader.Width = Width;
                    Vie.BmiHeader.Height = Height;

                    DSUtility.SetFormat(Pin, mt);
                    DSUtility.DeleteMediaType(ref mt);
                    return;

                }
                catch (Exception ex)
                {
                    throw new DSUtilityException.DSException(ex, "フォーマットの設定に失敗しました。");
                }
                finally
                {
                    // Runs on success, early return and exception alike, so the capability buffer
                    // and any media type still held are always released.
                    if (Capabilities != IntPtr.Zero)
                    {
                        Marshal.FreeHGlobal(Capabilities);
                    }

                    if (mt != null)
                    {
                        DSUtility.DeleteMediaType(ref mt);
                    }
                }
            }

            /// <summary>
            /// [概 要]画像生成用で作られたグラフに、カメラ映像受信用フィルタグラフを組み込む。
            /// </summary>
            /// <param name="Grp">映像受信用フィルタグラフに組み込む画像生成用フィルタグラフ</param>
            /// <param name="FormatType">グラフで使われる画像のフォーマットのタイプ</param>
            /// <remarks>
            /// [機 能]画像生成用で作られたグラフに、カメラ映像受信用フィルタグラフを組み込む。
            /// </remarks>
            public void AttachGraph(IGraphBuilder Grp, PIXELFORMATYPE FormatType = PIXELFORMATYPE.BGR24)
            {
                IEnumFilters Etr;
                IBaseFilter Flt;
                IBaseFilter VFlt = null;
                Flt = null;
                Etr = null;

                try
                {
                    // Searches the given graph for a renderer to replace with the grabber path.
                    Grp.EnumFilters(out Etr);
                    int Fch;
                    while (Etr.Next(1, out Flt, out Fch) == DSConst.S_OK)
                    {
                        // A successful Next that fetched zero filters also ends the scan.
                        if (Fch == 0)
                        {
                            break;
                        }

                        // The first filter that exposes IVideoWindow is taken as the video
                        // renderer and kept.
                        if (Flt is IVideoWindow)
                        {
                            VFlt = Flt;
                            break;
                        }

                        // Filters that are not kept are released at once, so only VFlt holds a
                        // reference after the loop.
                        DSUtility.ReleaseInstance(ref Flt);
                    }
                }
                catch (Exception)
                {
                    // Any failure during enumeration is treated the same as finding no renderer,
                    // which produces the exception below.
                    VFlt = null;
                }
                finally
                {
                    DSUtility.ReleaseInstance(ref Etr);
                }

                if (VFlt == null)
                {
                    throw new DSUtilityException.DSException("ビデオレンダラを見つけられません。");
                }

                IBaseFilter CapFlt = null;
                try
                {
                    IPin VRnd;
                    // The renderer's first input pin leads, through ConnectedTo, to the upstream
                    // output pin that feeds it. That pin and its owning filter become the new
                    // source for the grabber.
                    VRnd = DSUtility.FindPin(VFlt, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT);

                    IPin CapPin;
                    CapPin = null;
                    VRnd.ConnectedTo(out CapPin);

                    DSStructure.PIN_INFO PinInf;
                    PinInf = new DSStructure.PIN_INFO();
                    // QueryPinInfo adds a reference to the owning filter; the finally block
                    // releases it unless it is kept as mFlt.
                    CapPin.QueryPinInfo(PinInf);
                    CapFlt = PinInf.Filter;

                    IAMStreamConfig Cnf;
                    Cnf = CapPin as IAMStreamConfig;
                    if (Cnf == null)
                    {
                        throw new DSUtilityException.DSException("IAMStreamConfigインターフェースが取得できません。");
                    }

                    DSStructure.AM_MEDIA_TYPE MT;
                    MT = new DSStructure.AM_MEDIA_TYPE();
                    // The current format is read before the disconnects so that the same format
                    // can be put back on the pin afterwards.
                    Cnf.GetFormat(out MT);

                    // Both ends are disconnected and the renderer is removed and released. The
                    // four-argument CreateGraph then connects the freed pin to a grabber and
                    // renders a new output path.
                    Grp.Disconnect(CapPin);
                    Grp.Disconnect(VRnd);
                    Grp.RemoveFilter(VFlt);

                    DSUtility.ReleaseInstance(ref VFlt);
                    VFlt = null;

                    // Reapplies the saved format, and the call below rebuilds with BGR24 whatever
                    // FormatType was passed.
                    Cnf.SetFormat(MT);

                    // サンプルグラバを組み込む。
                    CreateGraph(Grp, CapFlt, CapPin, PIXELFORMATYPE.BGR24);
                }
                catch (Exception ex)
                {

                    throw new DSUtilityException.DSException(ex, "キャプチャ用グラフに生成できません。\r\n" + "理由：" + ex.Message);
                }
                finally
                {
                    // When CreateGraph kept CapFlt as mFlt, the reference is owned by the instance
                    // and must stay alive; otherwise it is released here.
                    if (CapFlt != null && !ReferenceEquals(CapFlt, mFlt))
                    {
                        // Released only when CreateGraph did not keep CapFlt as mFlt.
                        Marshal.ReleaseComObject(CapFlt);
                    }
                }
            }

            /// <summary>
            /// [概 要]フレーム取得を開始する。
            /// </summary>
            /// <remarks>
            /// [機 能]作成したグラフ上において、フレーム取得を開始する。
            /// </remarks>
            public void CaptureStart()
            {
                try
                {
                    // A graph must exist. The grabber call below then throws a null reference if
                    // no grabber is present, and the catch reports it as a DSException.
                    if (mGrp == null)
                    {
                        throw new DSUtilityException.DSException("グラフが生成されていません。");
                    }
                    // Throws a null reference here if no grabber exists; that and every other
                    // failure reach the caller as a DSException.
                    mSmp.SetBufferSamples(true);
                    DSUtilityPlay.GraphPlay(mGrp);
                    mLoopCount = 0;
                    // The count restarts at 0 for each start, and only file graphs get the looping
                    // thread, which calls CaptureLoop at each end of stream.
                    if (mIsLoop == true)
                    {
                        mLoopThread = DSUtilityPlay.PlayLoopStart(mGrp, CaptureLoop);
                    }


                }
                catch (Exception ex)
                {
                    // ユーザースレッドからなのでMsgBox禁止
                    throw new DSUtilityException.DSException(ex, "フレーム取得を開始できません。");
                }
            }

            /// <summary>
            /// [概 要]フレーム取得を停止する。
            /// </summary>
            /// <remarks>
            /// [機 能]作成したグラフ上において、フレーム取得を停止する。
            /// </remarks>
            public void CaptureStop()
            {
                try
                {
                    if (mGrp == null)
                    {
                        return;
                    }

                    // The graph is stopped first so that the loop thread sees a non-running state
                    // and exits; Join can then return. Errors are swallowed.
                    DSUtilityPlay.GraphStop(mGrp);
                    if (mLoopThread != null)
                    {
                        DSUtilityPlay.PlayLoopStop(mLoopThread);
                        mLoopThread = null;
                    }


                }
                catch (Exception)
                {
                    //ユーザースレッドからなのでMsgBox禁止
                }
            }

            // ループで実行する代入メソッド
            protected virtual bool CaptureLoop()
            {
                // Runs on the loop thread after each completed pass, before the file is rewound.
                mLoopCount++;

                bool PlayStop = false;

                //更新イベントがあるのならば発火させる
                OnLoopEventHandler handler = OnLoop;
                // The handler is read once into a local so that an unsubscribe after the null
                // check cannot cause a null call.
                if (handler != null)
                    handler(mLoopCount, ref PlayStop);

                return PlayStop;
            }

            /// <summary>
            /// [概 要]フレームを取得し、データのバッファにコピーを受け取る。
            /// </summary>
            /// <param name="Timeout">コピーのタイムアウトを設定します。</param>
            /// <remarks>
            /// [機 能]現在フレームバッファに格納されているフレームデータを、取得する。
            /// </remarks>
            public int GetCurrentBuffer(int Timeout = 0)
            {
                int st, et;
                int I = 0;

                st = System.Environment.TickCount;
                while (true)
                {
                    try
                    {
                        // The first call, with a null pointer, only returns the sample size in I;
                        // the second call copies that many bytes into mBuff.
                        mSmp.GetCurrentBuffer(ref I, IntPtr.Zero);
                        // mBuff is allocated only once. A later sample larger than the first, for
                        // example after a format change, is still copied into the buffer of the
                        // first size.
                        if (mBuff == IntPtr.Zero)
                        {
                            mBuff = Marshal.AllocHGlobal(I);
                        }
                        mSmp.GetCurrentBuffer(ref I, mBuff);

                        // データを取得したらループを抜ける
                        break;
                    }
                    catch (System.Runtime.InteropServices.COMException e)
                    {
                        // データが取得できなかったら

                        if (e.ErrorCode == DSConst.VFW_E_WRONG_STATE)
                        {
                            // まだ取得できなかったらウェイト後、ループする
                            System.Threading.Thread.Sleep(10);
                            I = 0;
                        }
                        else
                        {
                            // ほかの原因だったら転送
                            throw;
                        }
                    }

                    // 再試行しても取得できなかったら抜ける
                    et = System.Environment.TickCount;
                    // VFW_E_WRONG_STATE is retried every 10 ms until more than Timeout ms have
                    // passed, or TickCount has wrapped below st. With the default Timeout of 0,
                    // one failed attempt plus a 10 ms sleep already exceeds the limit, so the
                    // method returns 0.
                    if (et - st > Timeout | et < st)
                    {
                        break;
                    }

                };

                return I;
            }

            /// <summary>
            /// Same retry logic as the overload above, but copies into caller memory. Ptr must hold
            /// at least the sample size, because the size query is passed directly to the copy.
            /// </summary>
            public int GetCurrentBuffer(IntPtr Ptr, int Timeout = 0)
            {
                int st, et;
                int I = 0;

                st = System.Environment.TickCount;
                while (true)
                {
                    try
                    {
                        mSmp.GetCurrentBuffer(ref I, IntPtr.Zero);
                        mSmp.GetCurrentBuffer(ref I, Ptr);

                        // データを取得したらループを抜ける
                        break;
                    }
                    catch (System.Runtime.InteropServices.COMException e)
                    {
                        // データが取得できなかったら

                        if (e.ErrorCode == DSConst.VFW_E_WRONG_STATE)
                        {
                            // まだ取得できなかったらウェイト後、ループする
                            System.Threading.Thread.Sleep(10);
                            I = 0;
                        }
                        else
                        {
                            // ほかの原因だったら転送
                            throw;
                        }
                    }

                    // 再試行しても取得できなかったら抜ける
                    et = System.Environment.TickCount;
                    if (et - st > Timeout | et < st)
                    {
                        break;
                    }
                };

                return I;
            }

            /// <summary>
            /// [概 要]現在のフレームをビットマップで取得する。
            /// </summary>
            /// <remarks>
            /// [機 能]現在のフレームバッファの取得ポインタからビットマップを生成し、返す。呼び出されるたびにビットマップは新規に生成される。
            /// </remarks>
            public System.Drawing.Bitmap QueryFrameBitmap()
            {
                try
                {
                    System.Drawing.Bitmap Btm;
                    int buffLen = GetCurrentBuffer();

                    // The row stride comes from the pixel size. For example, 640 pixels wide in
                    // BGR24 gives 640 * 3 = 1920 bytes per row, and BGR32 gives 2560.
                    switch (mFmt)
                    {
                        case PIXELFORMATYPE.BGR24:
                            // The Bitmap wraps mBuff instead of copying it, so the next frame read
                            // overwrites the pixels of bitmaps returned earlier, and mBuff must
                            // outlive them.
                            Btm = new System.Drawing.Bitmap(mSize.Width, mSize.Height, mSize.Width * 3, System.Drawing.Imaging.PixelFormat.Format24bppRgb, mBuff);
                            break;
                        case PIXELFORMATYPE.BGR32:
                            Btm = new System.Drawing.Bitmap(mSize.Width, mSize.Height, mSize.Width * 4, System.Drawing.Imaging.PixelFormat.Format32bppRgb, mBuff);
                            break;
                        default:
                            // An unknown format yields a blank bitmap of the video size, not the
                            // frame data.
                            Btm = new System.Drawing.Bitmap(mSize.Width, mSize.Height);
                            break;
                    }

                    // Rotate180FlipX equals a vertical flip, which turns the bottom-up row order
                    // of the sample into a top-down image.
                    Btm.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipX);

                    return Btm;
                }
                catch (Exception ex)
                {
                    throw new DSUtilityException.DSException(ex, "ビットマップを取得できません。");
                }

            }
        }
    }
}
