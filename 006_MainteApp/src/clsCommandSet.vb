' Runs named maintenance command sets against a connected device and reports their progress to the
' form passed in as frmMainteApp. There are three entry points, one per device family. Each splits
' the command string on spaces, sends a dummy command, waits one second, and uses the first token
' to pick a routine. Only the base entry point reads an optional "/R" token that turns recording
' on. Each routine sends command strings through comServiceHelper, strips line breaks from the
' reply, and checks both the status and the reply text, stopping at the first failure after
' reporting it and ending any recording. After the routine returns, the entry point sends a
' trailing line feed, then either closes the form (when a security or unlock routine returned
' True) or clears frm.processingFlg.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports com_service
Imports remote_service

Imports common.modUtil

Partial Public Class clsCommandSet
    '■コマンドセット定義
    Const COMMAND_SET_BRIGHTNESS_CHECK As String = "BRIGHTNESS_CHECK"
    ''' <summary>
    ''' Each of these names is compared with the first space-separated token of the command string
    ''' in the execCommandSet variants. A token that matches none of the cases in the variant being
    ''' run only produces a logged warning, and no device routine runs.
    ''' </summary>
    Const COMMAND_SET_9POINT_BRIGHTNESS_CHECK As String = "9POINT_BRIGHTNESS_CHECK"
    Const COMMAND_SET_7POINT_BRIGHTNESS_CHECK As String = "7POINT_BRIGHTNESS_CHECK"
    Const COMMAND_SET_MDT As String = "MDT"
    Const COMMAND_SET_FUSION_SPLICE As String = "FUSION_SPLICE"
    Const COMMAND_SET_FUSION_SPLICE_SM As String = "FUSION_SPLICE_SM"
    Const COMMAND_SET_FUSION_SPLICE_MM As String = "FUSION_SPLICE_MM"
    Const COMMAND_SET_FUSION_SPLICE_DS_NZ As String = "FUSION_SPLICE_DS_NZ"
    Const COMMAND_SET_SPUTTERING As String = "SPUTTERING"
    Const COMMAND_SET_GETTING_SPLICE_SETTINGS As String = "GETTING_SPLICE_SETTINGS"
    Const COMMAND_SET_DUST_CHECK As String = "DUST_CHECK"
    Const COMMAND_SET_FIBER_INSERT As String = "FIBER_INSERT"
    Const COMMAND_SET_INITIALIZING_FIBER_POSITION As String = "INITIALIZING_FIBER_POSITION"
    Const COMMAND_SET_TRIAL_OPERATION As String = "TRIAL_OPERATION"
    Const COMMAND_SET_PIXEL_DEFECT As String = "PIXEL_DEFECT"
    Const COMMAND_SET_IMAGE_PROCESSING As String = "IMAGE_PROCESSING"
    Const COMMAND_SET_SELF_INSPECTION As String = "SELF_INSPECTION"
    Const COMMAND_SET_ARC_TEST As String = "ARC_TEST"
    Const COMMAND_SET_ARC_TEST_SM As String = "ARC_TEST_SM"
    Const COMMAND_SET_ARC_TEST_MM As String = "ARC_TEST_MM"
    Const COMMAND_SET_ARC_TEST_DS_NZ As String = "ARC_TEST_DS_NZ"
    Const COMMAND_SET_INITIALIZING_SECURITY As String = "INITIALIZING_SECURITY"
    Const COMMAND_UNLOCK_PAIRING_SECURITY As String = "UNLOCK_PAIRING_SECURITY"
    Const COMMAND_UNLOCK_PASSWORD As String = "UNLOCK_PASSWORD"
    Const COMMAND_UNLOCK_LORDENO As String = "UNLOCK_LORDENO"

    ''' <summary>
    ''' MESSAGE_EXCEPTION, followed by a new line, is the text sent to the client when a routine's
    ''' Try block catches an exception.
    ''' </summary>
    Const MESSAGE_OK As String = "OK."
    Const MESSAGE_ERROR As String = "ERROR."
    Const MESSAGE_EXCEPTION As String = "EXCEPTION."

    Const WAITING_FILE_CHECK_MAX As Integer = 5000

    '■アークテストを非表示にする最低バージョン
    Private Const ARCTEST_DISNABLE_VERSION_SINGLE_CORE As Double = 1.08
    Private Const ARCTEST_DISNABLE_VERSION_MULTI_CORE As Double = 1.03
    Private Const SELFINSPECTION_DISNABLE_VERSION_SINGLE_CORE As Double = 1.18
    Private Const SELFINSPECTION_DISNABLE_VERSION_MULTI_CORE As Double = 1.05

    '■private変数定義
    Private settingInfoAccessHelper As clsSettingInfoAccessHelper
    ''' <summary>
    ''' Each instance builds these helpers once, in the constructor. comServiceHelper carries every
    ''' device command the routines send and hands back a result object holding a status and the
    ''' reply text.
    ''' </summary>
    Private remoteServiceHelper As clsRemoteServiceHelper
    Private comServiceHelper As clsComServiceHelper
    Private commonLogic As clsCommonLogic
    Private dShowLibLogic As clsDShowLibLogic
    Private fusionSplicerTypeLogic As clsFusionSplicerTypeLogic

    Private trd As Thread = Nothing '録画用
    Private recFilePath As String = ""

    '録画停止フラグ
    Private _recStop As Boolean = False
    ''' <summary>
    ''' Both the getter and the setter lock on syncObject, so a value written by one thread is read
    ''' consistently by another. Because syncObject is Shared, every instance of the class contends
    ''' for the same lock.
    ''' </summary>
    Private Property recStop() As Boolean
        Get
            SyncLock (syncObject)
                Return _recStop
            End SyncLock
        End Get

        Set(ByVal value As Boolean)
            SyncLock (syncObject)
                _recStop = value
            End SyncLock
        End Set
    End Property

    '録画中断フラグ
    Private _recPause As Boolean = False
    Private Property recPause() As Boolean
        Get
            SyncLock (syncObject)
                Return _recPause
            End SyncLock
        End Get

        Set(ByVal value As Boolean)
            SyncLock (syncObject)
                _recPause = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' A Shared field initializer creates this lock object before any instance exists, so the
    ''' recStop and recPause properties always have an object to lock on.
    ''' </summary>
    Private Shared syncObject As Object = New Object

    Sub New()
        Me.settingInfoAccessHelper = New clsSettingInfoAccessHelper
        Me.remoteServiceHelper = New clsRemoteServiceHelper
        Me.comServiceHelper = New clsComServiceHelper
        Me.commonLogic = New clsCommonLogic
        ' Unlike the other helpers, which each instance creates fresh with New, this one is
        ' obtained from getInstance.
        Me.dShowLibLogic = clsDShowLibLogic.getInstance()
        Me.fusionSplicerTypeLogic = New clsFusionSplicerTypeLogic
    End Sub

    ''' <summary>
    ''' コマンドセットの実行
    ''' </summary>
    Sub execCommandSet(frm As frmMainteApp, command As String, Optional sendClientMessageFlag As Boolean = False)
        '■実行したコマンドから、録画をするか判定する

        Dim tmpCmds As String() = command.Split(" ")

        ' recFlg is passed unchanged to each routine that accepts it and decides whether that
        ' routine records.
        Dim recFlg As Boolean = False
        ' Only the INITIALIZING_SECURITY branch can set this flag. When it is True, the form is
        ' closed instead of processingFlg being cleared.
        Dim closeFormFlg As Boolean = False

        ' Only a second token exactly equal to "/R" turns recording on. For example, "MDT /R"
        ' splits into {"MDT", "/R"} and gives recFlg True. "MDT /r" leaves it False, and so does
        ' "MDT  /R" with two spaces, which splits into {"MDT", "", "/R"}, making the second token
        ' empty.
        If (tmpCmds.Count > 1) Then
            If (tmpCmds(1) = "/R") Then
                recFlg = True
            End If
        End If

        '■ダミーコマンド送信
        commonLogic.sendDummyCommand()
        ' Blocks the calling thread for one second between the dummy command and the first real
        ' command of the set.
        Thread.Sleep(1000)

        '■コマンドセットごとの対応処理
        Select Case (tmpCmds(0))
            ' Split always returns at least one element, so tmpCmds(0) exists even for an empty
            ' command string. That empty token lands in Case Else and only logs a warning.
            Case COMMAND_SET_BRIGHTNESS_CHECK
                brightnessCheck(frm, recFlg)
            Case COMMAND_SET_9POINT_BRIGHTNESS_CHECK
                ninePointsBrightness(frm, recFlg)
            Case COMMAND_SET_7POINT_BRIGHTNESS_CHECK
                sevenPointsBrightness(frm, recFlg)
            Case COMMAND_SET_MDT
                motorDrivingTest(frm, recFlg)
            Case COMMAND_SET_FUSION_SPLICE
                ' The four fusion-splice names share one routine and differ only in the
                ' splicingType value passed. The ARC_TEST names below follow the same pattern.
                fusionSplicing(frm, recFlg, splicingType.NORMAL)
            Case COMMAND_SET_FUSION_SPLICE_SM
                fusionSplicing(frm, recFlg, splicingType.SM)
            Case COMMAND_SET_FUSION_SPLICE_MM
                fusionSplicing(frm, recFlg, splicingType.MM)
            Case COMMAND_SET_FUSION_SPLICE_DS_NZ
                fusionSplicing(frm, recFlg, splicingType.DS_NZ)
            Case COMMAND_SET_SPUTTERING
                sputtering(frm, recFlg)
            Case COMMAND_SET_GETTING_SPLICE_SETTINGS
                gettingSpliceAndHeaterSettings(frm)
            Case COMMAND_SET_DUST_CHECK
                dustCheck(frm, recFlg)
            Case COMMAND_SET_FIBER_INSERT
                insertFiber(frm, recFlg)
            Case COMMAND_SET_INITIALIZING_FIBER_POSITION
                setInitializePosition(frm, recFlg)
            Case COMMAND_SET_TRIAL_OPERATION
                trialOperation(frm, recFlg)
            Case COMMAND_SET_PIXEL_DEFECT
                pixelDefect(frm, recFlg)
            Case COMMAND_SET_IMAGE_PROCESSING
                imageProcessing(frm, recFlg)
            Case COMMAND_SET_SELF_INSPECTION
                selfInspection(frm, recFlg)
            Case COMMAND_SET_ARC_TEST
                arcTest(frm, recFlg, splicingType.NORMAL)
            Case COMMAND_SET_ARC_TEST_SM
                arcTest(frm, recFlg, splicingType.SM)
            Case COMMAND_SET_ARC_TEST_MM
                arcTest(frm, recFlg, splicingType.MM)
            Case COMMAND_SET_ARC_TEST_DS_NZ
                arcTest(frm, recFlg, splicingType.DS_NZ)
            Case COMMAND_UNLOCK_PAIRING_SECURITY
                unlockPairingSecurity(frm)
            Case COMMAND_SET_INITIALIZING_SECURITY
                ' This branch sets processingFlg before its call. Whatever branch runs, the code
                ' after the Select either closes the form or sets the flag back to False.
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = initSecurity(frm)
            Case Else
                ' The warning logs the whole command text, including any "/R" token, not just the
                ' token that failed to match.
                pbLogWriter.writeWarning("未定義のコマンドセットです。[" & command & "]")
        End Select

        '■基本的にメッセージ内に改行はない前提のため、最終行が改行されず小型アプリのログ表示に表示されない
        '事象の解消のため最終行に改行を追加する
        sendLineFeedMessage(frm)

        '処理終了
        If closeFormFlg = True Then
            'メンテアプリを終了する
            Call frm.closeForm()
        Else
            '処理中フラグをOFF
            frm.processingFlg = False
        End If

    End Sub

    ''' <summary>
    ''' コマンドセットの実行（T72C用）
    ''' </summary>
    Sub execCommandSet_t72c(frm As frmMainteApp, command As String, Optional sendClientMessageFlag As Boolean = False)
        '■実行したコマンドから、録画をするか判定する

        Dim tmpCmds As String() = command.Split(" ")

        ' This variant does no "/R" parsing, so recFlg stays False and every routine below runs
        ' without recording.
        Dim recFlg As Boolean = False
        Dim closeFormFlg As Boolean = False


        '■ダミーコマンド送信
        commonLogic.sendDummyCommand()
        Thread.Sleep(1000)

        '■コマンドセットごとの対応処理
        Select Case (tmpCmds(0))
            Case COMMAND_SET_BRIGHTNESS_CHECK
                brightnessCheck(frm, recFlg)
            Case COMMAND_SET_9POINT_BRIGHTNESS_CHECK
                ninePointsBrightness_t72c(frm, recFlg)
            Case COMMAND_SET_MDT
                ' On a Z2C device, frm.isZ2C selects a separate motor driving test routine. Any
                ' other device under this entry point uses the base routine.
                If frm.isZ2C = True Then
                    motorDrivingTest_z2c(frm, recFlg)
                Else
                    motorDrivingTest(frm, recFlg)
                End If
            Case COMMAND_SET_FUSION_SPLICE
                fusionSplicing_t72c(frm, recFlg, splicingType.NORMAL)
            Case COMMAND_SET_SPUTTERING
                sputtering(frm, recFlg)
            Case COMMAND_SET_GETTING_SPLICE_SETTINGS
                gettingSpliceAndHeaterSettings_t72c(frm)
            Case COMMAND_SET_DUST_CHECK
                dustCheck_t72c(frm, recFlg)
            Case COMMAND_SET_FIBER_INSERT
                insertFiber(frm, recFlg)
            Case COMMAND_SET_INITIALIZING_FIBER_POSITION
                setInitializePosition(frm, recFlg)
            Case COMMAND_SET_TRIAL_OPERATION
                trialOperation_t72c(frm, recFlg)
            Case COMMAND_SET_PIXEL_DEFECT
                pixelDefect(frm, recFlg)
            Case COMMAND_SET_SELF_INSPECTION
                selfInspection_t72c(frm, recFlg)
            Case COMMAND_SET_ARC_TEST
                arcTest_t72c(frm, recFlg, splicingType.NORMAL)
            Case COMMAND_UNLOCK_PAIRING_SECURITY
                unlockPairingSecurity_t72c(frm)
            Case COMMAND_UNLOCK_PASSWORD
                ' unlockPassword and unlockLordeNo return the close-form flag in the same way
                ' initSecurity does, so a True result from either one ends the application after
                ' the line feed is sent.
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = unlockPassword(frm)
            Case COMMAND_UNLOCK_LORDENO
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = unlockLordeNo(frm)
            Case COMMAND_SET_INITIALIZING_SECURITY
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = initSecurity(frm)
            Case Else
                ' The "(T72C)" suffix tells the three entry points' warnings apart in the log.
                pbLogWriter.writeWarning("未定義のコマンドセットです。[" & command & "](T72C)")
        End Select

        '■基本的にメッセージ内に改行はない前提のため、最終行が改行されず小型アプリのログ表示に表示されない
        '事象の解消のため最終行に改行を追加する
        sendLineFeedMessage(frm)

        '処理終了
        If closeFormFlg = True Then
            'メンテアプリを終了する
            Call frm.closeForm()
        Else
            '処理中フラグをOFF
            frm.processingFlg = False
        End If
    End Sub
    ''' <summary>
    ''' コマンドセットの実行（T72M用）
    ''' </summary>
    Sub execCommandSet_t72m(frm As frmMainteApp, command As String, Optional sendClientMessageFlag As Boolean = False)
        '■実行したコマンドから、録画をするか判定する

        Dim tmpCmds As String() = command.Split(" ")

        Dim recFlg As Boolean = False
        Dim closeFormFlg As Boolean = False


        '■ダミーコマンド送信
        commonLogic.sendDummyCommand()
        Thread.Sleep(1000)

        '■コマンドセットごとの対応処理
        Select Case (tmpCmds(0))
            Case COMMAND_SET_BRIGHTNESS_CHECK
                brightnessCheck(frm, recFlg)
            Case COMMAND_SET_7POINT_BRIGHTNESS_CHECK
                sevenPointsBrightness_72m(frm, recFlg)
            Case COMMAND_SET_MDT
                motorDrivingTest(frm, recFlg)
            ' T72M accepts only the SM, MM and DS_NZ splice names. A plain FUSION_SPLICE or
            ' ARC_TEST token has no case here and falls to the warning.
            Case COMMAND_SET_FUSION_SPLICE_SM
                fusionSplicing_t72m(frm, recFlg, splicingType.SM)
            Case COMMAND_SET_FUSION_SPLICE_MM
                fusionSplicing_t72m(frm, recFlg, splicingType.MM)
            Case COMMAND_SET_FUSION_SPLICE_DS_NZ
                fusionSplicing_t72m(frm, recFlg, splicingType.DS_NZ)
            Case COMMAND_SET_SPUTTERING
                sputtering(frm, recFlg)
            Case COMMAND_SET_GETTING_SPLICE_SETTINGS
                ' T72M reuses the T72C routines for splice settings, self-inspection and pairing
                ' unlock. Fiber insert, image processing, arc test, trial operation and
                ' seven-point brightness use T72M routines instead.
                gettingSpliceAndHeaterSettings_t72c(frm)
            Case COMMAND_SET_FIBER_INSERT
                insertFiber_t72m(frm, recFlg)
            Case COMMAND_SET_INITIALIZING_FIBER_POSITION
                setInitializePosition(frm, recFlg)
            Case COMMAND_SET_PIXEL_DEFECT
                pixelDefect(frm, recFlg)
            Case COMMAND_SET_IMAGE_PROCESSING
                imageProcessing_t72m(frm, recFlg)
            Case COMMAND_SET_SELF_INSPECTION
                selfInspection_t72c(frm, recFlg)

            Case COMMAND_SET_ARC_TEST_SM
                arcTest_t72m(frm, recFlg, splicingType.SM)
            Case COMMAND_SET_ARC_TEST_MM
                arcTest_t72m(frm, recFlg, splicingType.MM)
            Case COMMAND_SET_ARC_TEST_DS_NZ
                arcTest_t72m(frm, recFlg, splicingType.DS_NZ)
            Case COMMAND_UNLOCK_PAIRING_SECURITY
                unlockPairingSecurity_t72c(frm)
            Case COMMAND_UNLOCK_PASSWORD
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = unlockPassword(frm)
            Case COMMAND_UNLOCK_LORDENO
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = unlockLordeNo(frm)
            Case COMMAND_SET_INITIALIZING_SECURITY
                frm.processingFlg = True     '処理中フラグをON
                closeFormFlg = initSecurity(frm)
            Case COMMAND_SET_TRIAL_OPERATION
                trialOperation_t72m(frm, recFlg)
            Case Else
                pbLogWriter.writeWarning("未定義のコマンドセットです。[" & command & "](T72M)")
        End Select

        '■基本的にメッセージ内に改行はない前提のため、最終行が改行されず小型アプリのログ表示に表示されない
        '事象の解消のため最終行に改行を追加する
        sendLineFeedMessage(frm)

        '処理終了
        If closeFormFlg = True Then
            'メンテアプリを終了する
            Call frm.closeForm()
        Else
            '処理中フラグをOFF
            frm.processingFlg = False
        End If
    End Sub
    ''' <summary>
    ''' ９点輝度チェック処理
    ''' </summary>
    Private Sub ninePointsBrightness(frm As frmMainteApp, isRecording As Boolean)
        ' Runs four commands in order: MM181 then MM70 for X, and MM180 then MM70 for Y. Any
        ' failure reports itself, ends recording through stopRecProcess and returns at once. The
        ' later commands, the normal stopRec call and the complete message are then skipped.
        Dim result As String = ""
        Dim message As String = ""

        ' The Try covers the whole routine, including the progress bar and the message box, so an
        ' exception from any step ends in the Catch block below.
        Try
            'プログレスバー開始
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK)

            '■開始メッセージ
            If (isRecording) Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbNewLine
            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK & vbNewLine
            End If
            sendComandStartMessage(frm, message)

            '■事前処理
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER & ")" & vbNewLine
            ' The prompt line is sent to the client before showInfoMsgbox is called. The box comes
            ' before recording starts and before any device command.
            sendMessage(frm, message)
            '「ファイバー未セットの状態で行う」メッセージボックスを表示する
            common.modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            '■録画開始
            If (isRecording) Then
                ' Recording begins after the prompt and before the first device command, so every
                ' command of the set is sent while recording is active.
                beginRec(frm, 60000)
            End If

            '■処理実行
            Dim res As com_service.clsCmdResInfo

            'X軸
            ' X軸コマンドを実行する(MM18) 
            res = comServiceHelper.doCommand("MM181", Nothing, Nothing, Nothing, Nothing, "0")
            ' Replace removes every CR and LF anywhere in the text, not only at the ends. For
            ' example, "MM18E00" followed by CR LF becomes "MM18E00", which the exact comparison
            ' below depends on.
            result = res.resText.Replace(vbCr, "").Replace(vbLf, "") '前後の改行削除

            ' A status other than OK is reported through sendComErrorMessage with the whole result
            ' object. An OK status with unexpected text is reported through sendErrorMessage with
            ' the stripped text.
            If (res.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                ' The MM18 reply must match exactly. A reply such as "MM18E01" is treated as an
                ' error.
                If (result = "MM18E00") Then
                    'OK
                    sendOkMessage(frm)
                Else
                    'エラー
                    sendErrorMessage(frm, result)
                    '録画処理停止
                    stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                'エラー
                sendComErrorMessage(frm, res)
                '録画処理停止
                stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' X軸コマンドを実行する(MM70) 
            res = comServiceHelper.doCommand("MM70", Nothing, Nothing, Nothing, Nothing, "0")
            result = res.resText.Replace(vbCr, "").Replace(vbLf, "") '前後の改行削除

            If (res.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                ' Contains accepts any longer reply that includes MM70E00. The whole stripped
                ' reply is then passed to getBrightnessResultString to build the line sent for
                ' this axis.
                If (result.Contains("MM70E00")) Then
                    'OK
                    message = getBrightnessResultString(result, "(X)")
                    sendMessage(frm, message)
                Else
                    'エラー
                    sendErrorMessage(frm, result)
                    '録画処理停止
                    stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                'エラー
                sendComErrorMessage(frm, res)
                '録画処理停止
                stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            'Y軸
            ' Y軸コマンドを実行する(MM18) 
            res = comServiceHelper.doCommand("MM180", Nothing, Nothing, Nothing, Nothing, "0")
            result = res.resText.Replace(vbCr, "").Replace(vbLf, "") '前後の改行削除
            If (res.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                If (result = "MM18E00") Then
                    'OK
                    sendOkMessage(frm)
                Else
                    'エラー
                    sendErrorMessage(frm, result)
                    '録画処理停止
                    stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                'エラー
                sendComErrorMessage(frm, res)
                '録画処理停止
                stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' Y軸コマンドを実行する(MM70) 
            res = comServiceHelper.doCommand("MM70", Nothing, Nothing, Nothing, Nothing, "0")
            result = res.resText.Replace(vbCr, "").Replace(vbLf, "") '前後の改行削除

            If (res.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                If (result.Contains("MM70E00")) Then
                    'OK
                    message = getBrightnessResultString(result, "(Y)")
                    sendMessage(frm, message)
                Else
                    'エラー
                    sendErrorMessage(frm, result)
                    '録画処理停止
                    stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                'エラー
                sendComErrorMessage(frm, res)
                '録画処理停止
                stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            '■録画停止
            If (isRecording) Then
                ' The success path passes True here, while the exception path below passes False.
                stopRec(frm, True, "")
            End If

            '■完了メッセージ出力
            sendCompleteMessage(frm)

        Catch ex As Exception
            ' The exception is logged, and on this path the client sees EXCEPTION. as the
            ' routine's last line instead of the complete message.
            pbLogWriter.writeError(ex)
            If isRecording Then
                stopRec(frm, False, "")
            End If
            message = MESSAGE_EXCEPTION & vbNewLine
            sendMessage(frm, message)
        End Try
    End Sub

    ''' <summary>
    ''' ９点輝度チェック処理
    ''' </summary>
    Private Sub ninePointsBrightness_t72c(frm As frmMainteApp, isRecording As Boolean)
        ' The T72C version puts the axis into the measurement command itself: MM701 for X and
        ' MM700 for Y. Each axis is one round trip with no MM18 step, so a full run sends two
        ' commands instead of four.
        Dim result As String = ""
        Dim message As String = ""

        Try
            'プログレスバー開始
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK)

            '■開始メッセージ
            If (isRecording) Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbNewLine
            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK & vbNewLine
            End If
            sendComandStartMessage(frm, message)

            '■事前処理
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER & ")" & vbNewLine
            sendMessage(frm, message)
            '「ファイバー未セットの状態で行う」メッセージボックスを表示する
            common.modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            '■録画開始
            If (isRecording) Then
                beginRec(frm, 60000)
            End If

            '■処理実行
            Dim res As com_service.clsCmdResInfo

            'X軸
            ' X軸コマンドを実行する(MM70) 
            res = comServiceHelper.doCommand("MM701", Nothing, Nothing, Nothing, Nothing, "0")
            result = res.resText.Replace(vbCr, "").Replace(vbLf, "") '前後の改行削除

            If (res.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                ' The command carries the axis digit, but the marker checked is still MM70E00. The
                ' reply is handled exactly as in the four-command version.
                If (result.Contains("MM70E00")) Then
                    'OK
                    message = getBrightnessResultString(result, "(X)")
                    sendMessage(frm, message)
                Else
                    'エラー
                    sendErrorMessage(frm, result)
                    '録画処理停止
                    stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                'エラー
                sendComErrorMessage(frm, res)
                '録画処理停止
                stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            'Y軸
            ' Y軸コマンドを実行する(MM70) 
            res = comServiceHelper.doCommand("MM700", Nothing, Nothing, Nothing, Nothing, "0")
            result = res.resText.Replace(vbCr, "").Replace(vbLf, "") '前後の改行削除

            If (res.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
                If (result.Contains("MM70E00")) Then
                    'OK
                    message = getBrightnessResultString(result, "(Y)")
                    sendMessage(frm, message)
                Else
                    'エラー
                    sendErrorMessage(frm, result)
                    '録画処理停止
                    stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                'エラー
                sendComErrorMessage(frm, res)
                '録画処理停止
                stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            '■録画停止
            If (isRecording) Then
                stopRec(frm, True, "")
            End If

            '■完了メッセージ出力
            sendCompleteMessage(frm)

        Catch ex As Exception
            ' The Catch block matches the four-command version: log the exception, stop recording
            ' with False if it was requested, and send EXCEPTION. with a new line.
            pbLogWriter.writeError(ex)
            If isRecording Then
                stopRec(frm, False, "")
            End If
            message = MESSAGE_EXCEPTION & vbNewLine
            sendMessage(frm, message)
        End Try
    End Sub


End Class
