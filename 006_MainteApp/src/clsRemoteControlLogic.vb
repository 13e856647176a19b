' Runs a remote support session for the maintenance form. remoteControlProcess starts a background
' loop thread that notifies the remote service, polls it at a server-set interval, runs the
' commands it delivers and shows its messages. While that loop runs, a second background thread
' keeps sending screenshots of the form. The two threads share stop, reset, interval, quality and
' command-running values through properties that each lock their own object. finalizeProcess asks
' the loop to stop through the reset flag and waits, aborting any thread that has not finished
' within six seconds. Delivered commands are dispatched by their first character to single splicer
' commands, command sets or luminance and brightness measurements, and their results are sent back
' to the service.
Imports System.IO
Imports DShowLib
Imports common

''' <summary>
''' 遠隔支援ロジッククラス
''' </summary>
Public Class clsRemoteControlLogic
    ''' <summary>
    ''' 設定情報操作用ヘルパー
    ''' </summary>
    Protected settingInfoAccessHelper As New clsSettingInfoAccessHelper

    ''' <summary>
    ''' 遠隔通信サービスヘルパー
    ''' </summary>
    Protected remoteServiceHelper As New clsRemoteServiceHelper

    ''' <summary>
    ''' 通信サービスヘルパー
    ''' </summary>
    Protected comServiceHelper As New clsComServiceHelper

    ''' <summary>
    ''' 共通ロジック
    ''' </summary>
    Protected commonLogic As New clsCommonLogic

    ''' <summary>
    ''' フュージョン スプライサータイプロジック
    ''' </summary>
    Private fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic

    ''' <summary>
    ''' 画像操作用クラス 
    ''' </summary>
    Private dShowLibLogic As clsDShowLibLogic = clsDShowLibLogic.getInstance()

    ''' <summary>
    ''' ポーリング間隔（ミリ秒）
    ''' </summary>
    Private pollingInterval As Integer = 1000

    ''' <summary>遠隔操作ハンドラ</summary>
    Private remoteControlThread As Threading.Thread = Nothing

    ''' <summary>キャプチャ更新ハンドラ</summary>
    Private captureThread As Threading.Thread = Nothing

    ''' <summary>リセットフラグ用スレッドセーフオブジェクト</summary>
    Private ReadOnly syncObject As New Object

    ''' <summary>リセットフラグ</summary>
    Private _flgResetRc As Boolean = False
    ''' <summary>リセットフラグ</summary>
    Public Property flgResetRc() As Boolean
        Set(ByVal value As Boolean)
            ' Written by finalizeProcess on the caller's thread and read by the loop thread at the
            ' top of each iteration, so both sides go through syncObject.
            SyncLock syncObject
                _flgResetRc = value
            End SyncLock
        End Set
        Get
            SyncLock syncObject
                Return _flgResetRc
            End SyncLock
        End Get
    End Property

    ''' <summary>キャプチャ停止用スレッドセーフオブジェクト</summary>
    Private ReadOnly syncObject2 As New Object

    ''' <summary>キャプチャ停止フラグ</summary>
    Private _flgCaptureStop As Boolean = False
    ''' <summary>キャプチャ停止フラグ</summary>
    Private Property flgCaptureStop() As Boolean
        Set(ByVal value As Boolean)
            ' Set True to end clientCaptureInfoLoop after its current sleep; the capture thread
            ' sets it back to False as it exits, so a later capture thread is not stopped at once.
            SyncLock syncObject2
                _flgCaptureStop = value
            End SyncLock
        End Set
        Get
            SyncLock syncObject2
                Return _flgCaptureStop
            End SyncLock
        End Get
    End Property

    ''' <summary>キャプチャー間隔用スレッドセーフオブジェクト</summary>
    Private ReadOnly syncObject3 As New Object

    ''' <summary>キャプチャー間隔（ミリ秒）</summary>
    Private _captureInterval As Integer = 1000
    ''' <summary>キャプチャー間隔（ミリ秒）</summary>
    Private Property captureInterval() As Integer
        Set(ByVal value As Integer)
            ' Written by each status poll on the loop thread; the capture thread reads it as its
            ' sleep time, and the joins use it plus 1000 ms as their timeout.
            SyncLock syncObject3
                _captureInterval = value
            End SyncLock
        End Set
        Get
            SyncLock syncObject3
                Return _captureInterval
            End SyncLock
        End Get
    End Property

    ''' <summary>画質用スレッドセーフオブジェクト</summary>
    Private ReadOnly syncObject4 As New Object

    ''' <summary>画質</summary>
    Private _imageQuality As Integer = 30
    ''' <summary>画質</summary>
    Private Property imageQuality() As Integer
        Set(ByVal value As Integer)
            ' Updated from every remote-control response on the loop thread and read by the
            ' capture thread for each screenshot it sends.
            SyncLock syncObject4
                _imageQuality = value
            End SyncLock
        End Set
        Get
            SyncLock syncObject4
                Return _imageQuality
            End SyncLock
        End Get
    End Property

    ''' <summary>コマンド実行フラグ用スレッドセーフオブジェクト</summary>
    Private ReadOnly syncObject5 As New Object

    ''' <summary>コマンド実行フラグ</summary>
    Private _commandExecutionFlg As Boolean = False
    ''' <summary>コマンド実行フラグ</summary>
    Private Property commandExecutionFlg() As Boolean
        Set(ByVal value As Boolean)
            ' True only while a command set runs; the capture thread sends its value with every
            ' screenshot.
            SyncLock syncObject5
                _commandExecutionFlg = value
            End SyncLock
        End Set
        Get
            SyncLock syncObject5
                Return _commandExecutionFlg
            End SyncLock
        End Get
    End Property

    ''' <summary>カメラキャプチャーフラグ</summary>
    Private flgCameraCapture As Boolean = False

    ''' <summary>
    ''' Aeroプレビュー 状態変化フラグ
    ''' </summary>
    Private isChangedAeroPreview As Boolean = False

    ''' <summary>
    ''' Together these limit one command reply to 128 chunks of at most 4000 Shift_JIS bytes each,
    ''' with a 1500 ms pause after every chunk.
    ''' </summary>
    Private Const CLIENT_MSG_SEND_MAX_BYTE As Integer = 4000 'クライアントメッセージの1回の送信可能バイト数
    Private Const CLIENT_MSG_SEND_DIV_CNT As Integer = 128 'クライアントメッセージ送信回数最大
    Private Const CLIENT_MSG_SEND_DIV_SLEEP As Integer = 1500 'クライアントメッセージ送信待機


    ''' <summary>
    ''' 遠隔操作
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Public Sub remoteControlProcess(ByVal frm As frmMainteApp)

        '遠隔操作中はプレビューをOFFする
        If (getAeroPreviewStatus()) Then
            ' Preview is switched off only if it was on, and isChangedAeroPreview records that;
            ' finalizeProcess or remoteControlEnd, whichever runs first, switches it back on and
            ' clears the flag.
            changeAeroPreviewOnOff(False)
            isChangedAeroPreview = True
        End If
        ' 遠隔操作スレッド起動
        If (remoteControlThread Is Nothing OrElse remoteControlThread.ThreadState = Threading.ThreadState.Stopped) Then
            ' A new loop thread is created only when none exists or the previous one has stopped,
            ' so calling this again during a session does not start a second loop; as a background
            ' thread it does not keep the process alive.
            remoteControlThread = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf remoteControlMainLoop))
            remoteControlThread.IsBackground = True
            remoteControlThread.Start(frm)
        End If
    End Sub

    ''' <summary>
    ''' 後処理（遠隔操作スレッド停止など終了処理）
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Public Sub finalizeProcess(ByVal frm As frmMainteApp)

        'Aeroプレビュー ON
        If (isChangedAeroPreview) Then
            changeAeroPreviewOnOff(True)
            isChangedAeroPreview = False
        End If

        ' 遠隔操作スレッドが動いていれば終了するまで待機する
        If (Not remoteControlThread Is Nothing AndAlso remoteControlThread.ThreadState <> Threading.ThreadState.Stopped) Then
            ' The loop sees the flag on its next iteration, sends the reset notice and leaves. If
            ' that does not happen within 6000 ms, the thread is aborted and the reset notice is
            ' sent from here instead.
            flgResetRc = True
            If (Not remoteControlThread.Join(6000)) Then
                remoteControlThread.Abort()
                remoteControlReset(frm)
            End If

        End If

        ' Capture is stopped and the renderer owner removed here regardless of flgCameraCapture.
        dShowLibLogic.stopCapture(frm)
        'キャプチャープレビュー用ハンドル削除
        dShowLibLogic.removeVideoRendererOwner(frm.monitorRemoteControl.pnlSplicerCapture)

        ' クライアントキャプチャースレッドが動いていれば終了するまで待機する
        If (Not captureThread Is Nothing AndAlso captureThread.ThreadState <> Threading.ThreadState.Stopped) Then
            ' The capture thread gets the same 6000 ms limit before it is aborted.
            If (Not captureThread.Join(6000)) Then
                captureThread.Abort()
            End If
        End If
    End Sub


    ''' <summary>
    ''' 遠隔支援処理
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Private Sub remoteControlMainLoop(ByVal param As Object)

        ' param is the form passed to Thread.Start in remoteControlProcess.
        Dim frm As frmMainteApp = DirectCast(param, frmMainteApp)

        'スレッドの文字列が正しく表示されるためカレントカルチャーを切り替える
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        Try
            ' Both flags are cleared at the start of each session, so a reset request or capture
            ' state left from an earlier session does not carry over.
            flgResetRc = False
            flgCameraCapture = False

            ' 遠隔支援開始処理
            remoteControlStart(frm)

            While True
                ' The reset flag is checked before any other work, so a stop request takes effect
                ' once the current sleep, service calls and command have finished.
                If (flgResetRc) Then
                    ' 遠隔支援リセット
                    remoteControlReset(frm)
                    Exit While
                End If

                ' キャプチャ取得開始
                If (Not flgCameraCapture) Then
                    ' startCameraCapture swallows its own errors and leaves flgCameraCapture False
                    ' on failure, so the start is retried on the next pass; flgCaptureStop is
                    ' cleared after each attempt.
                    startCameraCapture(frm)
                    flgCaptureStop = False
                End If

                ' クライアントキャプチャ送信開始
                startClientCaptureInfo(frm)

                ' 遠隔支援中の処理
                If (Not remoteCotrolMain(frm)) Then
                    Exit While
                End If

                ' pollingInterval comes from the latest status poll, so the server sets the loop
                ' rate. startClientCaptureInfo above restarts the capture thread on each pass if
                ' it has ended.
                Threading.Thread.Sleep(pollingInterval)
            End While

            ' クライアントキャプチャ送信終了
            flgCaptureStop = True
            ' The capture thread may be in the middle of its sleep, so it gets one capture
            ' interval plus 1000 ms to notice flgCaptureStop before it is aborted.
            If (Not captureThread Is Nothing AndAlso captureThread.IsAlive AndAlso Not captureThread.Join(captureInterval + 1000)) Then
                captureThread.Abort()
            End If

            ' Shown only when the loop ends without an exception, that is after a reset request or
            ' a False return from remoteCotrolMain.
            showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_TERMINATED, My.Resources.COMMON_MSG_INFO_CAPTION)
        Catch ex As clsMainteAppException
            ' Errors raised as clsMainteAppException are shown to the user, while any other
            ' exception is only logged; in every case the Finally runs remoteControlEnd.
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            ' 遠隔支援終了処理
            remoteControlEnd(frm)
        End Try

    End Sub

    ''' <summary>
    ''' 遠隔支援開始処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub remoteControlStart(ByVal frm As frmMainteApp)

        frm.changeEnableSidemenu(False)

        ' Only the first five characters of the firmware version are parsed, using the invariant
        ' culture so that '.' is the decimal point. For example, "1.0412" becomes "1.041", which
        ' is below 1.05; a version shorter than five characters is parsed whole.
        Dim firmVersion = settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion
        If firmVersion.Length >= 5 Then
            firmVersion = firmVersion.Substring(0, 5)
        End If

        Dim logic As New clsFusionSplicerTypeLogic

        ' AndAlso stops at the first false operand, so the version is parsed only for splicers
        ' that are neither of the two checked types. Those with a version below 1.05 get an info
        ' message and skip the diagnosis-mode switch; every other splicer attempts the switch and
        ' only adds a monitor message if it fails.
        If Not logic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) _
        AndAlso Not logic.is71CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) _
        AndAlso Double.Parse(firmVersion, System.Globalization.CultureInfo.InvariantCulture) < 1.05 Then     '20141224 拡張:7.1Cplus追加

            showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CHANGE_RIM_PLUS, My.Resources.COMMON_MSG_INFO_CAPTION)

        Else
            ' 遠隔診断モードへ移行する
            If (Not commonLogic.changeRemoteDiagnosisMode()) Then
                frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR)
            End If
        End If

        ' Each splicer-facing step in this class (session start, camera start, single commands,
        ' luminance commands) calls sendDummyCommand first.
        commonLogic.sendDummyCommand()

        ' 遠隔支援通知を行う
        pbLogWriter.writeDebug("遠隔操作通知")
        ' Notice code "1" opens the session; the image quality in the response is stored at once,
        ' so the capture thread uses it from its first screenshot.
        Dim ret As remote_service.clsRemoteControlModel = remoteServiceHelper.remoteControl(frm, "1")
        imageQuality = ret.imageQuality

        ' Response "1" sets the maintenance status. "9" and any other value throw
        ' clsMainteAppException, which remoteControlMainLoop catches and shows before running
        ' remoteControlEnd.
        If (ret.remoteControlRes.Equals("1")) Then
            ' 操作可能応答なら「保守中」に変更する
            remoteServiceHelper.maintenanceStatus(frm, "1")
        Else
            If (ret.remoteControlRes.Equals("9")) Then
                pbLogWriter.writeWarning("遠隔操作通知応答：サーバ/クライアント間状態不整合")
                Throw New clsMainteAppException(My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH)
            Else
                pbLogWriter.writeWarning("遠隔操作通知応答：不正な応答")
                Throw New clsMainteAppException(My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_INVALID_RESPONSE)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 遠隔支援リセット処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub remoteControlReset(ByVal frm As frmMainteApp)
        ' Called from the loop when a reset is requested, and from finalizeProcess after it aborts
        ' the loop.
        pbLogWriter.writeDebug("遠隔操作リセット")
        ' 遠隔支援通知を行う
        Dim ret = remoteServiceHelper.remoteControl(frm, "R")
        'RC_RESET以外の戻り値が返却される場合もあるが、サーバ側のステータスの状態にかかわらず終了する
    End Sub


    ''' <summary>
    ''' 遠隔支援終了処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub remoteControlEnd(ByVal frm As frmMainteApp)

        ' Runs in the loop thread's Finally, so it executes after a normal end, a reset, or a
        ' caught exception.
        pbLogWriter.writeDebug("遠隔操作終了")

        Try
            frm.changeCursor(Cursors.WaitCursor)

            ''プレビューON
            If (isChangedAeroPreview) Then
                changeAeroPreviewOnOff(True)
                isChangedAeroPreview = False
            End If

            ' キャプチャー停止
            If (flgCameraCapture) Then
                ' Capture is stopped here only if startCameraCapture succeeded in this session.
                dShowLibLogic.stopCapture(frm)
                'キャプチャープレビュー用ハンドル削除
                dShowLibLogic.removeVideoRendererOwner(frm.monitorRemoteControl.pnlSplicerCapture)
            End If
            ' カメラキャプチャーフラグ初期化
            flgCaptureStop = True
            If (Not captureThread Is Nothing AndAlso captureThread.IsAlive AndAlso Not captureThread.Join(captureInterval + 1000)) Then
                captureThread.Abort()
            End If

            frm.monitorRemoteControl.dispRemoteControlStatus("9")

            ' 遺留フラグクリア
            flgResetRc = False
        Finally
            ' The cursor reset and the power-off command are in Finally, so they run even if
            ' stopping the capture or the threads throws.
            frm.changeCursor(Cursors.Default)
            commonLogic.sendPowerOffCommand()
        End Try
    End Sub

    ''' <summary>
    ''' 遠隔支援中の処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks>
    ''' </remarks>
    Private Function remoteCotrolMain(ByVal frm As frmMainteApp) As Boolean

        ' Each poll makes two service calls in a fixed order. The status call first updates
        ' pollingInterval and captureInterval; the "0" notice then returns the image quality, any
        ' command and any server message.
        Dim result As Boolean = False
        Dim ret As New remote_service.clsRemoteControlModel

        ' 遠隔支援状況を取得する
        getRemoteControlStatus(frm)

        ' 遠隔支援情報を取得する
        ret = remoteServiceHelper.remoteControl(frm, "0")

        ' The delivered command and server message are handled before the response code is
        ' checked, so they are processed even when that code ends the session.
        imageQuality = ret.imageQuality

        ' 受信コマンド処理を行う
        receiveCommandProc(frm, ret)

        ' サーバメッセージを受信する
        receiveServerMessage(frm, ret)

        ' 通知応答に応じた処理を行う
        If (ret.remoteControlRes.Equals("0")) Then
            ' 処理継続

        ElseIf (ret.remoteControlRes.Equals("2")) Then
            ' リセット処理
            Return False
        ElseIf (ret.remoteControlRes.Equals("9")) Then
            ' Code "9" and any unknown value stop the capture thread here, show an error box and
            ' return False. Code "2" returns False with no message and leaves cleanup to the main
            ' loop.
            pbLogWriter.writeWarning("遠隔操作通知応答：サーバ/クライアント間状態不整合")

            ' 遠隔支援停止
            flgCaptureStop = True
            If (Not captureThread Is Nothing AndAlso captureThread.IsAlive AndAlso Not captureThread.Join(captureInterval + 1000)) Then
                captureThread.Abort()
            End If
            Dim msg As String = My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH
            showErrMsgbox(frm, msg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(msg), "")
            Return False
        Else
            pbLogWriter.writeWarning("遠隔操作通知応答：不正な応答")

            ' 遠隔支援停止
            flgCaptureStop = True
            If (Not captureThread Is Nothing AndAlso captureThread.IsAlive AndAlso Not captureThread.Join(captureInterval + 1000)) Then
                captureThread.Abort()
            End If
            Dim msg As String = My.Resources.REMOTE_MSG_ERR_REMOTE_CONTROL_INVALID_RESPONSE
            showErrMsgbox(frm, msg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(msg), "")
            Return False
        End If

        ' Reached only for code "0", which keeps the loop running.
        Return True

    End Function

    ''' <summary>
    ''' 遠隔支援状況取得処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub getRemoteControlStatus(ByVal frm As frmMainteApp)

        ' 遠隔支援状況を取得する
        Dim ret As remote_service.clsGetRemoteControlStatusModel = remoteServiceHelper.remoteControlStatus(frm)

        ' ポーリング間隔更新
        pollingInterval = ret.pollingInterval

        ' Both intervals are taken as-is from the server response.
        captureInterval = ret.captureInterval

        ' 状況を表示する
        frm.monitorRemoteControl.dispRemoteControlStatus(ret.rcStatus)
    End Sub

    ''' <summary>
    ''' コマンド受信時の処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="model"></param>
    ''' <remarks></remarks>
    Private Sub receiveCommandProc(ByVal frm As frmMainteApp, ByRef model As remote_service.clsRemoteControlModel)
        ' Trim makes an all-blank command count as no command, so such a poll does nothing here.
        If (Trim(model.commandText) = "") Then
            'コマンドを受信していなければ終了
            Return
        End If

        ' コマンド情報を表示する
        pbLogWriter.writeDebug("Remote Control Received Command : [" + model.commandText + "]")
        frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_RECEIVING)

        ' コマンドファイルを作成する
        Dim tmpCmdPath As String = ""
        ' A file is written only when the response names one. Its path is then passed to a
        ' space-prefixed command as sendFilePath; otherwise an empty path is passed.
        If (Trim(model.commandFileName) <> "") Then
            Dim tempFolder As String = settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath
            tmpCmdPath = Path.Combine(tempFolder, model.commandFileName)
            ' The name is combined with the temp folder and rejected if the resolved path lies
            ' outside it, for example a name containing "..\". This return comes before the Try,
            ' so the accepting message is added here directly and the command is not run.
            If (Not isPathInFolder(tempFolder, tmpCmdPath)) Then
                pbLogWriter.writeWarning("コマンドファイル名エラー：[" + model.commandFileName + "]")
                frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_ACCEPTING)
                Return
            End If
            ' FileMode.Create replaces any existing file with the same name.
            Using fs As New FileStream(tmpCmdPath, FileMode.Create, FileAccess.Write)
                fs.Write(model.commandFileData, 0, model.commandFileData.Length)
            End Using
        End If

        ' コマンドを実行する
        frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_EXECUTING)
        Try

            'リモートコマンド中のプログレスバー
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_COMMAND)

            ' The first character picks the handler and is removed before passing on: a space for
            ' a single splicer command, '@' for a command set, 'L' for luminance or brightness
            ' data. Any other prefix is only logged.
            If (model.commandText.StartsWith(" ")) Then
                execRemoteControlCommand(frm, model.commandText.Substring(1), tmpCmdPath)
            ElseIf (model.commandText.StartsWith("@")) Then
                Try
                    ' The Finally clears commandExecutionFlg even when the codec check returns
                    ' early.
                    commandExecutionFlg = True
                    If (Not existVideoCodec(frm, model.commandText.Substring(1))) Then Return
                    '④コマンドセットファイルを読み込み、連結して実行
                    Dim commandSetLogic As New clsCommandSet
                    commandSetLogic.execCommandSet(frm, model.commandText.Substring(1), True)
                Finally
                    commandExecutionFlg = False
                End Try
            ElseIf model.commandText.StartsWith("L") Then
                processLuminanceData(frm, model.commandText.Substring(1))
            Else
                pbLogWriter.writeWarning("コマンド識別エラー：[" + model.commandText + "]")
            End If
        Catch ex As Exception
            ' Exceptions from any handler are logged and not rethrown, so the polling loop keeps
            ' running.
            pbLogWriter.writeError(ex)
        Finally
            'リモートコマンド中のプログレスバーを非表示に
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CLIENTINFO_MESSAGE)
            frm.stopProgressBar()
            ' 遠隔診断支援指示情報を表示する
            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_CURRENT_STATUS_ACCEPTING)
        End Try
    End Sub

    ''' <summary>
    ''' 指定パスが指定フォルダ配下かどうかを判定する
    ''' </summary>
    ''' <param name="baseFolder">基準フォルダ</param>
    ''' <param name="targetPath">判定対象パス</param>
    ''' <returns>配下の場合True</returns>
    ''' <remarks></remarks>
    Private Function isPathInFolder(ByVal baseFolder As String, ByVal targetPath As String) As Boolean
        ' An empty base folder is treated as the current directory. Both paths are made absolute,
        ' so ".." parts are resolved before the comparison.
        Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
        If (Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString())) Then
            ' The trailing separator stops a sibling folder with the same prefix from passing:
            ' with base C:\tmp, the path C:\tmpx\a.txt does not start with C:\tmp\ and is
            ' rejected.
            baseFull += Path.DirectorySeparatorChar
        End If
        Dim targetFull As String = Path.GetFullPath(targetPath)
        ' The comparison ignores case, as Windows paths do.
        Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' コマンドセット実行前のビデオコーデック選択チェック
    ''' </summary>
    ''' <param name="frm">当フォーム</param>
    ''' <param name="command">実行したいコマンド</param>
    ''' <returns>コマンドを実行する場合True</returns>
    ''' <remarks></remarks>
    Protected Function existVideoCodec(ByVal frm As frmMainteApp, ByVal command As String) As Boolean

        ' Returns True unless the command asks for "/R" and the configured codec is not installed,
        ' so command sets without "/R" are never blocked here.
        Dim ret As Boolean = True

        'コマンドセットの場合(0:コマンドセット名 1:"/R")
        Dim cmds() As String = command.Split(" "c)

        ' cmds(0) is the command-set name; only an exact second token "/R" triggers the check, so
        ' "SET1 /R" is checked but "SET1 /r" is not.
        If cmds.Count > 1 AndAlso cmds(1) = "/R" Then
            'ビデオコーデック一覧取得
            Dim index As Integer = 0
            Dim selectIndex As Integer = -1
            ' Lists the video compressor filters installed on the machine through DirectShow. Each
            ' name is logged and compared with the configured codec, and selectIndex keeps the
            ' position of the last match.
            Dim filterInfo = DSUtility.EnumFilters(DSConst.FilterCategoryGUID.CLSID_VideoCompressorCategory)
            pbLogWriter.writeDebug("== インストールされているコーデック start =======")
            For Each info In filterInfo

                'ビデオコーデック選択情報取得
                If info.Name = settingInfoAccessHelper.getFixedMainteAppInfo().videoCodec Then
                    selectIndex = index
                End If

                pbLogWriter.writeDebug(info.Name)
                index += 1
            Next info
            pbLogWriter.writeDebug("== インストールされているコーデック end   =======")

            ' If nothing matches, the monitor shows the error text with the configured codec name
            ' in brackets, and the command set is skipped.
            If (selectIndex = -1) Then
                Dim msg As String = My.Resources.REMOTE_MSG_ERR_VIDEOCODEC + "[" _
                        + settingInfoAccessHelper.getFixedMainteAppInfo().videoCodec + "]"

                frm.monitorRemoteControl.addMessage(msg)
                ret = False
            End If

        End If

        Return ret
    End Function

    ''' <summary>
    ''' サーバメッセージ受信処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="model"></param>
    ''' <remarks></remarks>
    Private Sub receiveServerMessage(ByVal frm As frmMainteApp, ByRef model As remote_service.clsRemoteControlModel)
        ' ローカルメッセージがある場合は表示する
        If (model.serverMessage <> "") Then
            ' Empty server messages are skipped; all others are shown with a "> " prefix.
            frm.monitorRemoteControl.addMessage("> " + model.serverMessage)
        End If
    End Sub

#Region "キャプチャ"
    Private Delegate Sub formCapture_Delegate(ByVal frm As frmMainteApp, ByVal bmp As Bitmap)

    Private Sub formCapture(ByVal frm As frmMainteApp, ByVal bmp As Bitmap)

        ' 呼出元スレッドは非UIスレッドの可能性があるため呼出し元を確認し、
        ' 必要であればInvoke経由でメインスレッド上で再実行する。
        If (frm.InvokeRequired) Then
            ' Invoke runs this same method synchronously on the UI thread, so the bitmap is filled
            ' before the call returns.
            Dim d As New formCapture_Delegate(AddressOf formCapture)
            frm.Invoke(d, frm, bmp)
        Else
            frm.DrawToBitmap(bmp, New Rectangle(0, 0, frm.Width, frm.Height))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' 遠隔操作コマンドの実行
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="command">
    ''' 遠隔操作コマンドの実行
    ''' </param>
    ''' <remarks></remarks>
    Protected Sub execRemoteControlCommand(ByVal frm As frmMainteApp, ByVal command As String, ByVal sendFilePath As String)

        Dim clientMessage As String = ""
        commonLogic.sendDummyCommand()

        Dim ret As com_service.clsCmdResInfo
        ' A command that starts with "FT10" and carries more text is split: the trimmed rest is
        ' passed as the file name and the command becomes plain "FT10". For example, "FT10 a.txt"
        ' is sent as "FT10" with the name "a.txt"; every other command passes "0" in that
        ' position. Because command is reassigned, the echoed client messages show only "FT10".
        If command.StartsWith("FT10") AndAlso command <> "FT10" Then
            '全角
            Dim filename As String
            filename = command.Substring(4).Trim()
            command = "FT10"
            ret = comServiceHelper.doCommand(command, sendFilePath, Nothing, Nothing, Nothing, filename)
        Else
            ret = comServiceHelper.doCommand(command, sendFilePath, Nothing, Nothing, Nothing, "0")
        End If

        ' コマンドの実行結果が正常でない場合は、ローカルメッセージを登録する
        If (ret.result <> com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
            ' On a failed result, the command, the result name and errMsg are sent as a single
            ' message without chunking, and the method ends.
            Dim localMessage As String = ""
            localMessage = localMessage + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_COMMAND_ERROR + ret.result.ToString + " " + ret.errMsg
            pbLogWriter.writeDebug(localMessage)

            clientMessage = "> " + command + vbCrLf + " " + localMessage + vbCrLf + vbCrLf
            clientMessage = clientMessage.Replace("\", "\\")    '\→\\に変換
            commonLogic.sendClientInfoMessage(frm, clientMessage)
            Exit Sub
        End If

        ' クライアントメッセージを組み立てる
        Dim resText As String = ""

        ' コマンド種別により処理を分岐する
        Select Case ret.cmdType
            '受信
            Case "r"
                ' For "r", the received file is uploaded to the service through clientInfo before
                ' the message naming it is built.
                Dim clientInfoStatusModel As remote_service.clsClientInfoModel
                clientInfoStatusModel = remoteServiceHelper.clientInfo(frm, ret.resFileName, ret.resData)
                clientMessage = "> " + command + vbCrLf + " " + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_FILE_RECEIVE + " " + Path.GetFileName(ret.resFileName) + vbCrLf + vbCrLf
            Case "s"
                '送信
                clientMessage = "> " + command + vbCrLf + " " + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_FILE_SEND + " " + Path.GetFileName(ret.resFileName) + vbCrLf + vbCrLf

            ' For the text types, the reply text follows the header line; "t" and "mt" indent it
            ' by one space and "mta" does not.
            Case "t"
                clientMessage = "> " + command + vbCrLf + " " + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_TEXT_RECEIVE + vbCrLf + " " + ret.resText + vbCrLf
            Case "mt"
                clientMessage = "> " + command + vbCrLf + " " + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_TEXT_RECEIVE + vbCrLf + " " + ret.resText + vbCrLf
            Case "mta"
                clientMessage = "> " + command + vbCrLf + " " + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_TEXT_RECEIVE + vbCrLf + ret.resText + vbCrLf
            Case Else
        End Select

        ' Any other command type leaves clientMessage empty, so the loop below exits before
        ' sending anything.
        clientMessage = clientMessage.Replace("\", "\\")    '\→\\に変換
        Dim divSnd As String = ""
        Dim cnt As Integer = 1

        ' Each pass cuts up to CLIENT_MSG_SEND_MAX_BYTE Shift_JIS bytes off the front of
        ' clientMessage, which GetStr_By_ByteCount shortens through ByRef, sends them and waits.
        ' The loop ends when nothing is left, after 128 chunks, or when cutting fails; a 9000-byte
        ' ASCII message goes out as 4000, 4000 and 1000 bytes.
        Do
            divSnd = Me.GetStr_By_ByteCount(clientMessage, CLIENT_MSG_SEND_MAX_BYTE)

            If divSnd <> "" Then
                commonLogic.sendClientInfoMessage(frm, divSnd)
                pbLogWriter.writeDebug("sendClientInfoMessage cnt=" & cnt)
            Else
                Exit Do
            End If
            Threading.Thread.Sleep(CLIENT_MSG_SEND_DIV_SLEEP)

            If (cnt >= CLIENT_MSG_SEND_DIV_CNT) Then
                Exit Do
            End If

            cnt += 1
        Loop
    End Sub

    ''' <summary>
    ''' 指定バイト数分の文字列を返す
    ''' </summary>
    ''' <param name="base_str">元文字列</param>
    ''' <param name="byteCount">バイト数</param>
    ''' <returns>指定バイト数分の文字数</returns>
    ''' <remarks></remarks>
    Private Function GetStr_By_ByteCount(ByRef base_str As String, ByVal byteCount As Integer) As String

        ' Scans one character at a time, adding each character's Shift_JIS byte count, and stops
        ' at the first character that would push the total past byteCount. For example, with
        ' byteCount 4 and three single-byte characters followed by a two-byte one, the sum runs 1,
        ' 2, 3, 5, so three characters are returned.
        Dim tmpStr As String = base_str
        Dim retStr As String = ""
        Try
            Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
            Dim idx As Integer = 0
            Dim cnt As Integer = 0
            While idx < tmpStr.Length
                cnt += sjis.GetByteCount(tmpStr.Substring(idx, 1))
                If byteCount < cnt Then
                    Exit While
                End If
                idx += 1
            End While
            ' base_str is overwritten with the part not returned, so repeated calls walk through
            ' the string; once it is empty, "" is returned.
            retStr = Left(tmpStr, idx)
            base_str = Right(tmpStr, tmpStr.Length - idx)
            Return retStr
        Catch ex As Exception
            ' An exception is logged and "" is returned, which ends the caller's send loop.
            pbLogWriter.writeError(ex)
        End Try
        Return ""
    End Function

#Region "カメラキャプチャー リモコンに送信する処理"
    ''' <summary>
    ''' カメラキャプチャー開始処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub startCameraCapture(ByVal frm As frmMainteApp)
        ' キャプチャー開始
        Try
            'キャプチャープレビュー用ハンドル登録
            dShowLibLogic.addVideoRendererOwner(frm.monitorRemoteControl.pnlSplicerCapture)

            ' flgCameraCapture becomes True only if startCapture returns normally; otherwise the
            ' error is swallowed below.
            dShowLibLogic.startCapture(frm)
            flgCameraCapture = True
            commonLogic.sendDummyCommand()
        Catch ex As Exception
            ' 例外は無視
        End Try

    End Sub

    ''' <summary>
    ''' クライアントキャプチャー情報送信処理開始
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub startClientCaptureInfo(ByVal frm As frmMainteApp)
        ' クライアントキャプチャー開始
        If (captureThread Is Nothing OrElse captureThread.ThreadState = Threading.ThreadState.Stopped) Then
            ' As with the loop thread, a new capture thread is created only when there is none or
            ' the last one has stopped, so calling this on every poll does nothing while capture
            ' runs.
            captureThread = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf clientCaptureInfoLoop))
            'アプリケーションダイレクトにより停止
            captureThread.IsBackground = True
            captureThread.Start(frm)
        End If
    End Sub

    ''' <summary>
    ''' クライアントキャプチャー送信処理ループ
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Private Sub clientCaptureInfoLoop(ByVal param As Object)
        Dim frm As frmMainteApp = DirectCast(param, frmMainteApp)

        'スレッドの文字列が正しく表示されるためカレントカルチャーを切り替える
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        Try
            ' flgCaptureStop is checked once per cycle, so stopping can take up to one
            ' captureInterval; the joins elsewhere allow that plus 1000 ms.
            While Not flgCaptureStop
                ' The form is restored and activated on every cycle, but a screenshot is sent only
                ' if the form is still the active form afterwards.
                activateMainForm(frm)
                ' メインフォームがアクティブならキャプチャーを送信する
                If (Form.ActiveForm Is frm) Then

                    ' リモコンに渡す画質（100%の場合は-1にする）
                    Dim rimJpgQulity As Integer = 30
                    ' Quality 100 is sent as -1 and any other value is passed unchanged, so the
                    ' initial 30 is always overwritten.
                    If (imageQuality = 100) Then rimJpgQulity = -1 Else rimJpgQulity = imageQuality

                    ' The same temp-folder path is passed on every cycle, and commandExecutionFlg
                    ' goes to the service with each screenshot.
                    Dim screen As Byte() = getFormScreen(frm, _
                                                         Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "mainteApp_screen"), _
                                                         rimJpgQulity)

                    Dim model As remote_service.clsClientCaptureModel = remoteServiceHelper.sendClientCaptureInfo(frm, screen, commandExecutionFlg)
                End If

                Threading.Thread.Sleep(captureInterval)
            End While
        Catch ex As Exception
            ' An exception ends the capture thread, and the next main-loop pass starts a new one;
            ' the Finally clears flgCaptureStop so that the new thread does not exit at once.
            pbLogWriter.writeError(ex)
        Finally
            ' キャプチャーフラグをリセットする。
            flgCaptureStop = False
        End Try
    End Sub

    Private Delegate Sub activateMainForm_Delegate(ByVal frm As frmMainteApp)

    Private Sub activateMainForm(ByVal frm As frmMainteApp)

        ' 呼出元スレッドは非UIスレッドの可能性があるため呼出し元を確認し、
        ' 必要であればInvoke経由でメインスレッド上で再実行する。
        If (frm.InvokeRequired) Then
            Dim d As New activateMainForm_Delegate(AddressOf activateMainForm)
            ' Invoke blocks the capture thread until the form has been restored and activated on
            ' the UI thread.
            frm.Invoke(d, frm)
        Else
            If (frm.WindowState = FormWindowState.Minimized) Then frm.WindowState = FormWindowState.Normal
            frm.Activate()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Handles 'L' commands by running an IP00 brightness check or an MM18/MM09 luminance pair on
    ''' the splicer, then registering one LF-separated result string with the service. The first
    ''' line names the kind of result and the second is 0 for success or 1 for failure; a command
    ''' with neither prefix registers an empty string.
    ''' </summary>
    Private Sub processLuminanceData(ByVal frm As frmMainteApp, ByVal commandString As String)

        Dim regString As String = ""
        commonLogic.sendDummyCommand()

        If (commandString.StartsWith("IP00")) Then
            '輝度ブライトネスチェック
            Dim ret As com_service.clsCmdResInfo = _
                            comServiceHelper.doCommand(commandString, Nothing, Nothing, Nothing, Nothing, "0")
            ' CR and LF are stripped before the prefix checks, so a trailing line break does not
            ' affect them.
            Dim responseValue As String = ret.resText.Replace(vbCr, "").Replace(vbLf, "")
            ' A failed command reports the result name and errMsg. An OK command whose reply
            ' starts with "IP00E00" reports the rest of the reply; any other reply has "IP00E01"
            ' removed and is turned into two message parts by getCommandErrorMessage.
            If ret.result <> com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                '輝度ブライトネスチェックコマンド異常

                Dim localMessage As String = ""
                localMessage = localMessage + My.Resources.REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_COMMAND_ERROR + ret.result.ToString + " " + ret.errMsg

                regString = "BRIGHTNESS_CHECK" & vbLf & "1" & vbLf & localMessage

            Else
                If responseValue.StartsWith("IP00E00") Then
                    '輝度ブライトネスチェックコマンド正常
                    Dim resultString As String = responseValue.Replace("IP00E00", "")
                    regString = "BRIGHTNESS_CHECK" & vbLf & "0" & vbLf & resultString
                Else
                    '輝度ブライトネスチェックコマンド異常

                    Dim tmpLocalMessage As String = responseValue.Replace("IP00E01", "")

                    Dim errorValue() As String = commonLogic.getCommandErrorMessage(tmpLocalMessage)
                    Dim localMessage = errorValue(0) + " " + errorValue(1)

                    regString = "BRIGHTNESS_CHECK" & vbLf & "1" & vbLf & localMessage
                End If
            End If

        ElseIf commandString.StartsWith("MM18") Then
            'MM18,OKMM09

            Dim cmds As String() = commandString.Split(","c)
            ' The command holds two comma-separated parts; a string without a comma makes cmds(1)
            ' throw, which receiveCommandProc logs, and nothing is registered.
            Dim cmd1 As String = cmds(0)
            Dim cmd2 As String = cmds(1)

            ' cmd1 is MM18 followed by the camera number, so "MM182" gives camera 2.
            Dim camera As Integer = Convert.ToInt32(cmd1.Replace("MM18", ""))

            Dim SamplingDirection = Convert.ToInt32(cmd2.Substring(4, 1))
            Dim SamplingLine = Convert.ToInt32(cmd2.Substring(7))
            Dim ImageCount As Integer = Convert.ToInt32(cmd2.Substring(5, 2))

            ' For multi-core splicers, cmd2 is rebuilt with direction 1 sent as 0 and any other
            ' direction sent as 1, the count padded to two digits and the line to three. The
            ' example above becomes "MM09005123".
            If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) Then
                '92FSの場合、もとのコマンドの面が「X,V」(MM18V00xxxまたはMM18X00xxx)なら「MM09」+0+直線+撮像位置

                If SamplingDirection = 1 Then
                    cmd2 = "MM09" + 0.ToString + ImageCount.ToString.PadLeft(2, "0"c) + SamplingLine.ToString.PadLeft(3, "0"c)
                Else
                    cmd2 = "MM09" + 1.ToString + ImageCount.ToString.PadLeft(2, "0"c) + SamplingLine.ToString.PadLeft(3, "0"c)
                End If
            End If

            ' cmd2 is sent only if cmd1's reply starts with "MM18E00"; otherwise a failure is
            ' registered.
            Dim ret As com_service.clsCmdResInfo = _
                         comServiceHelper.doCommand(cmd1, Nothing, Nothing, Nothing, Nothing, "0")

            If Not ret.resText.StartsWith("MM18E00") Then

                'MM18コマンド実行結果NG
                regString = "LUMINANCE_DATA" & vbLf & "1"

            Else
                Dim ret2 As com_service.clsCmdResInfo = _
                            comServiceHelper.doCommand(cmd2, Nothing, Nothing, Nothing, Nothing, "0")
                If ret2.resText.Contains("MM09E00") Then
                    ' The reply must hold at least 752 comma-separated name=value items, and the
                    ' value after each '=' becomes one sample. Too few items or a non-numeric
                    ' value throws outside the inner Try and reaches receiveCommandProc's handler.
                    Dim num = ret2.resText.Replace("MM09E00", "").Replace(vbCr, "").Replace(vbLf, "")

                    Dim tmp As String() = num.Split(","c)
                    Dim nums As Integer() = New Integer(751) {}
                    For i As Integer = 0 To 751
                        Dim tmpStr As String() = tmp(i).Split("="c)
                        nums(i) = Convert.ToInt32(tmpStr(1))
                    Next

                    Dim logic As New clsLuminanceDataLogic
                    Dim LdInfo As New clsLuminanceDataLogic.luminanceDataInfo
                    ' A calculation failure is logged and registered as a plain failure. On
                    ' success, the sampling parameters are copied into the result before
                    ' formatting.
                    Try
                        LdInfo = logic.calculate(nums)
                        LdInfo.camera = camera
                        LdInfo.samplingDirection = SamplingDirection
                        LdInfo.samplingLine = SamplingLine
                        LdInfo.imageCount = ImageCount
                        regString = getLuminanceDataRegistString(LdInfo)
                    Catch ex As Exception
                        pbLogWriter.writeDebug(ex.ToString)
                        regString = "LUMINANCE_DATA" & vbLf & "1"
                    End Try

                Else
                    regString = "LUMINANCE_DATA" & vbLf & "1"
                End If
            End If
        End If

        remoteServiceHelper.luminanceDataRegist(frm, regString)

    End Sub

    ''' <summary>
    ''' Builds the success string: the header, "0" or "1" from resultDifferential, the four sampling
    ''' parameters, nine arrays each joined with commas on its own line, then the scalar values one
    ''' per line, with no LF after the last.
    ''' </summary>
    Private Function getLuminanceDataRegistString(ByVal model As clsLuminanceDataLogic.luminanceDataInfo) As String
        Dim ret As String = ""
        ret += "LUMINANCE_DATA" & vbLf
        If model.resultDifferential Then
            ret += "0" & vbLf
        Else
            ret += "1" & vbLf
        End If
        ret += model.camera & vbLf
        ret += model.samplingLine & vbLf
        ret += model.samplingDirection & vbLf
        ret += model.imageCount & vbLf

        ret += String.Join(",", model.sourceData) & vbLf
        ret += String.Join(",", model.difference) & vbLf
        ret += String.Join(",", model.bd_dat) & vbLf
        ret += String.Join(",", model.ld_dat) & vbLf
        ret += String.Join(",", model.ed_dat) & vbLf
        ret += String.Join(",", model.pc_pos) & vbLf
        ret += String.Join(",", model.pc_dat) & vbLf
        ret += String.Join(",", model.bp_mxn) & vbLf
        ret += String.Join(",", model.msngK) & vbLf
        ret += model.akkdx & vbLf
        ret += model.shl & vbLf
        ' pcct is halved and rounded up for non-negative values: Int((5 + 1) / 2) is 3, and Int((4
        ' + 1) / 2) is Int(2.5), which is 2.
        ret += Int((model.pcct + 1) / 2).ToString & vbLf
        ret += model.ctrst & vbLf
        ret += model.bb_asp & vbLf
        ret += model.io_asp & vbLf
        ret += model.kd_mxd & vbLf
        ret += model.hosei & vbLf
        ret += model.cpeek & vbLf
        ret += model.cppos & vbLf
        ret += model.lpeek & vbLf
        ret += model.lppos & vbLf
        ret += model.lcave & vbLf
        ret += model.lcpos & vbLf
        ret += model.rpeek & vbLf
        ret += model.rppos & vbLf
        ret += model.rcave & vbLf
        ret += model.rcpos & vbLf
        ret += model.highpeek & vbLf
        ret += model.lowpeek & vbLf
        ret += model.highcave & vbLf
        ret &= model.lowcave

        Return ret
    End Function

End Class
