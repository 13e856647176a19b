Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports DShowLib
Imports DSInterface

''' <summary>
''' DShowLibライブラリを使った処理
''' </summary>
''' <remarks></remarks>
Partial Public Class clsDShowLibLogic

#Region "フィールド"

    ''' <summary>
    ''' 設定情報アクセスヘルパークラス
    ''' </summary>
    ''' <remarks></remarks>
    Protected settingInfoAccessHelper As clsSettingInfoAccessHelper

    ''' <summary>
    ''' RemoteServiceヘルパークラス
    ''' </summary>
    ''' <remarks></remarks>
    Protected remoteServiceHelper As clsRemoteServiceHelper

    ''' <summary>
    ''' 共通ロジッククラス
    ''' </summary>
    ''' <remarks></remarks>
    Private commonLogic As clsCommonLogic

    ''' <summary>
    ''' 自分以外でShowVideoRendererを利用するのかどうかの判断
    ''' </summary>
    ''' <remarks></remarks>
    Private videoRendererOwnerList As List(Of Control)

    ''' <summary>
    ''' IGraphBuilder
    ''' </summary>
    ''' <remarks></remarks>
    Private graph As IGraphBuilder

    ''' <summary>
    ''' ISampleGrabber
    ''' </summary>
    ''' <remarks></remarks>
    Private sampleGrabber As ISampleGrabber

    ''' <summary>
    ''' XXSample_VB_05_Grab_Videoにあり
    ''' </summary>
    ''' <remarks></remarks>
    Private sampleGrabberSubType As String

    ''' <summary>
    ''' ビデオサイズ
    ''' </summary>
    ''' <remarks></remarks>
    Private videoSize As Size

    ''' <summary>
    ''' ビデオバッファー
    ''' </summary>
    ''' <remarks></remarks>
    Private videoBuffer As IntPtr

    ''' <summary>
    ''' キャプチャー開始中かどうか
    ''' </summary>
    ''' <remarks></remarks>
    ''' 前の画面に戻ることを考えると、ビデオレンダラーを全部消してから、サウンドレンダラーのみの状態で再生中にしておく必要がある。
    Private runningCapture As Boolean

    ''' <summary>
    ''' 録画中かどうか
    ''' </summary>
    ''' <remarks></remarks>
    Private runningRecoding As Boolean

    ''' <summary>
    ''' クラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _singleton As New clsDShowLibLogic()

    ''' <summary>
    ''' オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly syncObject As New Object()

#End Region

#Region "メソッド"

    ''' <summary>
    ''' インスタンスを返す
    ''' </summary>
    ''' <returns>インスタンス</returns>
    ''' <remarks></remarks>
    Public Shared Function getInstance() As clsDShowLibLogic
        ' The single instance is created with the type, so every caller shares one graph and one
        ' owner list.
        Return _singleton
    End Function

    ''' <summary>
    ''' 他のVideoRenderer 利用者の取得
    ''' </summary>
    ''' <param name="control">追加するコントロール</param>
    ''' <remarks></remarks>
    Public Sub addVideoRendererOwner(ByVal control As Control)
        ' Each control is listed once. startGraph and getStillImageBitmap do nothing while the
        ' list is empty.
        If videoRendererOwnerList.Contains(control) = False Then
            videoRendererOwnerList.Add(control)
        End If
    End Sub

    ''' <summary>
    ''' 他のVideoRenderer 利用者の取得
    ''' </summary>
    ''' <param name="control">削除するコントロール</param>
    ''' <remarks></remarks>
    Public Sub removeVideoRendererOwner(ByVal control As Control)
        If videoRendererOwnerList.Contains(control) Then
            videoRendererOwnerList.Remove(control)
        End If
    End Sub

    ''' <summary>
    ''' 他のVideoRenderer 利用者をクリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub clearVideoRendererOwner()
        videoRendererOwnerList.Clear()
    End Sub

    ''' <summary>
    ''' キャプチャ開始
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <remarks></remarks>
    Public Sub startCapture(ByVal frm As frmMainteApp)
        If frm.InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf startGraph)
            ' Off the UI thread, the call is queued with BeginInvoke and returns before the graph
            ' starts, so isRunningCapture may still be False right after.
            frm.BeginInvoke(d)
        Else
            startGraph()
        End If
    End Sub

    ''' <summary>
    ''' キャプチャ停止
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <remarks></remarks>
    Public Sub stopCapture(ByVal frm As frmMainteApp)
        If frm.InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf stopGraph)
            frm.BeginInvoke(d)
        Else
            stopGraph()
        End If
    End Sub

    ''' <summary>
    ''' 録画開始
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <param name="fileName">録画ファイル</param>
    ''' <remarks></remarks>
    Public Sub startRecording(ByVal frm As frmMainteApp, ByVal fileName As String)
        If frm.InvokeRequired Then
            ' Re-enters this method on the UI thread, where the Else branch runs.
            Dim d As New startRecording_Delegate(AddressOf startRecording)
            frm.BeginInvoke(d, frm, fileName)
        Else
            startRecodingGraph(fileName)
        End If
    End Sub

    ''' <summary>
    ''' 録画停止
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <remarks></remarks>
    Public Sub pauseRecording(ByVal frm As frmMainteApp)
        If frm.InvokeRequired Then
            Dim d As New pauseRecording_Delegate(AddressOf pauseRecording)
            frm.BeginInvoke(d, frm)
        Else
            recPause()
        End If
    End Sub

    ''' <summary>
    ''' 録画再開
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <remarks></remarks>
    Public Sub restartRecording(ByVal frm As frmMainteApp)
        If frm.InvokeRequired Then
            ' Reuses pauseRecording_Delegate, which has the same signature.
            Dim d As New pauseRecording_Delegate(AddressOf restartRecording)
            frm.BeginInvoke(d, frm)
        Else
            recRun()
        End If
    End Sub


    ''' <summary>
    ''' カメラのデバイスを取り出す
    ''' </summary>
    ''' <returns>デバイスのインデックス</returns>
    ''' <remarks></remarks>
    Public Function getCaptureDeviceIndex() As Integer
        Dim index As Integer = -1

        Try
            '全てのデバイスを列挙する
            'FilterCategoryごとの一覧を作成する
            Dim filters As List(Of DSUtility.FILTERINFORMATION) = DSUtility.EnumFilters(DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory)
            ' The last device whose name equals the configured captureDevice wins. A result of -1
            ' means none matched or enumeration threw, which is logged only at debug level.
            For i As Integer = 0 To filters.Count - 1
                pbLogWriter.writeDebug("[getCaptureDeviceIndex]EnumFiltersの値:" + filters(i).Name)

                If settingInfoAccessHelper.getFixedMainteAppInfo.captureDevice = filters(i).Name Then
                    pbLogWriter.writeInfomation("[getCaptureDeviceIndex]EnumFilters:" + filters(i).Name + " idx=" + CStr(i))
                    '使いたいデバイスのインデックスを返す
                    index = i
                End If
            Next
        Catch ex As Exception
            pbLogWriter.writeDebug("[getCaptureDeviceIndex]" + ex.StackTrace)
        End Try

        Return index
    End Function

    ''' <summary>
    ''' キャプチャ中かどうか
    ''' </summary>
    ''' <returns>キャプチャ中かどうか</returns>
    ''' <remarks></remarks>
    Public Function isRunningCapture() As Boolean
        Return runningCapture
    End Function

    ''' <summary>
    ''' 録画ステータスを取得する
    ''' </summary>
    ''' <returns>True:録画中</returns>
    ''' <remarks></remarks>
    Public Function isRunningRecoding() As Boolean
        Return runningRecoding
    End Function

    ''' <summary>
    ''' キャプチャグラフ作成開始
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub startGraph()

        ' The previous graph is passed to ReleaseInstance before the owner check. A call with no
        ' owners therefore still drops it and starts nothing.
        SyncLock syncObject

            'ビデオキャプチャ用の接続設定
            DSUtility.ReleaseInstance(Of IGraphBuilder)(graph)

            '誰もビデオレンダラーを必要としていないならキャプチャを開始しない
            If videoRendererOwnerList.Count = 0 Then
                Return
            End If

            'グラフをつくる
            createGraph()

            ' videoSize is read here because getStillImageBitmap sizes its Bitmap from it.
            CType(graph, IBasicVideo2).GetVideoSize(videoSize.Width, videoSize.Height)

            ' Sample buffering must be on before play, or GetCurrentBuffer has no frame to return.
            sampleGrabber.SetBufferSamples(True)

            DSUtilityPlay.GraphPlay(graph)

            runningCapture = True

        End SyncLock
    End Sub

    ''' <summary>
    ''' 録画用のグラフ作成開始
    ''' </summary>
    ''' <param name="fileName">ビデオファイル名</param>
    ''' <remarks></remarks> 
    Private Sub startRecodingGraph(ByVal fileName As String)

        ' Uses the same release, check, build and play order as startGraph. With no owners, the
        ' old graph is released and recording does not start.
        SyncLock syncObject

            'ビデオキャプチャ用の接続設定
            DSUtility.ReleaseInstance(Of IGraphBuilder)(graph)

            '誰もビデオレンダラーを必要としていないならキャプチャを開始しない
            If videoRendererOwnerList.Count = 0 Then
                Return
            End If

            'グラフをつくる
            createRecodingGraph(fileName)

            CType(graph, IBasicVideo2).GetVideoSize(videoSize.Width, videoSize.Height)

            sampleGrabber.SetBufferSamples(True)

            DSUtilityPlay.GraphPlay(graph)

            ' Only runningRecoding is set here, and runningCapture is left as it was. Pausing and
            ' resuming do not change this flag.
            runningRecoding = True

        End SyncLock
    End Sub

    ''' <summary>
    ''' 録画停止中
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub recPause()

        SyncLock syncObject

            Dim mc As IMediaControl
            ' Pause and Run act on whichever graph is current, so they reach the recording only
            ' after startRecording has built it.
            mc = CType(graph, IMediaControl)

            mc.Pause()
        End SyncLock
    End Sub

    ''' <summary>
    ''' 録画再開
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub recRun()

        SyncLock syncObject

            Dim mc As IMediaControl
            mc = CType(graph, IMediaControl)

            mc.Run()

        End SyncLock
    End Sub

    ''' <summary>
    ''' 現在の状態を画像として抜き出す
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <remarks></remarks>
    Public Sub showSnap(ByVal frm As frmMainteApp)
        If frm.InvokeRequired Then
            Dim d As New showSnap_Delegate(AddressOf showSnapForm)
            frm.BeginInvoke(d, frm)
        Else
            showSnapForm(frm)
        End If
    End Sub

    Private Delegate Sub showSnap_Delegate(ByVal frm As frmMainteApp)

    ''' <summary>
    ''' 現在のプレビュー状態を取得する
    ''' </summary>
    ''' <returns>現在のプレビュー状態</returns>
    ''' <remarks></remarks>
    Public Function getStillImage(ByVal frm As frmMainteApp) As Bitmap
        Dim result As Bitmap = Nothing
        If frm.InvokeRequired Then
            Dim d As New getStillImage_Delegate(AddressOf getStillImageBitmap)
            ' Invoke is used instead of BeginInvoke so the bitmap can be returned. It blocks until
            ' the UI thread has run it.
            result = TryCast(frm.Invoke(d), Bitmap)
        Else
            result = getStillImageBitmap()
        End If
        Return result
    End Function

    Private Sub showSnapForm(ByVal frm As frmMainteApp)
        Try
            Dim bitmap As Bitmap = getStillImageBitmap()
            ' When no frame is available, no form is shown. Otherwise the snapshot opens as a
            ' modeless form.
            If bitmap Is Nothing Then
                Return
            End If

            Dim snap As New frmCameraSnap()
            snap.setBitmap(bitmap)
            snap.Show()
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 現在のプレビュー状態を取得する
    ''' </summary>
    ''' <returns>現在のプレビュー状態</returns>
    ''' <remarks></remarks>
    Private Function getStillImageBitmap() As Bitmap
        Dim result As Bitmap = Nothing

        Try
            ' Returns Nothing while no grabber exists or no owner needs the video. Errors are
            ' logged and also return Nothing.
            If sampleGrabber Is Nothing OrElse videoRendererOwnerList.Count = 0 Then
                Return result
            End If

            Dim size As Integer = 0
            ' The first call with IntPtr.Zero only reports the buffer size needed, in bytes.
            sampleGrabber.GetCurrentBuffer(size, IntPtr.Zero)
            ' The buffer is allocated at the first snapshot and resized to the size reported at
            ' each later one, since a later graph may run a larger video size.
            If videoBuffer = IntPtr.Zero Then
                videoBuffer = Marshal.AllocHGlobal(size)
            Else
                videoBuffer = Marshal.ReAllocHGlobal(videoBuffer, New IntPtr(size))
            End If

            sampleGrabber.GetCurrentBuffer(size, videoBuffer)
            ' The frame is copied row by row into a Bitmap of its own (libgdiplus reads a 24bpp Bitmap
            ' built over a buffer as four bytes a pixel). The rows are Width * 3 bytes with no padding,
            ' e.g. 640 pixels wide gives 1920 bytes per row.
            ' Rotate180FlipX below amounts to a vertical flip only, because grabber RGB frames are
            ' stored bottom-up.
            Dim bitmap As New Bitmap(videoSize.Width, videoSize.Height, PixelFormat.Format24bppRgb)
            Dim pixels(size - 1) As Byte
            Marshal.Copy(videoBuffer, pixels, 0, size)
            Dim bits As BitmapData = bitmap.LockBits(New Rectangle(Point.Empty, videoSize), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb)
            For y As Integer = 0 To videoSize.Height - 1
                Marshal.Copy(pixels, y * videoSize.Width * 3, IntPtr.Add(bits.Scan0, y * bits.Stride), videoSize.Width * 3)
            Next
            bitmap.UnlockBits(bits)

            '上下反転
            bitmap.RotateFlip(RotateFlipType.Rotate180FlipX)

            result = bitmap

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try

        Return result
    End Function

    Private Delegate Function getStillImage_Delegate() As Bitmap
    Private Delegate Sub startRecording_Delegate(ByVal frm As frmMainteApp, ByVal fileName As String)
    Private Delegate Sub pauseRecording_Delegate(ByVal frm As frmMainteApp)

#End Region

End Class
