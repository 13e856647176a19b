Imports DShowLib
Imports DSInterface

Partial Public Class clsDShowLibLogic

    ''' <summary>
    ''' コンストラクタ(インスタンスは getInstance の1つだけ)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        settingInfoAccessHelper = New clsSettingInfoAccessHelper
        videoRendererOwnerList = New List(Of Control)
    End Sub

    ''' <summary>
    ''' キャプチャ用のグラフを作る(カメラ → サンプルグラバ → ビデオレンダラー)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub createGraph()
        Dim capture As New DSUSampleGrabber.FrameCapture()

        capture.CreateGraph(getCaptureDeviceIndex())
        graph = capture.Graph
        sampleGrabber = capture.SampleGrabber

        showVideoRenderer()
    End Sub

    ''' <summary>
    ''' 録画用のグラフを作る。カメラ → スマートティーのプレビュー側はキャプチャと同じ(サンプルグラバ → ビデオレンダラー)、
    ''' キャプチャ側は設定のビデオコーデック → AVI Mux → ファイルライター
    ''' </summary>
    ''' <param name="fileName">ビデオファイル名</param>
    ''' <remarks></remarks>
    Private Sub createRecodingGraph(ByVal fileName As String)
        Dim grp As IGraphBuilder = DSUtility.CreateNewGraph()
        Dim camera As IBaseFilter = DSUtility.AddFilter(grp, DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory, getCaptureDeviceIndex(), DSUSampleGrabber.FrameCapture.CAPTUREFILTERCAPTION)
        Dim tee As IBaseFilter = New SmartTee()
        grp.AddFilter(tee, "Smart Tee")
        grp.Connect(DSUtility.FindPin(camera, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT), DSUtility.FindPin(tee, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT))

        'プレビュー
        Dim capture As New DSUSampleGrabber.FrameCapture()
        capture.CreateGraph(grp, tee, DSUtility.FindPin(tee, 1, DSConst.PIN_DIRECTION.PINDIR_OUTPUT))
        graph = capture.Graph
        sampleGrabber = capture.SampleGrabber

        '録画
        Dim videoCodec As String = settingInfoAccessHelper.getFixedMainteAppInfo.videoCodec
        Dim codecIndex As Integer = DSUtility.EnumFilters(DSConst.FilterCategoryGUID.CLSID_VideoCompressorCategory).FindIndex(Function(f) f.Name = videoCodec)
        Dim compressor As IBaseFilter = DSUtility.AddFilter(graph, DSConst.FilterCategoryGUID.CLSID_VideoCompressorCategory, codecIndex, videoCodec)
        Dim mux As IBaseFilter = New AviDest()
        Dim writer As IBaseFilter = New FileWriter()
        CType(writer, IFileSinkFilter).SetFileName(fileName, Nothing)
        graph.AddFilter(mux, "AVI Mux")
        graph.AddFilter(writer, "File Writer")
        graph.Connect(DSUtility.FindPin(tee, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT), DSUtility.FindPin(compressor, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT))
        graph.Connect(DSUtility.FindPin(compressor, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT), DSUtility.FindPin(mux, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT))
        graph.Connect(DSUtility.FindPin(mux, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT), DSUtility.FindPin(writer, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT))

        showVideoRenderer()
    End Sub

    ''' <summary>
    ''' ビデオレンダラーの映像を最後に登録された利用者のコントロールに表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub showVideoRenderer()
        Dim owner As Control = videoRendererOwnerList(videoRendererOwnerList.Count - 1)
        Dim videoWindow As IVideoWindow = CType(graph, IVideoWindow)

        videoWindow.put_Owner(owner.Handle)
        videoWindow.SetWindowPosition(0, 0, owner.ClientSize.Width, owner.ClientSize.Height)
        videoWindow.put_Visible(DSConst.OATRUE)
    End Sub

    ''' <summary>
    ''' グラフを停止して解放する(録画中ならファイルが閉じられる)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub stopGraph()
        SyncLock syncObject
            DSUtilityPlay.GraphStop(graph)
            DSUtility.ReleaseInstance(Of IGraphBuilder)(graph)
            sampleGrabber = Nothing

            runningCapture = False
            runningRecoding = False
        End SyncLock
    End Sub

End Class
