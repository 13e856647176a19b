' Runs a remote-maintenance session for the connected splicer on two background threads. A main
' loop polls the remote service, runs the commands that come back and registers luminance results.
' A capture loop sends screenshots of the main form. remoteControlProcess starts the main loop,
' which announces the session and then, each round, restarts the capture thread if needed, fetches
' status and intervals, posts a poll and handles the reply, sleeping pollingInterval between
' rounds. The two threads share lock-guarded state (capture stop flag, capture interval, image
' quality, command-in-progress flag), and the loop's Finally calls remoteControlEnd to undo screen
' changes and send the power-off command.
Imports com_service
Imports remote_service
Imports common
Imports UsbInfoLib
Imports DShowLib

Partial Public Class clsRemoteControlLogic_T72
    Inherits clsRemoteControlLogic

    ''' <summary>
    ''' フュージョンスプライサ種別 ロジッククラス
    ''' </summary>
    ''' <remarks></remarks>
    Private fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic()
    ''' <summary>
    ''' DirectShow処理 ロジッククラス
    ''' </summary>
    ''' <remarks></remarks>
    Private dShowLibLogic As clsDShowLibLogic = clsDShowLibLogic.getInstance()
    ''' <summary>
    ''' 定期通信間隔
    ''' </summary>
    ''' <remarks></remarks>
    Private pollingInterval As Integer = 1000

    ''' <summary>
    ''' 遠隔操作スレッド
    ''' </summary>
    ''' <remarks></remarks>
    Private remoteControlThread As Threading.Thread = Nothing

    ''' <summary>
    ''' キャプチャスレッド
    ''' </summary>
    ''' <remarks></remarks>
    Private captureThread As Threading.Thread = Nothing

    ''' <summary>
    ''' 遠隔操作リセットフラグ オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly syncObject As New Object
    ''' <summary>
    ''' 遠隔操作リセットフラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _flgResetRc As Boolean = False

    ''' <summary>
    ''' キャプチャー停止フラグ オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly syncObject2 As New Object
    ''' <summary>
    ''' キャプチャー停止フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _flgCaptureStop As Boolean = False
    ''' <summary>
    ''' キャプチャー停止フラグ プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property flgCaptureStop() As Boolean
        Get
            ' Each shared setting has its own lock object, so reads from the capture thread and
            ' writes from the main loop thread are serialized per field without blocking on the
            ' other fields.
            SyncLock syncObject2
                Return _flgCaptureStop
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock syncObject2
                _flgCaptureStop = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' キャプチャー間隔 オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly syncObject3 As New Object
    ''' <summary>
    ''' キャプチャー間隔
    ''' </summary>
    ''' <remarks></remarks>
    Private _captureInterval As Integer = 1000
    ''' <summary>
    ''' キャプチャー間隔 プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property captureInterval() As Integer
        Get
            ' The capture loop sleeps for this value, and every stop-wait uses it plus 1000 ms as
            ' its timeout; getRemoteControlStatus overwrites it from the server each poll.
            SyncLock syncObject3
                Return _captureInterval
            End SyncLock
        End Get
        Set(ByVal value As Integer)
            SyncLock syncObject3
                _captureInterval = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' 画像キャプチャー画像品質 オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly syncObject4 As New Object
    ''' <summary>
    ''' 画像キャプチャー画像品質
    ''' </summary>
    ''' <remarks></remarks>
    Private _imageQuality As Integer = 30
    ''' <summary>
    ''' 画像キャプチャー画像品質 プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property imageQuality() As Integer
        Get
            ' Set from each remote-control reply; the capture loop passes 100 to getFormScreen as
            ' -1 and any other value unchanged.
            SyncLock syncObject4
                Return _imageQuality
            End SyncLock
        End Get
        Set(ByVal value As Integer)
            SyncLock syncObject4
                _imageQuality = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' コマンド実行中フラグ オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly syncObject5 As New Object
    ''' <summary>
    ''' コマンド実行中フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _commandExecutionFlg As Boolean = False
    ''' <summary>
    ''' コマンド実行中フラグ プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property commandExecutionFlg() As Boolean
        Get
            ' True while a command set runs in receiveCommandProc; the capture loop sends the
            ' current value along with every screenshot.
            SyncLock syncObject5
                Return _commandExecutionFlg
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock syncObject5
                _commandExecutionFlg = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' カメラキャプチャー フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private flgCameraCapture As Boolean = False

    ''' <summary>
    ''' Aeroプレビュー状態 フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private isChangedAeroPreview As Boolean = False

    ''' <summary>
    ''' 遠隔操作処理開始
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Public Sub remoteControlProcess(ByVal frm As frmMainteApp)
        ' Aero preview is switched off only if it was on, and isChangedAeroPreview records that,
        ' so finalizeProcess or remoteControlEnd turn it back on only when this class turned it
        ' off.
        If modUtil.getAeroPreviewStatus() = True Then
            'Aeroプレビューを停止する
            modUtil.changeAeroPreviewOnOff(False)
            isChangedAeroPreview = True
        End If

        ' A new main-loop thread is created only when none exists or the previous one has stopped,
        ' so a second call during a running session starts nothing; as a background thread it does
        ' not keep the process alive.
        If (remoteControlThread Is Nothing OrElse _
            remoteControlThread.ThreadState = Threading.ThreadState.Stopped) Then
            '遠隔操作処理スレッドを起動する
            remoteControlThread = New Threading.Thread(AddressOf remoteControlMainLoop)
            remoteControlThread.IsBackground = True
            remoteControlThread.Start(frm)
        End If
    End Sub

    ''' <summary>
    ''' 遠隔操作終了処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub finalizeProcess(ByVal frm As frmMainteApp)
        ' The flag is cleared by whichever of this method and remoteControlEnd runs first, so Aero
        ' is turned back on once.
        If (isChangedAeroPreview = True) Then
            'Aeroプレビューを再開する
            modUtil.changeAeroPreviewOnOff(True)
            isChangedAeroPreview = False
        End If
        ' The main loop is asked to stop through flgResetRc, which it checks at the top of each
        ' round, and is given 6 s; with a long polling interval, e.g. 10000 ms, it can still be
        ' asleep, so on timeout the thread is aborted and the reset notice is sent from here
        ' instead of from the loop.
        If (Not IsNothing(remoteControlThread)) Then
            If (remoteControlThread.ThreadState <> Threading.ThreadState.Stopped) Then
                flgResetRc = True
                '遠隔操作処理停止待ち、タイムアウトなら強制停止
                If (remoteControlThread.Join(6000) = False) Then
                    remoteControlThread.Abort()
                    remoteControlReset(frm)
                End If
            End If
        End If

        ' Camera capture is stopped and the renderer detached here unconditionally, whereas
        ' remoteControlEnd does so only when flgCameraCapture is set.
        dShowLibLogic.stopCapture(frm)
        dShowLibLogic.removeVideoRendererOwner(frm.monitorRemoteControl.pnlSplicerCapture)

        ' The screenshot thread normally exits once remoteControlEnd has set flgCaptureStop; it
        ' gets up to 6 s before being aborted.
        If (Not IsNothing(captureThread)) Then
            If (captureThread.ThreadState <> Threading.ThreadState.Stopped) Then
                '遠隔操作処理停止待ち、タイムアウトなら強制停止
                If (captureThread.Join(6000) = False) Then
                    captureThread.Abort()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 遠隔操作処理（メインループ）
    ''' </summary>
    ''' <param name="param">他スレッド呼出時のパラメータ</param>
    ''' <remarks></remarks>
    Private Sub remoteControlMainLoop(ByVal param As Object)
        ' The form arrives as the thread start parameter, and the configured language is applied
        ' to this thread through commonLogic.setCurrentCulture.
        Dim frm As frmMainteApp = CType(param, frmMainteApp)

        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        ' clsMainteAppException, such as the start-up rejections in remoteControlStart, is shown
        ' to the user in an error box; any other exception is only logged; in both cases
        ' remoteControlEnd runs from Finally.
        Try
            ' Cleared before the session starts, so a stale request does not end this session on
            ' its first round.
            flgResetRc = False
            '遠隔操作開始
            remoteControlStart(frm)
            Do
                '遠隔操作リセット
                If (flgResetRc = True) Then
                    remoteControlReset(frm)
                    Exit Do
                End If
                ' Called every round, so a capture thread that has exited, for example after an
                ' exception inside its loop, is started again.
                startClientCaptureInfo(frm)
                ' remoteCotrolMain returns False for an end reply, a mismatch or an unrecognized
                ' reply code, and each of these ends the session.
                If (remoteCotrolMain(frm) = False) Then
                    Exit Do
                End If

                ' pollingInterval comes from the status fetched in this same round, so a new
                ' server value applies from this sleep on.
                Threading.Thread.Sleep(pollingInterval)
            Loop
            ' The wait of captureInterval + 1000 ms covers one full sleep of the capture loop plus
            ' a margin, e.g. 2000 ms for the default 1000 ms interval; only after that is the
            ' thread aborted.
            flgCaptureStop = True
            '遠隔操作処理終了待ち、タイムアウトなら強制停止
            If (Not IsNothing(captureThread) AndAlso captureThread.IsAlive AndAlso
                captureThread.Join(captureInterval + 1000) = False) Then
                captureThread.Abort()
            End If
            ' After a mismatch or an invalid reply, this info message follows the error box that
            ' remoteCotrolMain has already shown.
            modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_TERMINATED, My.Resources.COMMON_MSG_INFO_CAPTION)

        Catch clsEx As clsMainteAppException
            modUtil.showErrMsgbox(frm, clsEx.Message, My.Resources.COMMON_MSG_ERR_CAPTION, clsEx, "clsRemoteControlLogic_T72_1")
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            '遠隔終了処理
            remoteControlEnd(frm)
        End Try
    End Sub

    ''' <summary>
    ''' 遠隔操作開始処理
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Private Sub remoteControlStart(ByVal frm As frmMainteApp)
        ' サイドメニューを使用不可にする
        frm.changeEnableSidemenu(False)

        '遠隔診断モードへの切替
        If (commonLogic.changeRemoteDiagnosisMode()) Then
        Else
            ' A failed switch to remote diagnosis mode only posts a message on the monitor, and
            ' the session continues.
            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR)
        End If
        Call commonLogic.sendDummyCommand()

        pbLogWriter.writeDebug("遠隔操作通知(T72C)")
        ' The start notice is sent with "1", and the reply's image quality is stored before its
        ' code is checked. A reply code of "1" is followed by a maintenance status of "1"; any
        ' other code throws, which ends the main loop before polling begins.
        Dim response As remote_service.clsRemoteControlModel = remoteServiceHelper.remoteControl(frm, "1")
        imageQuality = response.imageQuality
        If (response.remoteControlRes.Equals("1")) Then
            remoteServiceHelper.maintenanceStatus(frm, "1")
        Else
            ' "9" gets its own log line and mismatch message; every other code falls through to
            ' the invalid-response error.
            If (response.remoteControlRes.Equals("9")) Then
                pbLogWriter.writeWarning("遠隔操作通知応答：サーバ/クライアント間状態不整合")
                Throw New clsMainteAppException(My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH)
            End If
            pbLogWriter.writeWarning("遠隔操作通知応答：不正な応答")
            Throw New clsMainteAppException(My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_INVALID_RESPONSE)
        End If

    End Sub

    ''' <summary>
    ''' 遠隔操作リセット
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Private Sub remoteControlReset(ByVal frm As frmMainteApp)
        pbLogWriter.writeDebug("遠隔操作リセット(T72C)")
        ' The reply to the "R" notice is not examined; this runs from the main loop on a reset
        ' request and from finalizeProcess after aborting the loop.
        Dim response As remote_service.clsRemoteControlModel = remoteServiceHelper.remoteControl(frm, "R")

    End Sub

    ''' <summary>
    ''' 遠隔操作終了処理
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Private Sub remoteControlEnd(ByVal frm As frmMainteApp)
        pbLogWriter.writeDebug("遠隔操作終了(T72C)")
        Try
            ' The wait cursor covers the teardown. The Finally restores the default cursor and
            ' sends the power-off command even if a step here throws.
            frm.changeCursor(Cursors.WaitCursor)

            If (isChangedAeroPreview = True) Then
                'Aeroプレビューを再開する
                modUtil.changeAeroPreviewOnOff(True)
                isChangedAeroPreview = False
            End If

            ' Camera teardown depends on flgCameraCapture, which only startCameraCapture sets
            ' after starting the capture.
            If (flgCameraCapture = True) Then
                dShowLibLogic.stopCapture(frm)
                dShowLibLogic.removeVideoRendererOwner(frm.monitorRemoteControl.pnlSplicerCapture)
            End If

            ' Same stop-and-wait as in the main loop, repeated because this also runs when the
            ' loop left through an exception before reaching that step.
            flgCaptureStop = True
            If (Not IsNothing(captureThread) AndAlso captureThread.IsAlive AndAlso
                captureThread.Join(captureInterval + 1000) = False) Then
                captureThread.Abort()
            End If

            ' Status "9" is shown on the monitor at the end. The reset flag is cleared so a
            ' request from finalizeProcess does not carry into the next session.
            frm.monitorRemoteControl.dispRemoteControlStatus("9")  '終了
            flgResetRc = False

        Finally
            frm.changeCursor(Cursors.Default)

            commonLogic.sendPowerOffCommand()
        End Try
    End Sub

    ''' <summary>
    ''' 遠隔操作結果（定期送信）—遠隔操作専用処理—
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function remoteCotrolMain(ByVal frm As frmMainteApp) As Boolean
        ' The poll reply code is compared with these values, and only resNormal keeps the main
        ' loop going.
        Const resNormal As String = "0"
        Const resEnd As String = "2"
        Const resServerMismatch As String = "9"
        Dim response As New remote_service.clsRemoteControlModel

        '遠隔操作状態取得
        getRemoteControlStatus(frm)

        '遠隔操作結果（定期送信）
        response = remoteServiceHelper.remoteControl(frm, resNormal)

        ' Image quality is refreshed from every poll reply. The command and server message are
        ' handled before the reply code is examined, so they are processed even in a reply that
        ' ends the session. A command runs to completion on this thread and delays the next poll.
        imageQuality = response.imageQuality

        'コマンド処理
        receiveCommandProc(frm, response)
        'サーバメッセージ
        receiveServerMessage(frm, response)

        If (response.remoteControlRes.Equals(resNormal)) Then
        ElseIf (response.remoteControlRes.Equals(resEnd)) Then
            Return False
        ElseIf (response.remoteControlRes.Equals(resServerMismatch)) Then
            ' On a mismatch or an unrecognized code, the capture thread is stopped first, then an
            ' error box with its own identifier is shown, and False ends the main loop.
            pbLogWriter.writeWarning("遠隔操作通知応答：サーバ/クライアント間状態不整合(T72C)")

            flgCaptureStop = True
            If (Not IsNothing(captureThread) AndAlso captureThread.IsAlive AndAlso
                captureThread.Join(captureInterval + 1000) = False) Then
                captureThread.Abort()
            End If

            Dim errMsg As String = My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "clsRemoteControlLogic_T72_2")

            Return False
        Else
            pbLogWriter.writeWarning("遠隔操作通知応答：不正な応答(T72C)")

            flgCaptureStop = True
            If (Not IsNothing(captureThread) AndAlso captureThread.IsAlive AndAlso
                captureThread.Join(captureInterval + 1000) = False) Then
                captureThread.Abort()
            End If

            Dim errMsg As String = My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_INVALID_RESPONSE
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "clsRemoteControlLogic_T72_3")

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' 遠隔操作状態取得処理
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Private Sub getRemoteControlStatus(ByVal frm As frmMainteApp)
        ' Each round's status reply resets both intervals and the status shown on the monitor; a
        ' new captureInterval takes effect at the capture loop's next sleep.
        Dim response As remote_service.clsGetRemoteControlStatusModel = remoteServiceHelper.remoteControlStatus(frm)

        pollingInterval = response.pollingInterval
        captureInterval = response.captureInterval
        frm.monitorRemoteControl.dispRemoteControlStatus(response.rcStatus)
    End Sub

    ''' <summary>
    ''' コマンド処理
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <param name="model">遠隔操作結果（定期送信）結果</param>
    ''' <remarks></remarks>
    Private Sub receiveCommandProc(ByVal frm As frmMainteApp, ByRef model As remote_service.clsRemoteControlModel)
        'コマンドが送信された場合にコマンドを実行する
        If (Trim(model.commandText) = "") Then
            ' A blank commandText means there is nothing to run; VB Trim returns an empty string
            ' for Nothing, so a missing text is skipped too.
            Return
        End If

        pbLogWriter.writeDebug("Remote Control Received Command : [" & model.commandText & "](T72C)")
        frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_RECEIVING)

        Dim cmdFilePath As String = ""
        '情報ファイルが送信された場合に一時ファイル領域に保存する
        If (Trim(model.commandFileName) <> "") Then
            ' An attached file is written under the configured temp folder with the name from the
            ' reply, replacing any existing file. A name that resolves outside that folder is
            ' logged and the whole command is dropped, before the progress bar starts.
            Dim tempFolderPath As String = settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath
            ' If commandFileName is itself a rooted path, Path.Combine returns it as given, so
            ' isPathInFolder is what keeps the write inside the temp folder.
            cmdFilePath = IO.Path.Combine(tempFolderPath, model.commandFileName)
            If (Not isPathInFolder(tempFolderPath, cmdFilePath)) Then
                pbLogWriter.writeWarning("ファイル名エラー：[" & model.commandFileName & "](T72C)")
                Return
            End If
            Using wstream As New System.IO.FileStream(cmdFilePath, System.IO.FileMode.Create, IO.FileAccess.Write)
                wstream.Write(model.commandFileData, 0, model.commandFileData.Length)
            End Using
        End If

        frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_EXECUTING)
        Try
            'プログレスバーを表示する
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_COMMAND)

            ' The first character picks the handler and is stripped before dispatch: a space runs
            ' a single command with the saved file path (empty when no file came), '@' runs a
            ' command set, and 'L' runs a luminance request; any other prefix is only logged.
            If (model.commandText.StartsWith(" ")) Then
                execRemoteControlCommand(frm, model.commandText.Substring(1), cmdFilePath)
            ElseIf (model.commandText.StartsWith("@")) Then
                'コマンドセット実行
                If (fusionSplicerTypeLogic.is72MFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
                    ' The command-set variant follows the connected splicer type.
                    ' commandExecutionFlg stays True for the whole set and is reset in Finally
                    ' even if the set throws, so later screenshots go out with the flag False
                    ' again.
                    Try
                        'コマンド実行フラグON（キャプチャー送信も停止）
                        commandExecutionFlg = True
                        Dim csLogic As New clsCommandSet
                        csLogic.execCommandSet_t72m(frm, model.commandText.Substring(1), True)
                    Finally
                        'コマンド実行フラグOFF（キャプチャー送信再開）
                        commandExecutionFlg = False
                    End Try
                Else
                    Try
                        'コマンド実行フラグON（キャプチャー送信も停止）
                        commandExecutionFlg = True
                        Dim csLogic As New clsCommandSet
                        csLogic.execCommandSet_t72c(frm, model.commandText.Substring(1), True)
                    Finally
                        'コマンド実行フラグOFF（キャプチャー送信再開）
                        commandExecutionFlg = False
                    End Try
                End If
            ElseIf (model.commandText.StartsWith("L")) Then
                '照度データ取得時処理
                processLuminanceData(frm, model.commandText.Substring(1))
            Else
                pbLogWriter.writeWarning("コマンド識別エラー：[" & model.commandText & "](T72C)")
            End If
        Catch ex As Exception
            ' A handler failure is logged and does not end the session; the Finally switches the
            ' progress bar text, stops the bar and reports the accepting status in every case.
            pbLogWriter.writeError(ex)
        Finally
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CLIENTINFO_MESSAGE)
            frm.stopProgressBar()
            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_ACCEPTING)
        End Try

    End Sub

    ''' <summary>
    ''' パスがフォルダ配下にあるか判定する
    ''' </summary>
    ''' <param name="baseFolder">フォルダパス</param>
    ''' <param name="path">判定するパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function isPathInFolder(ByVal baseFolder As String, ByVal path As String) As Boolean
        ' Both paths are made absolute before comparing, and an empty folder setting falls back to
        ' the current directory. Example: base C:\tmp becomes C:\tmp\, so the name a.bin gives
        ' C:\tmp\a.bin and passes, while ..\a.bin gives C:\a.bin and fails.
        Dim basePath As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
        ' The trailing separator stops a sibling such as C:\tmp2\x from matching the prefix
        ' C:\tmp.
        If (Not basePath.EndsWith(IO.Path.DirectorySeparatorChar.ToString())) Then
            basePath = basePath & IO.Path.DirectorySeparatorChar
        End If
        Dim fullPath As String = IO.Path.GetFullPath(path)
        ' The comparison ignores case, and the length check rejects a path that is the folder
        ' itself.
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) AndAlso fullPath.Length > basePath.Length
    End Function

    ''' <summary>
    ''' サーバメッセージ処理
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <param name="model">遠隔操作結果（定期送信）結果</param>
    ''' <remarks></remarks>
    Private Sub receiveServerMessage(ByVal frm As frmMainteApp, ByRef model As remote_service.clsRemoteControlModel)
        ' In VB, Nothing compares equal to "", so a missing message is skipped as well as an empty
        ' one.
        If (model.serverMessage <> "") Then
            frm.monitorRemoteControl.addMessage("> " & model.serverMessage)
        End If
    End Sub


    ''' <summary>
    ''' 画面コピー
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks>
    ''' <param name="bmp"></param>
    ''' </remarks>
    Private Sub formCapture(ByVal frm As frmMainteApp, ByVal bmp As Bitmap)
        ' Drawing must happen on the UI thread. A call from another thread is marshalled through
        ' Invoke with the same arguments and re-enters this method there, and Invoke blocks until
        ' the bitmap is filled.
        If frm.InvokeRequired Then
            Dim d As New formCapture_Delegate(AddressOf formCapture)
            frm.Invoke(d, New Object() {frm, bmp})
        Else
            frm.DrawToBitmap(bmp, New Rectangle(0, 0, frm.Width, frm.Height))
        End If
    End Sub

    ''' <summary>
    ''' カメラキャプチャスタート
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Private Sub startCameraCapture(ByVal frm As frmMainteApp)
        Try
            ' The renderer is attached to the capture panel before capture starts. If either call
            ' throws, the exception is swallowed and flgCameraCapture is not set here.
            dShowLibLogic.addVideoRendererOwner(frm.monitorRemoteControl.pnlSplicerCapture)
            dShowLibLogic.startCapture(frm)
            flgCameraCapture = True
            'キャプチャー開始前に必ず実行する必要あり
            commonLogic.sendDummyCommand()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' クライアントキャプチャー情報送信処理開始
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub startClientCaptureInfo(ByVal frm As frmMainteApp)
        ' Same restart rule as the main thread: a new screenshot thread is created only when none
        ' exists or the last one has stopped.
        If (captureThread Is Nothing OrElse _
        captureThread.ThreadState = Threading.ThreadState.Stopped) Then
            captureThread = New Threading.Thread(AddressOf clientCaptureInfoLoop)
            captureThread.IsBackground = True
            captureThread.Start(frm)
        End If
    End Sub

    ''' <summary>
    ''' クライアントキャプチャー画像送信処理（無限ループ）
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Private Sub clientCaptureInfoLoop(ByVal param As Object)
        Dim frm As frmMainteApp = CType(param, frmMainteApp)
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        Try
            Do
                'キャプチャー停止
                If (flgCaptureStop = True) Then
                    Exit Do
                End If

                ' The form is restored and activated each round, and a screenshot is taken only if
                ' it is then the active form; otherwise the round just sleeps.
                activateMainForm(frm)
                If (Form.ActiveForm Is frm) Then
                    Dim jpgQuality As Integer = 30
                    ' Example: quality 100 is passed to getFormScreen as -1, while 30 or 80 pass
                    ' through unchanged.
                    If imageQuality = 100 Then
                        jpgQuality = -1
                    Else
                        jpgQuality = imageQuality
                    End If

                    ' getFormScreen gets a fixed path in the temp folder, and the returned bytes
                    ' are posted with the current commandExecutionFlg; the reply is not used.
                    Dim formScreenByte As Byte() = modUtil.getFormScreen(frm, IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, "mainteApp_screen"), jpgQuality)
                    Dim resModel As remote_service.clsClientCaptureModel = remoteServiceHelper.sendClientCaptureInfo(frm, formScreenByte, commandExecutionFlg)
                End If
                Threading.Thread.Sleep(captureInterval)
            Loop

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            ' Clearing the flag on exit, whether normal or after an exception, keeps the next loop
            ' started by startClientCaptureInfo from stopping immediately.
            flgCaptureStop = False
        End Try
    End Sub

    ''' <summary>
    ''' メイン画面アクティブ化
    ''' </summary>
    ''' <param name="frm">メイン画面参照</param>
    ''' <remarks></remarks>
    Private Sub activateMainForm(ByVal frm As frmMainteApp)
        ' Re-invoked on the UI thread like formCapture; a minimized form is set back to Normal
        ' before Activate.
        If frm.InvokeRequired Then
            Dim d As New activateMainForm_Delegate(AddressOf activateMainForm)
            frm.Invoke(d, New Object() {frm})
        Else
            If frm.WindowState = FormWindowState.Minimized Then
                frm.WindowState = FormWindowState.Normal
            End If
            frm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' 照度データ処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="commandString"></param>
    ''' <remarks></remarks>
    Private Sub processLuminanceData(ByVal frm As frmMainteApp, ByVal commandString As String)
        ' The result string is built per request type and registered at the end. If commandString
        ' starts with neither IP00 nor MM18, it stays empty and the empty string is registered.
        Dim resString As String = ""
        commonLogic.sendDummyCommand()
        'コマンド実行
        If (commandString.StartsWith("IP00")) Then
            Dim cmdRes As com_service.clsCmdResInfo = Nothing
            ' The reply is checked in order. A non-OK result reports the code and error text with
            ' status 1. Text starting with IP00E00 reports the remainder with status 0. Anything
            ' else has IP00E01 removed and its error looked up in the 72M or standard table, whose
            ' two returned parts are joined with a space.
            cmdRes = comServiceHelper.doCommand(commandString, Nothing, Nothing, Nothing, Nothing, "0")
            'メッセージのクリーニング
            Dim _msg As String = cmdRes.resText.Replace(vbCr, "").Replace(vbLf, "")
            If (cmdRes.result <> com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                'コマンドエラー
                ' The message is the error text, the result code, a space and the error message.
                Dim message As String = My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_COMMAND_ERROR & cmdRes.result.ToString & " " & cmdRes.errMsg
                ' Each brightness result is three LF-separated lines: the BRIGHTNESS_CHECK tag, 0
                ' or 1, and the message.
                resString = "BRIGHTNESS_CHECK" & vbLf & "1" & vbLf & message
            ElseIf (_msg.StartsWith("IP00E00")) Then
                Dim message As String = _msg.Replace("IP00E00", "")
                'コマンド完了
                resString = "BRIGHTNESS_CHECK" & vbLf & "0" & vbLf & message
            Else
                Dim errMsg As String = _msg.Replace("IP00E01", "")
                'コマンドエラー
                Dim errMessageID() As String = {"", ""}

                If (frm.is72M = True) Then
                    errMessageID = commonLogic.getCommandErrorMessage_t72m(errMsg)
                Else
                    errMessageID = commonLogic.getCommandErrorMessage(errMsg)
                End If
                'resString 定義内の”1”はエラーを表す文字列

                Dim message As String = errMessageID(0) + " " + errMessageID(1)

                resString = "BRIGHTNESS_CHECK" & vbLf & "1" & vbLf & message
            End If
        ElseIf (commandString.StartsWith("MM18")) Then
            ' commandString holds two comma-separated commands. Without a comma, arrCmds(1)
            ' throws; receiveCommandProc catches and logs it, and nothing is registered.
            Dim arrCmds() As String = commandString.Split(","c)
            Dim cmd1 As String = arrCmds(0)
            Dim cmd2 As String = arrCmds(1)
            'カメラNo.
            Dim cameraNo As Integer = Convert.ToInt32(cmd1.Replace("MM18", ""))
            '画像同期方向
            Dim samplingDirection As Integer = Convert.ToInt32(cmd2.Substring(4, 1))
            '画像同期ライン数
            Dim samplingLine As Integer = Convert.ToInt32(cmd2.Substring(7))
            '同期画像枚数
            Dim imageCount As Integer = Convert.ToInt32(cmd2.Substring(5, 2))

            'カメラ指定
            Dim camera As Integer = 0
            ' camera is 1 when cmd1 is exactly MM180 and 0 otherwise, and it is inserted after
            ' MM09 in cmd2. On a 72M splicer a 0 also goes before the last three characters.
            ' Example: MM180 with MM0910312 gives MM09110312, and on a 72M MM091100312.
            If (cmd1 = "MM180") Then
                camera = 1
            Else
                camera = 0
            End If
            cmd2 = cmd2.Replace("MM09", "MM09" & camera)
            If (fusionSplicerTypeLogic.is72MFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
                cmd2 = cmd2.Insert(cmd2.Length - 3, "0")
            End If
            Dim res As com_service.clsCmdResInfo = comServiceHelper.doCommand(cmd2, Nothing, Nothing, Nothing, Nothing, "0")
            ' Only a reply containing MM09E00 is parsed. Otherwise, or if parsing or calculation
            ' throws, the LUMINANCE_DATA tag with status 1 is registered.
            If (res.resText.Contains("MM09E00")) Then
                Try
                    Dim retData As String = res.resText.Replace("MM09E00", "").Replace(vbCr, "").Replace(vbLf, "")
                    Dim arrData() As String = retData.Split(",")
                    ' Up to 752 values (indices 0 to 751) come from comma-separated key=value
                    ' items, using the text after the first '='. Reading stops at the end of the
                    ' data or at the first item without '=', and unread slots stay 0. Example:
                    ' "a=10,b=20" fills 10 and 20; a non-numeric value throws into the catch.
                    Dim LuminanceData(751) As Integer
                    For i As Integer = 0 To 751
                        If (arrData.Length = i) Then
                            Exit For
                        End If
                        Dim arrTmp() As String = arrData(i).Split("=")
                        If (arrTmp.Length < 2) Then
                            Exit For
                        End If
                        LuminanceData(i) = Convert.ToInt32(arrTmp(1))
                    Next
                    Dim lumind As New clsLuminanceDataLogic
                    Dim luminanceDataInfo As New clsLuminanceDataLogic.luminanceDataInfo
                    luminanceDataInfo = lumind.calculate(LuminanceData)
                    ' calculate produces the statistics; the camera number from cmd1 and the three
                    ' sampling values from cmd2 are then copied onto the result.
                    luminanceDataInfo.camera = cameraNo
                    luminanceDataInfo.samplingDirection = samplingDirection
                    luminanceDataInfo.samplingLine = samplingLine
                    luminanceDataInfo.imageCount = imageCount

                    resString = getLuminanceDataRegistString(luminanceDataInfo)

                Catch ex As Exception
                    pbLogWriter.writeDebug(ex.ToString)
                    resString = "LUMINANCE_DATA" & vbLf & "1"
                End Try
            Else
                resString = "LUMINANCE_DATA" & vbLf & "1"
            End If
        End If

        '照度データをDBに登録する
        remoteServiceHelper.luminanceDataRegist(frm, resString)

    End Sub

    ''' <summary>
    ''' 照度データをDBに登録するデータの作成
    ''' </summary>
    ''' <param name="model">インフォメーション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getLuminanceDataRegistString(ByVal model As clsLuminanceDataLogic.luminanceDataInfo) As String
        Dim retString As String = ""
        retString = retString & "LUMINANCE_DATA" & vbLf
        ' Layout, one value per LF-terminated line: tag, 0 when resultDifferential is True else 1,
        ' camera, sampling line, direction, image count, nine comma-joined arrays, then the scalar
        ' values. The final value has no trailing LF.
        If (model.resultDifferential = True) Then
            retString = retString & "0" & vbLf
        Else
            retString = retString & "1" & vbLf
        End If
        retString = retString & model.camera & vbLf
        retString = retString & model.samplingLine & vbLf
        retString = retString & model.samplingDirection & vbLf
        retString = retString & model.imageCount & vbLf


        retString = retString & String.Join(",", model.sourceData) & vbLf
        retString = retString & String.Join(",", model.difference) & vbLf
        retString = retString & String.Join(",", model.bd_dat) & vbLf
        retString = retString & String.Join(",", model.ld_dat) & vbLf
        retString = retString & String.Join(",", model.ed_dat) & vbLf
        retString = retString & String.Join(",", model.pc_pos) & vbLf
        retString = retString & String.Join(",", model.pc_dat) & vbLf
        retString = retString & String.Join(",", model.bp_mxn) & vbLf
        retString = retString & String.Join(",", model.msngK) & vbLf
        retString = retString & model.akkdx & vbLf  '押し込み
        retString = retString & model.shl & vbLf  'ショルダー
        ' The value is halved rounding up: pcct 5 gives Int(6/2) = 3, and pcct 4 gives Int(5/2) =
        ' 2.
        retString = retString & Int((model.pcct + 1) / 2).ToString() & vbLf  '電極
        retString = retString & model.ctrst & vbLf  'コントラスト
        retString = retString & model.bb_asp & vbLf  '裸ファイバー検出
        retString = retString & model.io_asp & vbLf  '内外径計算値
        retString = retString & model.kd_mxd & vbLf  '最大こぶ度
        retString = retString & model.hosei & vbLf   '補正回数
        retString = retString & model.cpeek & vbLf  'クラッドピーク
        retString = retString & model.cppos & vbLf  'クラッドピーク位置
        retString = retString & model.lpeek & vbLf  'ヘリウムピーク
        retString = retString & model.lppos & vbLf  'ヘリウムピーク位置
        retString = retString & model.lcave & vbLf  'ヘリウム平均
        retString = retString & model.lcpos & vbLf   'ヘリウム変化位置
        retString = retString & model.rpeek & vbLf  '樹脂ピーク
        retString = retString & model.rppos & vbLf  '樹脂ピーク位置
        retString = retString & model.rcave & vbLf  '樹脂平均
        retString = retString & model.rcpos & vbLf  '樹脂変化位置
        retString = retString & model.highpeek & vbLf  '最大ピーク
        retString = retString & model.lowpeek & vbLf  '最小ピーク
        retString = retString & model.highcave & vbLf  '最大平均
        retString = retString & model.lowcave     '最小平均
        Return retString
    End Function

    ''' <summary>
    ''' These delegates let formCapture and activateMainForm pass themselves to Control.Invoke when
    ''' called off the UI thread.
    ''' </summary>
    Private Delegate Sub formCapture_Delegate(ByVal frm As frmMainteApp, ByVal bmp As Bitmap)
    Private Delegate Sub activateMainForm_Delegate(ByVal frm As frmMainteApp)
End Class
