' Runs the remote maintenance command sets for seven-point brightness, sputtering, brightness
' check, splice and heater program retrieval, and fusion splicing against the connected splicer
' through comServiceHelper.doCommand. Each procedure announces itself on the form's progress bar
' and message log, may show an operator popup and start a 60-second recording, then sends its
' commands in a fixed order. Every reply has CR and LF stripped, the transport result is checked
' before the reply text, and the first failure reports an error, stops any recording and returns.
' sendCompleteMessage is reached only after every step succeeds; exceptions are logged, recording
' is stopped as failed and "EXCEPTION." is sent.
Imports System.IO
Imports common.modUtil

Partial Public Class clsCommandSet

    '・設定情報アクセスヘルパー
    '・remoteサービスヘルパー
    '・comserviceヘルパー
    '・各コマンドセットで共通の処理ロジッククラス
    '・ファイバタイプ依存ロジッククラス

    ''' <summary>7点輝度測定</summary>
    ''' <param name="frm">メイン処理画面</param>
    ''' <param name="isRecording">録画中かどうか</param>
    Private Sub sevenPointsBrightness(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '送信メッセージ
        Dim sendText As String = ""

        ' The outer Try turns any exception from the commands, the parsing or the UI calls into a
        ' log entry plus an "EXCEPTION." line, so nothing escapes to the caller.
        Try

            ' The progress bar label is the remote-control tag followed by the command set name,
            ' so the operator can see which set is running.
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK)

            '録画中の場合は録画中である旨を追記
            If isRecording Then
                ' When recording, the start line carries the recording marker after a space. Both
                ' branches end in CRLF, so each message is one complete line.
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK + vbCrLf
            End If

            sendComandStartMessage(frm, sendText)

            'ポップアップメッセージ
            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER + ")" + vbCrLf
            ' The popup text also goes to the remote log, so it records which instruction the
            ' operator was given. The brightness sets use NOT_SET_FIBER, while sputtering and
            ' fusion splicing use SET_FIBER.
            sendMessage(frm, sendText)
            showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            ' Recording starts only after the popup call has returned, with a 60000 ms limit
            ' passed to beginRec.
            If isRecording Then
                '60秒後に録画終了
                beginRec(frm, 60000)
            End If

            'MM181送信
            Dim cmdResInfo = comServiceHelper.doCommand("MM181", Nothing, Nothing, Nothing, Nothing, "0")
            ' resMes181 holds the MM181 reply and is reused below for the MM180 reply. Both
            ' replies are compared with the same "MM18E00" text.
            Dim resMes181 As String = ""
            ' CR and LF are removed so the exact test below does not fail on a line break. For
            ' example, "MM18E00" followed by vbCrLf becomes "MM18E00".
            resMes181 = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            ' The transport result is checked first, and only a reply that arrived is inspected
            ' for its code. Otherwise sendComErrorMessage reports the communication failure from
            ' cmdResInfo.
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' The MM181 reply must equal "MM18E00" exactly. Any extra text counts as an error
                ' reply and is forwarded unchanged through sendErrorMessage.
                If resMes181 = "MM18E00" Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes181)
                    ' stopRecProcess receives isRecording, so one call serves both recorded and
                    ' unrecorded runs. The Return skips every later command and
                    ' sendCompleteMessage.
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            'MM70送信
            cmdResInfo = comServiceHelper.doCommand("MM70", Nothing, Nothing, Nothing, Nothing, "0")
            Dim resMes70 As String = ""
            resMes70 = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' MM70 replies carry measurement data around the code, so success is tested with
                ' Contains rather than equality. The whole reply is then handed to
                ' getBrightnessResultString.
                If resMes70.Contains("MM70E00") Then
                    '正常応答の場合下記処理
                    sendText = getBrightnessResultString(resMes70, "(X)")
                    ' The formatted result of this first measurement, taken after MM181, is
                    ' labelled "(X)".
                    sendMessage(frm, sendText)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes70)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            'MM180送信
            cmdResInfo = comServiceHelper.doCommand("MM180", Nothing, Nothing, Nothing, Nothing, "0")
            ' The MM180 reply is stored in resMes181 and checked against the same "MM18E00" code
            ' as MM181.
            resMes181 = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resMes181 = "MM18E00" Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes181)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            'MM70送信
            cmdResInfo = comServiceHelper.doCommand("MM70", Nothing, Nothing, Nothing, Nothing, "0")
            ' This second MM70 measurement, taken after MM180, is formatted with the "(Y)" label.
            resMes70 = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resMes70.Contains("MM70E00") Then
                    '正常応答の場合下記処理
                    sendText = getBrightnessResultString(resMes70, "(Y)")
                    sendMessage(frm, sendText)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes70)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            ' Recording ends with success True only here, after both measurements have been
            ' reported.
            If isRecording Then
                '録画終了
                stopRec(frm, True, "")
            End If

            ' This line is reached only when all four commands succeeded, so the completion
            ' message marks a full run.
            sendCompleteMessage(frm)

        Catch ex As Exception
            ' The exception is logged before recording is stopped, so the log entry is written
            ' even if stopRec itself throws.
            pbLogWriter.writeError(ex)
            If isRecording Then
                ' On an exception, stopRec is called with False instead of the normal path's True,
                ' and with an empty message.
                stopRec(frm, False, "")
            End If
            ' A fixed "EXCEPTION." line is sent instead of the exception text; the details exist
            ' only in the pbLogWriter log.
            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

    ''' <summary>7点輝度測定</summary>
    ''' <param name="frm">メイン処理画面</param>
    ''' <param name="isRecording">録画中かどうか</param>
    Private Sub sevenPointsBrightness_72m(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '送信メッセージ
        Dim sendText As String = ""

        ' Same flow as sevenPointsBrightness but with two commands instead of four: MM701 yields
        ' the "(X)" result and MM700 the "(Y)" result, with no separate MM18x steps.
        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK)

            '録画中の場合は録画中である旨を追記
            If isRecording Then
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK + vbCrLf
            End If

            sendComandStartMessage(frm, sendText)

            'ポップアップメッセージ
            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER + ")" + vbCrLf
            sendMessage(frm, sendText)
            showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            If isRecording Then
                '60秒後に録画終了
                beginRec(frm, 60000)
            End If

            'MM701送信
            Dim cmdResInfo = comServiceHelper.doCommand("MM701", Nothing, Nothing, Nothing, Nothing, "0")
            ' Although the commands are MM701 and MM700, both replies are still tested for
            ' "MM70E00". This one variable holds each reply in turn.
            Dim resMes70 As String = ""
            resMes70 = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' Contains accepts measurement data around the code. A reply without "MM70E00" is
                ' reported, and the run ends with recording stopped.
                If resMes70.Contains("MM70E00") Then
                    '正常応答の場合下記処理
                    sendText = getBrightnessResultString(resMes70, "(X)")
                    sendMessage(frm, sendText)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes70)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            'MM700送信
            cmdResInfo = comServiceHelper.doCommand("MM700", Nothing, Nothing, Nothing, Nothing, "0")
            ' The MM700 reply overwrites the MM701 reply, which has already been sent as the "(X)"
            ' result.
            resMes70 = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resMes70.Contains("MM70E00") Then
                    '正常応答の場合下記処理
                    sendText = getBrightnessResultString(resMes70, "(Y)")
                    sendMessage(frm, sendText)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes70)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            ' Recording is closed as successful only after both results have been sent.
            If isRecording Then
                '録画終了
                stopRec(frm, True, "")
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception
            ' Same exception handling as the four-command variant: log, stop recording as failed,
            ' send "EXCEPTION.".
            pbLogWriter.writeError(ex)
            If isRecording Then
                stopRec(frm, False, "")
            End If
            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

    ''' <summary>スパッタリング</summary>
    ''' <param name="frm">メイン処理画面</param>
    ''' <param name="isRecording">録画中かどうか</param>
    Private Sub sputtering(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '送信メッセージ
        Dim sendText As String = ""

        Dim resMes = ""

        ' Sputtering sends a single AF3 command after the popup and the optional recording start.
        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SPUTTERING)

            '録画中の場合は録画中である旨を追記
            If isRecording Then
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SPUTTERING + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SPUTTERING + vbCrLf
            End If

            sendComandStartMessage(frm, sendText)

            'ポップアップメッセージ
            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER + ")" + vbCrLf
            ' The remote log line and the local box both use the SET_FIBER text, so they show the
            ' same instruction.
            sendMessage(frm, sendText)
            showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            If isRecording Then
                '60秒後に録画終了
                beginRec(frm, 60000)
            End If

            'AF3送信
            Dim cmdResInfo = comServiceHelper.doCommand("AF3", Nothing, Nothing, Nothing, Nothing, "0")
            ' Stripping CR and LF lets "AF3E00" be matched exactly below.
            resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' Only the exact reply "AF3E00" counts as success; any longer or different reply
                ' goes to sendErrorMessage.
                If resMes = "AF3E00" Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            If isRecording Then
                '録画終了
                stopRec(frm, True, "")
            End If

            ' Completion is sent only after AF3 succeeded and any recording has been stopped as
            ' successful.
            sendCompleteMessage(frm)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            If isRecording Then
                stopRec(frm, False, "")
            End If
            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

    ''' <summary>明るさチェック</summary>
    Private Sub brightnessCheck(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '送信メッセージ
        Dim sendText As String = ""

        Dim resMes = ""
        ' cmdResInfo is declared before the Try and reassigned for both IP00 commands.
        Dim cmdResInfo As com_service.clsCmdResInfo

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_BRIGHTNESS_CHECK)

            '録画中の場合は録画中である旨を追記
            If isRecording Then
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_BRIGHTNESS_CHECK + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_BRIGHTNESS_CHECK + vbCrLf
            End If

            sendComandStartMessage(frm, sendText)

            'ポップアップメッセージ
            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER + ")" + vbCrLf
            sendMessage(frm, sendText)
            showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            If isRecording Then
                '60秒後に録画終了
                beginRec(frm, 60000)
            End If

            'IP0010送信
            cmdResInfo = comServiceHelper.doCommand("IP0010", Nothing, Nothing, Nothing, Nothing, "0")
            ' Both IP00 replies are normalised the same way before their prefix is tested.
            resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' StartsWith accepts data after "IP00E00", so a reply with values following the
                ' code still counts as success.
                If resMes.StartsWith("IP00E00") Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            'IP0000送信
            cmdResInfo = comServiceHelper.doCommand("IP0000", Nothing, Nothing, Nothing, Nothing, "0")
            ' IP0000 is sent only after IP0010 succeeded, and its reply uses the same "IP00E00"
            ' prefix.
            resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resMes.StartsWith("IP00E00") Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                stopRecProcess(frm, isRecording)
                Return
            End If

            ' Recording is closed as successful only after both IP00 commands passed.
            If isRecording Then
                '録画終了
                stopRec(frm, True, "")
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            If isRecording Then
                stopRec(frm, False, "")
            End If
            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

    ''' <summary>融着・加熱設定取得</summary>
    ''' <param name="frm">メイン処理画面</param>
    Private Sub gettingSpliceAndHeaterSettings(ByVal frm As frmMainteApp)

        Dim resMes = ""

        '送信メッセージ
        Dim sendText As String = ""

        ' is71CPlus defaults to False, so FT01014 is used unless fusionSplicerTypeLogic recognises
        ' the connected splicer type.
        Dim is71CPlus As Boolean = False

        ' This set takes no isRecording argument, so it starts no recording and none of its exits
        ' call stopRecProcess or stopRec.
        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_GET_SPLICE_AND_HEATER_PROGRAMS)

            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_GET_SPLICE_AND_HEATER_PROGRAMS + vbCrLf
            sendComandStartMessage(frm, sendText)

            ' The splicer type is read from the stored connection info through
            ' settingInfoAccessHelper each time this set runs.
            is71CPlus = fusionSplicerTypeLogic.is71CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)

            'FT01014送信（71C+の場合はFT01015）
            Dim realCommandStr As String = "FT01014"
            ' Only the last digit of the command differs: FT01015 for 71C+ splicers, FT01014
            ' otherwise. Both replies are checked for the "FT01E00" prefix.
            If is71CPlus Then
                realCommandStr = "FT01015"
            End If

            Dim cmdResInfo = comServiceHelper.doCommand(realCommandStr, Nothing, Nothing, Nothing, Nothing, "0")
            resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' A successful reply also carries a file, which is uploaded through
                ' remoteServiceHelper.clientInfo using the name and data held in cmdResInfo.
                If resMes.StartsWith("FT01E00") Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)

                    'FTファイルをRC側へアップロード
                    remoteServiceHelper.clientInfo(frm, cmdResInfo.resFileName, cmdResInfo.resData)

                    ' Only the file-name part of resFileName is reported. For example, a path
                    ' ending in "\x.csv" is shown as "x.csv".
                    sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD + " : " + Path.GetFileName(cmdResInfo.resFileName) + vbCrLf
                    sendMessage(frm, sendText)

                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes)
                    ' Error exits return without sendCompleteMessage, so the remote side sees no
                    ' completion line for a failed retrieval.
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                Return
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

    ''' <summary>融着・加熱設定取得(T72C)</summary>
    ''' <param name="frm">メイン処理画面</param>
    Private Sub gettingSpliceAndHeaterSettings_t72c(ByVal frm As frmMainteApp)

        Dim resMes = ""

        '送信メッセージ
        Dim sendText As String = ""

        ' T72C variant: it sends one fixed command string, expects the reply prefix "FT11E00"
        ' instead of "FT01E00", and performs no splicer-type check.
        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_GET_SPLICE_AND_HEATER_PROGRAMS)

            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_GET_SPLICE_AND_HEATER_PROGRAMS + vbCrLf
            sendComandStartMessage(frm, sendText)

            'FT110送信
            Dim cmdResInfo = comServiceHelper.doCommand("FT110SpliceProgramPlus.csv", Nothing, Nothing, Nothing, Nothing, "0")
            resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' On success the returned file is uploaded and its name reported, exactly as in
                ' the FT01 variant.
                If resMes.StartsWith("FT11E00") Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)

                    'FTファイルをRC側へアップロード
                    remoteServiceHelper.clientInfo(frm, cmdResInfo.resFileName, cmdResInfo.resData)

                    sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD + " : " + Path.GetFileName(cmdResInfo.resFileName) + vbCrLf
                    sendMessage(frm, sendText)

                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                Return
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

    '***************************************************************************
    '機能        : 融着処理
    '引数        : frm         メイン処理画面
    '              isRecording 録画中かどうか
    '              splicingType(省略可能):融着タイプ
    '返り値      :
    '機能説明    : 融着処理処理を行う
    '***************************************************************************
    Private Sub fusionSplicing(ByVal frm As frmMainteApp, ByVal isRecording As Boolean, Optional ByVal splicingType As splicingType = splicingType.NORMAL)

        ' loss_sm collects the loss text shown in the final message. It stays empty if no loss
        ' value was read.
        Dim loss_sm As String = ""
        Dim resMes = ""

        ' realCommand holds the completion text built at the end; it is not a command sent to the
        ' splicer.
        Dim realCommand = ""

        '送信メッセージ
        Dim sendText As String = ""

        Dim cmdResInfo As com_service.clsCmdResInfo
        'AF1実行有無フラグ
        Dim isExexuteAF1 As Boolean = False

        'エラー有無フラグ
        Dim isCheckError As Boolean = False

        ' Fusion splicing runs SP00001, then AT1 with AT2 guaranteed afterwards, then a loss
        ' readout whose command depends on whether the splicer is multi-core.
        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE)

            '録画中の場合は録画中である旨を追記
            If isRecording Then
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + vbCrLf
            End If

            sendComandStartMessage(frm, sendText)

            'ポップアップメッセージ
            sendText = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER + ")" + vbCrLf
            sendMessage(frm, sendText)
            showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            'SP00001送信
            cmdResInfo = comServiceHelper.doCommand("SP00001", Nothing, Nothing, Nothing, Nothing, "0")
            ' The SP00001 reply value decides whether the AT3 step runs after AT1.
            resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' "SP0E0:0001=0001" sets isExexuteAF1 to True and "SP0E0:0001=0000" sets it to
                ' False. Any other reply ends the run before recording has started, so these exits
                ' do not call stopRecProcess.
                If resMes = "SP0E0:0001=0001" Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                    isExexuteAF1 = True
                ElseIf resMes = "SP0E0:0001=0000" Then
                    '正常応答の場合下記処理
                    sendOkMessage(frm)
                    isExexuteAF1 = False
                Else
                    'キャンセル以外の異常応答の場合下記処理
                    sendErrorMessage(frm, resMes)
                    Return
                End If
            Else
                '送信に失敗した場合下記処理
                sendComErrorMessage(frm, cmdResInfo)
                Return
            End If

            ' Unlike the other sets, recording starts only after SP00001 has answered, not
            ' straight after the popup.
            If isRecording Then
                '60秒後に録画終了
                beginRec(frm, 60000)
            End If

            ' atCommand is "AT10" + a three-digit condition + "00". The fixed cases use 002, 003
            ' and 004, and Case Else uses 001.
            Dim atCommand = ""
            Select Case splicingType
                Case splicingType.NORMAL
                    Dim conditionNo As String = "001"
                    ' For NORMAL, the condition starts as "001" and is passed to getConditionNo. A
                    ' False result ends the method here, before the inner Try, so AT2 is not sent.
                    If getConditionNo(frm, isRecording, conditionNo) = False Then
                        Return
                    End If
                    ' For example, conditionNo "001" gives "AT1000100", the same command as Case
                    ' Else.
                    atCommand = "AT10" + conditionNo + "00" '通常
                Case splicingType.SM
                    atCommand = "AT1000200" 'SM
                Case splicingType.MM
                    atCommand = "AT1000300" 'MM
                Case splicingType.DS_NZ
                    atCommand = "AT1000400" 'DS/NZ
                Case Else
                    atCommand = "AT1000100" '通常
            End Select

            ' The inner Try/Finally makes AT2 run however the AT1 block ends, including its Return
            ' statements and exceptions. A failed AT2 only sets isCheckError.
            Try
                'AT1送信
                cmdResInfo = comServiceHelper.doCommand(atCommand, Nothing, Nothing, Nothing, Nothing, "0")
                resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' "AT1E00" is a clean finish. When SP00001 enabled the AF1 flag,
                    ' sendAT3Command runs once, and a False result marks the run as failed.
                    If resMes = "AT1E00" Then
                        '正常応答の場合下記処理
                        sendOkMessage(frm)
                        If isExexuteAF1 Then
                            If sendAT3Command(frm) = False Then
                                isCheckError = True
                            End If
                        End If
                    ElseIf resMes.StartsWith("AT1E01") Then
                        ' An "AT1E01" reply is reported as an error first; the code that follows
                        ' the prefix then decides whether to continue.
                        sendErrorMessage(frm, resMes)
                        '異常応答の場合はエラーコードに応じて下記処理
                        Dim errCode As String = resMes.Replace("AT1E01", "")
                        ' errCode is what remains after "AT1E01" is removed. If
                        ' checkErrorCodeForAT1 accepts it, sendAT3CommandLoop runs with the AF1
                        ' flag; otherwise the run is marked failed and no AT3 is sent.
                        If commonLogic.checkErrorCodeForAT1(errCode) Then
                            If sendAT3CommandLoop(frm, isExexuteAF1) = False Then
                                isCheckError = True
                            End If
                        Else
                            isCheckError = True
                        End If
                    Else
                        'キャンセル以外の異常応答の場合下記処理
                        sendErrorMessage(frm, resMes)
                        ' Other replies stop recording and return, but the Finally still sends AT2
                        ' before the method exits.
                        stopRecProcess(frm, isRecording)
                        Return
                    End If
                Else
                    '送信に失敗した場合下記処理
                    sendComErrorMessage(frm, cmdResInfo)
                    stopRecProcess(frm, isRecording)
                    Return
                End If
            Finally
                'AT2送信
                cmdResInfo = comServiceHelper.doCommand("AT2", Nothing, Nothing, Nothing, Nothing, "0")
                ' AT2's result feeds only isCheckError, so an AT2 failure after a successful AT1
                ' still blocks the loss readout.
                resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If resMes = "AT2E00" Then
                        '正常応答の場合下記処理
                        sendOkMessage(frm)
                    Else
                        'キャンセル以外の異常応答の場合下記処理
                        sendErrorMessage(frm, resMes)
                        isCheckError = True
                    End If
                Else
                    '送信に失敗した場合下記処理
                    sendComErrorMessage(frm, cmdResInfo)
                    isCheckError = True
                End If
            End Try

            ' Loss is read only if AT1, any AT3 step and AT2 all succeeded. Otherwise the final
            ' Else stops recording and returns.
            If isCheckError = False Then
                ' Single-core splicers read one loss value with IP080. Multi-core splicers first
                ' ask SC01 for a count, then read comma-separated values with IP65.
                If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) = False Then

                    'IP080送信
                    cmdResInfo = comServiceHelper.doCommand("IP080", Nothing, Nothing, Nothing, Nothing, "0")
                    resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If resMes.StartsWith("IP08E0") Then
                            ' For example, "IP08E00125" becomes "125", which converts to 125 and
                            ' is divided by 1000 to give "0.125 dB". A value of 0 skips the
                            ' division and shows "0 dB".
                            resMes = resMes.Replace("IP08E00", "")
                            Dim loss As Double = Convert.ToDouble(resMes)
                            If loss <> 0 Then
                                loss = Convert.ToDouble(resMes) / 1000
                            End If
                            loss_sm = loss.ToString() + " " + "dB"
                            ' The loss is sent to the remote log after an "OK." line and added to
                            ' the local monitor, and sendOkMessage follows.
                            sendText = "OK." + vbCrLf + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + loss_sm + vbCrLf
                            sendMessage(frm, sendText)
                            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + loss_sm)
                            sendOkMessage(frm)
                        Else
                            'キャンセル以外の異常応答の場合下記処理
                            sendErrorMessage(frm, resMes)
                            stopRecProcess(frm, isRecording)
                            Return
                        End If
                    Else
                        '送信に失敗した場合下記処理
                        sendComErrorMessage(frm, cmdResInfo)
                        stopRecProcess(frm, isRecording)
                        Return
                    End If
                Else
                    ' aftreaddNo is the number of values to take from the IP65 reply. It stays 0
                    ' until SC01 succeeds.
                    Dim aftreaddNo = 0

                    ' The digit after "SC0100" matches the condition digit of the AT command: 2
                    ' for SM, 3 for MM, 4 for DS_NZ and 1 otherwise.
                    If splicingType = splicingType.SM Then
                        'SC0100260送信
                        cmdResInfo = comServiceHelper.doCommand("SC0100260", Nothing, Nothing, Nothing, Nothing, "0")
                    ElseIf splicingType = splicingType.MM Then
                        'SC0100360送信
                        cmdResInfo = comServiceHelper.doCommand("SC0100360", Nothing, Nothing, Nothing, Nothing, "0")
                    ElseIf splicingType = splicingType.DS_NZ Then
                        'SC0100460送信
                        cmdResInfo = comServiceHelper.doCommand("SC0100460", Nothing, Nothing, Nothing, Nothing, "0")
                    Else
                        'SC0100160送信
                        cmdResInfo = comServiceHelper.doCommand("SC0100160", Nothing, Nothing, Nothing, Nothing, "0")
                    End If

                    resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

                    If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If resMes.StartsWith("SC01E0") Then
                            ' For example, "SC01E00=4" splits at '=' into "SC01E00" and "4", so
                            ' four values are taken. A reply without '=' or with non-numeric text
                            ' throws into the outer Catch.
                            Dim data = resMes.Split("="c)
                            Dim alignsData = Convert.ToInt32(data(1))

                            'アライメントコア番号
                            aftreaddNo = alignsData
                            '正常応答の場合下記処理
                            sendOkMessage(frm)

                        Else
                            'キャンセル以外の異常応答の場合下記処理
                            sendErrorMessage(frm, resMes)
                            stopRecProcess(frm, isRecording)
                            Return
                        End If
                    Else
                        '送信に失敗した場合下記処理
                        sendComErrorMessage(frm, cmdResInfo)
                        stopRecProcess(frm, isRecording)
                        Return
                    End If

                    'IP65送信
                    cmdResInfo = comServiceHelper.doCommand("IP65", Nothing, Nothing, Nothing, Nothing, "0")
                    resMes = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        ' Both E0 and E1 replies carry values. isError only switches the wording
                        ' between an "OK." line and an "ERROR." line.
                        If resMes.StartsWith("IP65E0") OrElse resMes.StartsWith("IP65E1") Then

                            Dim buff = ""
                            Dim loss() As String
                            Dim isError As Boolean = False

                            If resMes.StartsWith("IP65E0") Then
                                buff = "IP65E0:"
                                isError = False
                            Else
                                buff = "IP65E1:"
                                isError = True
                            End If

                            ' After the prefix and its colon are removed, the values split on
                            ' commas. For example, "IP65E0:-00012,+00034,+00056" gives three
                            ' strings.
                            loss = resMes.Replace(buff, "").Split(","c)

                            'IP65E0:-032768～+32767,-032768～+32767,-032768～+32767,・・・,-032768～+32767 
                            For i As Integer = 0 To aftreaddNo - 1
                                ' Only the first aftreaddNo values are joined, as received. For
                                ' example, a count of 2 gives "-00012,+00034". A count larger than
                                ' the list throws into the outer Catch.
                                If i = 0 Then
                                    loss_sm = loss(i)
                                Else
                                    loss_sm = loss_sm + "," + loss(i)
                                End If
                            Next

                            ' An E1 reply is sent as "ERROR." with the values but does not stop
                            ' the run, so the method still goes on to complete.
                            If isError Then
                                sendText = "ERROR.(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + loss_sm + " [dB])" + vbCrLf
                                frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS_ERROR + " : " + loss_sm + " [dB]")
                            Else
                                sendText = "OK." + vbCrLf + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + loss_sm + " [dB]" + vbCrLf
                                frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + loss_sm + " [dB]")
                            End If

                            sendMessage(frm, sendText)

                        Else
                            'キャンセル以外の異常応答の場合下記処理
                            sendErrorMessage(frm, resMes)
                            stopRecProcess(frm, isRecording)
                            Return
                        End If
                    Else
                        '送信に失敗した場合下記処理
                        sendComErrorMessage(frm, cmdResInfo)
                        stopRecProcess(frm, isRecording)
                        Return
                    End If
                End If
            Else
                ' A failure flagged in isCheckError ends the run here, after AT2, with recording
                ' stopped and no completion message.
                stopRecProcess(frm, isRecording)
                Return
            End If

            ' The completion text includes loss_sm, which is either the single dB value or the
            ' joined per-core list.
            realCommand = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE & " (" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS & " : " & loss_sm & ")"
            ' Without recording, the completion text reaches the client as a popup. With
            ' recording, it is passed to stopRec together with success True.
            If isRecording = False Then
                'クライアントのInfoにてMessageBoxを代替表示
                remoteServiceHelper.sendClientInfoPopupMessage(frm, realCommand)
            Else
                stopRec(frm, True, realCommand)
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception
            ' Same exception handling as the other sets. If the exception came from the AT1 block,
            ' the Finally has already tried AT2 before this runs.
            pbLogWriter.writeError(ex)
            If isRecording Then
                stopRec(frm, False, "")
            End If

            sendText = "EXCEPTION." & vbCrLf
            sendMessage(frm, sendText)
        End Try
    End Sub

End Class
