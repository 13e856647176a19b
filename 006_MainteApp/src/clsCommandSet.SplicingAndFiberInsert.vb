' Runs remote maintenance sequences on a connected fusion splicer: fusion splicing for two device
' families, fiber position initialization and fiber insertion. Each routine follows the same
' pattern. It labels the progress bar and sends a start message to the remote client. It then
' sends text commands through comServiceHelper.doCommand, strips CR and LF from each reply, and
' compares the reply with an expected code. Each outcome is reported through sendOkMessage,
' sendErrorMessage or sendComErrorMessage. When isRecording is True, beginRec starts recording
' before the device work. Device failures after that call stopRecProcess before leaving, and a
' successful run ends with stopRec(True, ...). Both splicing routines put the AT1 start and the
' loss read inside Try/Finally, so AT2 is sent on every way out once AT1 has been reached. Any
' exception is logged, stops recording with a failure flag and sends "EXCEPTION." to the client.
Imports com_service
Imports common
Imports System.Threading.Thread
Partial Public Class clsCommandSet

#Region "変数"


#Region "設定情報関連ヘルパー"
    '設定情報関連ヘルパー
#End Region

#Region "remote_serviceサービス関連ヘルパー"
    'remote_serviceサービス関連ヘルパー
#End Region

#Region "com_serviceサービス関連ヘルパー"
    'com_serviceサービス関連ヘルパー
#End Region

#Region "共通_ロジック"
    '共通_ロジック
#End Region

#Region "融着機種別問題吸収用ロジック"
    '融着機種別問題吸収用ロジック
#End Region

#End Region

#Region "T-72Cコマンド実行"

    ''' <summary>
    ''' コマンド実行：融着接続(Fusion Splice)
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub fusionSplicing_t72c(ByVal frm As frmMainteApp, _
                               ByVal isRecording As Boolean, _
                               ByVal splicingType As splicingType)

        ' Holds the most recent reply with CR and LF removed and is reused for every command.
        ' Removing them lets the checks below be exact string or prefix matches, whatever line
        ' ending the device adds.
        Dim retString As String = ""
        Dim CompleteInfo As String = ""
        Dim LossInfo As String = ""
        ' Reassigned by each doCommand call. Its result field reports whether the exchange itself
        ' worked (OK versus a communication failure), while resText carries the device's own reply
        ' code. That is why every check tests result first and retString second.
        Dim result As com_service.clsCmdResInfo

        ' Set only from the SP00001 reply: True for "SP0E0:0001=0001", False for
        ' "SP0E0:0001=0000". Later it decides whether AT3 follows a clean AT1, and it is handed to
        ' sendAT3CommandLoop on the timeout path.
        Dim HAD As Boolean = False      'ハードアボート判定用
        ' Becomes True when AT3 or the AT1 error-code check fails. A True value at the end of the
        ' AT1 stage skips the loss read and leaves through the Finally block.
        Dim isError As Boolean = False  'エラー判定用
        Dim message As String = ""

        Try

            ' The progress label joins the remote-control tag and the operation name, so the local
            ' form shows which remote command is running.
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE)

            ' The client's start message gets the REC suffix only in recording mode, so the remote
            ' side can tell the two modes apart.
            If isRecording Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf

            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + vbCrLf

            End If

            'コマンド実行開始通知
            sendComandStartMessage(frm, message)

            '「ファイバーをセットしてください。」というメッセージを出し、中止可能なポップアップを表示する
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER + ")" + vbCrLf
            ' The fiber-set prompt is sent to the remote client as text first and then shown
            ' locally on the form, so both sides see the same instruction.
            sendMessage(frm, message)


            ' The SP00001 exchange below is issued only after this call returns, so the device is
            ' not queried while the prompt is being handled.
            modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            'FCLコマンドを実行する
            result = comServiceHelper.doCommand("SP00001", Nothing, Nothing, Nothing, Nothing, "0")

            'レスポンスは、SP0E0:0001=xxxxの場合、正常の場合SP0E0:0001=0001を返す
            '正常の場合はスキップ、それ以外は、終了する
            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' Exits in this block come before beginRec and before the inner Try. No recording has
            ' started yet and no AT2 is sent on these paths.
            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If retString = "SP0E0:0001=0001" Then

                    sendOkMessage(frm)

                    '正常に完了したフラグを立てる
                    HAD = True

                ElseIf retString = "SP0E0:0001=0000" Then

                    sendOkMessage(frm)

                    '正常に完了したフラグを倒す
                    HAD = False

                Else

                    ' Any SP00001 reply other than the two accepted ones is forwarded verbatim as
                    ' a device error, and the routine stops.
                    sendErrorMessage(frm, retString)
                    Exit Sub

                End If
            Else
                sendComErrorMessage(frm, result)
                Exit Sub

            End If

            'Recording開始
            '「REC」の場合、ここでデータの受信を開始させる必要がある
            If isRecording Then
                'データの受信を開始
                Me.beginRec(frm, 60000)
            End If


            ' Holds the AT1 command string chosen from splicingType. It is built before the inner
            ' Try so that the AT2 cleanup covers only the exchanges from AT1 onward.
            Dim atType As String = ""

            Select Case splicingType

                ' Only NORMAL asks for a condition number. If getConditionNo leaves the default
                ' "001", the command is "AT10" + "001" + "00" = "AT1000100", the same string Case
                ' Else uses.
                Case MainteApp.clsCommandSet.splicingType.NORMAL

                    Dim defaultCondition As String = "001"
                    ' A False result from getConditionNo leaves before the inner Try, so AT2 is
                    ' not sent on this path.
                    If Not getConditionNo(frm, isRecording, defaultCondition) Then
                        Exit Sub
                    End If

                    atType = "AT10" + defaultCondition + "00"

                Case MainteApp.clsCommandSet.splicingType.SM

                    'シングルモード
                    atType = "AT1000200"

                Case MainteApp.clsCommandSet.splicingType.MM

                    'マルチモード
                    atType = "AT1000300"

                Case MainteApp.clsCommandSet.splicingType.DS_NZ

                    atType = "AT1000400"

                Case Else

                    atType = "AT1000100"

            End Select

            ' From here on, every way out of the sequence passes through Finally: normal
            ' completion, any Exit Sub below, or an exception. A thrown exception therefore
            ' reaches the outer Catch only after AT2 has been sent.
            Try

                ' The same "0" final argument is passed to doCommand for every command in this
                ' file.
                result = comServiceHelper.doCommand(atType, Nothing, Nothing, Nothing, Nothing, "0")

                'レスポンスは、「AT1E00」の場合、正常であれば処理を継続し、それ以外の場合、終了する
                retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                ' A communication failure is judged before the reply text. A garbled or empty
                ' resText is therefore never mistaken for a device code.
                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                    ' An exact "AT1E00" match counts as success. AT3 is sent only when the earlier
                    ' SP00001 reply set HAD, and a failed AT3 marks isError so the loss read is
                    ' skipped.
                    If retString = "AT1E00" Then

                        sendOkMessage(frm)

                        'AT3実行
                        If HAD Then
                            If Not Me.sendAT3Command(frm) Then
                                isError = True
                            End If
                        End If

                    ElseIf (retString.StartsWith("AT1E01")) Then
                        '1E01指示待機中タイムアウトエラー

                        sendErrorMessage(frm, retString)

                        ' Replace strips the "AT1E01" text and leaves the trailing code. For
                        ' example, "AT1E01" followed by a two-character code yields just those two
                        ' characters for checkErrorCodeForAT1.
                        Dim errCode As String
                        errCode = retString.Replace("AT1E01", "")

                        'エラーコードをチェックする
                        If commonLogic.checkErrorCodeForAT1(errCode) Then

                            'AT3実行
                            If Not Me.sendAT3CommandLoop(frm, HAD) Then
                                ' sendAT3CommandLoop receives HAD so it can apply the same
                                ' SP00001-based choice. A False return stops the run before the
                                ' loss read.
                                isError = True
                            End If

                        Else
                            ' A code rejected by checkErrorCodeForAT1 skips the AT3 loop entirely
                            ' and goes straight to the abort branch below.
                            isError = True

                        End If

                    Else

                        ' Any other AT1 reply ends the run. The Exit Sub below still runs Finally,
                        ' so AT2 is sent after recording is stopped.
                        sendErrorMessage(frm, retString)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub

                    End If

                Else
                    ' A communication failure on AT1 takes the same path: report, stop recording,
                    ' then AT2 through Finally.
                    sendComErrorMessage(frm, result)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub

                End If


                ' The loss is queried only after a clean AT1 stage. When isError is set, the Else
                ' branch stops recording and exits, again sending AT2.
                If Not isError Then
                    'IP08 推定ロス取得コマンドを実行する

                    result = comServiceHelper.doCommand("IP080", Nothing, Nothing, Nothing, Nothing, "0")

                    ' The loss reply is accepted when it starts with "IP08E0". Only the "IP08E00"
                    ' text is removed before parsing.
                    retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                    If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                        'Lossデータ
                        If retString.StartsWith("IP08E0") Then
                            '先頭の「IP08E00」を取り除く
                            retString = retString.Replace("IP08E00", "")

                            ' 502S replies carry two three-digit fields in thousandths of a dB.
                            ' For example, "120045" gives 120/1000 and 45/1000, shown as "Clad
                            ' 0.120 dB HCA 0.045 dB". A field that is not an integer stays "---".
                            ' A remainder shorter than six characters makes Substring throw, and
                            ' that exception reaches the outer Catch after AT2.
                            If frm.is502S Then
                                Dim iostr As String = "---"
                                Dim ioval As String = "---"
                                Dim id As Integer = 0
                                If Integer.TryParse(retString.Substring(0, 3), id) Then
                                    Dim iod As Double = Convert.ToDouble(id) / 1000
                                    iostr = iod.ToString("0.000") & " dB"
                                End If
                                If Integer.TryParse(retString.Substring(3, 3), id) Then
                                    Dim iod As Double = Convert.ToDouble(id) / 1000
                                    ioval = iod.ToString("0.000") & " dB"
                                End If
                                LossInfo = String.Format("Clad {0} HCA {1}", iostr, ioval)
                            Else
                                ' Other models send one number in thousandths of a dB. For
                                ' example, "250" becomes 0.25 and is shown as "0.25 dB". Zero
                                ' skips the division and is shown as "0 dB". Text that is not a
                                ' number throws FormatException, which is handled by the outer
                                ' Catch after AT2.
                                Dim doubleLossInfo As Double = Convert.ToDouble(retString)
                                If doubleLossInfo <> 0 Then
                                    doubleLossInfo = Convert.ToDouble(retString) / 1000
                                End If
                                LossInfo = doubleLossInfo.ToString() + " dB"
                            End If

                            ' The client gets the loss as an "OK."-prefixed text line, and the
                            ' local monitor gets the same value as a separate entry.
                            message = "OK." + vbCrLf + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo + vbCrLf
                            sendMessage(frm, message)


                            ' The local monitor entry omits the "OK." prefix and the line break
                            ' that the client message carries.
                            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo)

                            ' The OK status is sent only after the loss text, so the client
                            ' receives the value before the acknowledgement.
                            sendOkMessage(frm)

                        Else
                            ' A reply without the "IP08E0" prefix is a device error. LossInfo
                            ' stays empty and the run ends through Finally.
                            sendErrorMessage(frm, retString)

                            'Recording停止処理
                            stopRecProcess(frm, isRecording)

                            Exit Sub

                        End If
                    Else
                        ' A communication failure on the loss query is handled like the
                        ' device-error case: stop recording, then AT2.
                        sendComErrorMessage(frm, result)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub

                    End If

                Else
                    '実行を中止する

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    ' This abort path covers both a failed AT3 and a rejected AT1E01 code.
                    ' Recording is stopped before AT2 is sent.
                    Exit Sub

                End If

            Finally
                '処理完了後には必ずAT2を呼び出してプログラムを終了させる必要がある

                '接続終了コマンドを送る
                result = comServiceHelper.doCommand("AT2", Nothing, Nothing, Nothing, Nothing, "0")
                'レスポンスは、AT2E00の場合、処理は正常終了とし、それ以外の場合、その旨エラーを表示する

                retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                ' AT2 is reported on its own. If doCommand throws here, that exception replaces
                ' any pending one from the Try body and goes to the outer Catch.
                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If retString = "AT2E00" Then

                        sendOkMessage(frm)

                    Else
                        ' A non-"AT2E00" reply is shown as an error, but by this point the splice
                        ' sequence has already finished or been aborted.
                        sendErrorMessage(frm, retString)

                        isError = True
                    End If
                Else
                    sendComErrorMessage(frm, result)

                    isError = True

                End If

            End Try

            '完了メッセージ
            CompleteInfo = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE + " (" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo + ")"

            ' This point is reached only when the loss read succeeded, because every other path in
            ' the inner Try exits. CompleteInfo therefore always carries a parsed loss.
            If Not isRecording Then

                ' Without recording, the completion text goes to the client as a popup. With
                ' recording, stopRec carries the same text and the success flag instead.
                remoteServiceHelper.sendClientInfoPopupMessage(frm, CompleteInfo)

            Else

                stopRec(frm, True, CompleteInfo)

            End If

            ' The completion notice is sent last, after the popup or the stopped recording.
            sendCompleteMessage(frm)

        Catch ex As Exception

            'ロギング
            pbLogWriter.writeError(ex)

            ' An exception can arrive before or after beginRec. stopRec is called whenever
            ' isRecording is True, with the failure flag and no text.
            If isRecording Then
                stopRec(frm, False, "")
            End If

            'エラーメッセージを返す
            message = "EXCEPTION." & vbCrLf
            ' The client receives only the fixed "EXCEPTION." line. The details go to pbLogWriter.
            Me.sendMessage(frm, message)

        End Try

    End Sub

#End Region

#Region "T-72Mコマンド実行"

    ''' <summary>
    ''' コマンド実行：融着接続(Fusion Splice)
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub fusionSplicing_t72m(ByVal frm As frmMainteApp, _
                               ByVal isRecording As Boolean, _
                               ByVal splicingType As splicingType)

        ' The locals play the same roles as in fusionSplicing_t72c. LossInfo here becomes a
        ' comma-separated list rather than a single value.
        Dim retString As String = ""
        Dim CompleteInfo As String = ""
        Dim LossInfo As String = ""
        Dim result As com_service.clsCmdResInfo

        ' HAD is set from the SP00001 reply in the same way as the T-72C routine and is used in
        ' the same places after AT1.
        Dim HAD As Boolean = False      'ハードアボート判定用
        Dim isError As Boolean = False  'エラー判定用
        Dim message As String = ""

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE)

            If isRecording Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf

            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + vbCrLf

            End If

            'コマンド実行開始通知
            sendComandStartMessage(frm, message)

            '「ファイバーをセットしてください。」というメッセージを出し、中止可能なポップアップを表示する
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER + ")" + vbCrLf
            sendMessage(frm, message)


            ' As in the T-72C routine, SP00001 is sent only after the local prompt call returns.
            modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            'FCLコマンドを実行する
            result = comServiceHelper.doCommand("SP00001", Nothing, Nothing, Nothing, Nothing, "0")

            'レスポンスは、SP0E0:0001=xxxxの場合、正常の場合SP0E0:0001=0001を返す
            '正常の場合はスキップ、それ以外は、終了する
            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' Failures in this block leave before beginRec and before the inner Try, so neither
            ' recording cleanup nor AT2 applies.
            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If retString = "SP0E0:0001=0001" Then

                    sendOkMessage(frm)

                    '正常に完了したフラグを立てる
                    HAD = True

                ElseIf retString = "SP0E0:0001=0000" Then

                    sendOkMessage(frm)

                    '正常に完了したフラグを倒す
                    HAD = False

                Else

                    sendErrorMessage(frm, retString)
                    Exit Sub

                End If
            Else
                sendComErrorMessage(frm, result)
                Exit Sub

            End If

            'Recording開始
            '「REC」の場合、ここでデータの受信を開始させる必要がある
            If isRecording Then
                'データの受信を開始
                Me.beginRec(frm, 60000)
            End If


            Dim atType As String = ""

            ' Unlike T-72C, NORMAL uses the fixed "AT1000100" with no condition prompt. NORMAL and
            ' Case Else therefore send the same command.
            Select Case splicingType

                Case MainteApp.clsCommandSet.splicingType.NORMAL

                    atType = "AT1000100"

                Case MainteApp.clsCommandSet.splicingType.SM

                    atType = "AT1000200"

                Case MainteApp.clsCommandSet.splicingType.MM

                    atType = "AT1000300"

                Case MainteApp.clsCommandSet.splicingType.DS_NZ

                    atType = "AT1000400"

                Case Else

                    atType = "AT1000100"

            End Select

            ' The same Try/Finally guarantee applies here: once AT1 is issued, AT2 follows on
            ' every exit, including exceptions from the parsing below.
            Try

                result = comServiceHelper.doCommand(atType, Nothing, Nothing, Nothing, Nothing, "0")

                'レスポンスは、「AT1E00」の場合、正常であれば処理を継続し、それ以外の場合、終了する
                retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                    ' An exact "AT1E00" match counts as success. AT3 runs only when HAD is True,
                    ' and its failure sets isError.
                    If retString = "AT1E00" Then

                        sendOkMessage(frm)

                        'AT3実行
                        If HAD Then
                            If Not Me.sendAT3Command(frm) Then
                                isError = True
                            End If
                        End If

                    ElseIf (retString.StartsWith("AT1E01")) Then
                        '1E01指示待機中タイムアウトエラー

                        sendErrorMessage(frm, retString)

                        Dim errCode As String
                        ' The trailing code left after removing "AT1E01" decides whether the AT3
                        ' retry loop is attempted.
                        errCode = retString.Replace("AT1E01", "")

                        'エラーコードをチェックする
                        If commonLogic.checkErrorCodeForAT1(errCode) Then

                            'AT3実行
                            If Not Me.sendAT3CommandLoop(frm, HAD) Then
                                isError = True
                            End If

                        Else
                            isError = True

                        End If

                    Else

                        ' Any other AT1 reply stops recording and exits. Finally still sends AT2.
                        sendErrorMessage(frm, retString)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub

                    End If

                Else
                    sendComErrorMessage(frm, result)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub

                End If


                ' T-72M reads the loss in two steps. The first command returns how many loss
                ' values to show, and that count then limits how much of the IP65 reply is used.
                If Not isError Then

                    '-----------Get Number of Approximation-----------
                    Dim cnt As Integer = 0

                    ' atType is reused here to hold the SC01 query string.
                    atType = ""

                    Select Case splicingType

                        Case MainteApp.clsCommandSet.splicingType.NORMAL

                            ' The number 38 is padded to three digits ("038"). For example, NORMAL
                            ' builds "SC01001038". The types differ only in the seventh character,
                            ' following the same order as the AT1 commands.
                            atType = "SC01001" + 38.ToString().PadLeft(3, "0"c)

                        Case MainteApp.clsCommandSet.splicingType.SM

                            atType = "SC01002" + 38.ToString().PadLeft(3, "0"c)

                        Case MainteApp.clsCommandSet.splicingType.MM

                            atType = "SC01003" + 38.ToString().PadLeft(3, "0"c)

                        Case MainteApp.clsCommandSet.splicingType.DS_NZ

                            atType = "SC01004" + 38.ToString().PadLeft(3, "0"c)

                        Case Else

                            atType = "SC01001" + 38.ToString().PadLeft(3, "0"c)

                    End Select

                    ' This query goes out only after a clean AT1 stage, and its reply sets cnt for
                    ' the loop below.
                    result = comServiceHelper.doCommand(atType, Nothing, Nothing, Nothing, Nothing, "0")

                    retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                    If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If retString.StartsWith("SC01E0") Then
                            ' cnt is the integer after the first '='. For example, an
                            ' "SC01E0"-prefixed reply ending in "=3" gives 3. A reply without '='
                            ' throws IndexOutOfRangeException, and non-numeric text throws
                            ' FormatException. Either one reaches the outer Catch after AT2.
                            cnt = Convert.ToInt32(retString.Split("="c)(1))
                            sendOkMessage(frm)

                        Else
                            ' A reply without the "SC01E0" prefix ends the run before IP65 is
                            ' sent.
                            sendErrorMessage(frm, retString)

                            'Recording停止処理
                            stopRecProcess(frm, isRecording)

                            Exit Sub

                        End If
                    Else
                        sendComErrorMessage(frm, result)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub

                    End If

                    'IP65 推定ロス取得コマンドを実行する
                    result = comServiceHelper.doCommand("IP65", Nothing, Nothing, Nothing, Nothing, "0")

                    retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                    If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        Dim strEth As String
                        Dim isE As Boolean
                        Dim lossInfos() As String
                        ' IP65 replies start with "IP65E0:" or "IP65E1:". The matched prefix,
                        ' colon included, is removed with Replace, and isE records which one
                        ' arrived.
                        If retString.StartsWith("IP65E0") OrElse retString.StartsWith("IP65E1") Then
                            strEth = ""
                            isE = False
                            If retString.StartsWith("IP65E0") Then
                                strEth = "IP65E0:"
                                isE = False
                            Else
                                strEth = "IP65E1:"
                                isE = True
                            End If
                            retString = retString.Replace(strEth, "")

                            ' The first cnt entries are rejoined with commas. For example,
                            ' "0.05,0.02,0.10" with cnt = 2 gives "0.05,0.02". When cnt is 0,
                            ' LossInfo stays empty. When cnt is larger than the number of entries,
                            ' indexing throws and the outer Catch handles it after AT2.
                            lossInfos = retString.Split(","c)
                            For i As Integer = 0 To cnt - 1
                                If i = 0 Then
                                    LossInfo = lossInfos(i)
                                Else
                                    LossInfo = LossInfo + "," + lossInfos(i)
                                End If
                            Next
                            ' An E1 reply is reported to the client as "ERROR." with the values,
                            ' and to the monitor under the loss-error label. The method does not
                            ' exit here, so it goes on to AT2 and the completion message.
                            If isE Then
                                message = "ERROR." + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo + " [dB])" + vbCrLf
                                frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS_ERROR + " : " + LossInfo + " [dB]")
                            Else
                                ' With E0 the values are sent as an "OK." line. Neither branch
                                ' calls sendOkMessage, so this text is the only status the client
                                ' gets for IP65.
                                message = "OK." + vbCrLf + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo + " [dB]" + vbCrLf
                                frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo + " [dB]")
                            End If

                            sendMessage(frm, message)

                        Else
                            ' A reply with neither IP65 prefix stops recording and exits through
                            ' Finally.
                            sendErrorMessage(frm, retString)

                            'Recording停止処理
                            stopRecProcess(frm, isRecording)

                            Exit Sub

                        End If
                    Else
                        ' A communication failure on IP65 takes the same cleanup path as a device
                        ' error.
                        sendComErrorMessage(frm, result)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub

                    End If

                Else
                    '実行を中止する

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    ' Reached when AT3 or the AT1 error-code check failed. Recording is stopped
                    ' and AT2 still follows through Finally.
                    Exit Sub

                End If

            Finally
                '処理完了後には必ずAT2を呼び出してプログラムを終了させる必要がある

                '接続終了コマンドを送る
                result = comServiceHelper.doCommand("AT2", Nothing, Nothing, Nothing, Nothing, "0")
                'レスポンスは、AT2E00の場合、処理は正常終了とし、それ以外の場合、その旨エラーを表示する

                retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                ' As in the T-72C routine, the AT2 outcome is reported on its own. An exception
                ' here replaces any pending one.
                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If retString = "AT2E00" Then

                        sendOkMessage(frm)

                    Else
                        sendErrorMessage(frm, retString)

                        isError = True
                    End If
                Else
                    sendComErrorMessage(frm, result)

                    isError = True

                End If

            End Try

            '完了メッセージ
            CompleteInfo = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE + My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE + " (" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_LOSS + " : " + LossInfo + ")"

            ' CompleteInfo carries the joined loss list. It goes out as a popup, or through
            ' stopRec when recording.
            If Not isRecording Then

                remoteServiceHelper.sendClientInfoPopupMessage(frm, CompleteInfo)

            Else

                stopRec(frm, True, CompleteInfo)

            End If

            ' Sent last, after the popup or the stopped recording, as in the T-72C routine.
            sendCompleteMessage(frm)

        Catch ex As Exception

            'ロギング
            pbLogWriter.writeError(ex)

            ' Recording is closed with the failure flag whether the exception came before or after
            ' beginRec.
            If isRecording Then
                stopRec(frm, False, "")
            End If

            'エラーメッセージを返す
            message = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, message)

        End Try

    End Sub

#End Region

#Region "Serviceコマンド実行"

    ''' <summary>
    ''' Sends the single MM171 command with no fiber prompt and no AT1/AT2 bracket. In recording
    ''' mode, recording starts just before the command so that the movement is captured.
    ''' </summary>
    Private Sub setInitializePosition(ByVal frm As frmMainteApp, _
                                  ByVal isRecording As Boolean)

        Dim retString As String = ""
        Dim result As com_service.clsCmdResInfo
        Dim msg As String = ""

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_FIBER_POSITION)

            If isRecording Then
                msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_FIBER_POSITION + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_FIBER_POSITION + vbCrLf
            End If

            'コマンド実行開始通知
            sendComandStartMessage(frm, msg)

            If isRecording Then
                'データの受信を開始
                Me.beginRec(frm, 60000)
            End If

            'Initialize position
            result = comServiceHelper.doCommand("MM171", Nothing, Nothing, Nothing, Nothing, "0")

            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                ' Success needs only the "MM17E00" prefix. Any extra text after it is ignored.
                If retString.StartsWith("MM17E00") Then

                    sendOkMessage(frm)

                Else
                    ' A reply without that prefix is shown verbatim. Recording is stopped before
                    ' leaving.
                    sendErrorMessage(frm, retString)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub
                End If

            Else
                sendComErrorMessage(frm, result)

                'Recording停止処理
                stopRecProcess(frm, isRecording)

                Exit Sub

            End If

            '完了メッセージ
            If isRecording Then
                ' stopRec gets empty completion text because this operation produces no measured
                ' value.
                stopRec(frm, True, "")
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception

            'ロギング
            pbLogWriter.writeError(ex)

            ' The exception path closes recording with the failure flag, as in the splicing
            ' routines.
            If isRecording Then
                stopRec(frm, False, "")
            End If

            'エラーメッセージを返す
            msg = "EXCEPTION." & vbCrLf
            sendMessage(frm, msg)

        End Try

    End Sub

    ''' <summary>
    ''' Fiber insertion runs three commands in fixed order. IP0000 and IP0010 come first, then a
    ''' third command chosen by the connected splicer type. Each step must succeed before the next
    ''' is sent, and the first failure stops recording and exits.
    ''' </summary>
    Private Sub insertFiber(ByVal frm As frmMainteApp, _
                       ByVal isRecording As Boolean)

        Dim retString As String = ""
        Dim result As com_service.clsCmdResInfo
        Dim msg As String = ""

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT)

            If isRecording Then
                msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT + vbCrLf
            End If

            'コマンド実行開始通知
            sendComandStartMessage(frm, msg)

            '「ファイバーをセットしてください。」というメッセージを出し、中止可能なポップアップを表示する
            msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER + ")" + vbCrLf
            sendMessage(frm, msg)


            ' Recording begins only after this prompt call returns, so any wait at the prompt is
            ' not recorded.
            modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            If isRecording Then
                'データの受信を開始
                Me.beginRec(frm, 60000)
            End If


            '右ステージY方向上昇
            result = comServiceHelper.doCommand("IP0000", Nothing, Nothing, Nothing, Nothing, "0")

            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                ' Both IP0000 and IP0010 are checked against the same "IP00E00" prefix.
                If retString.StartsWith("IP00E00") Then

                    sendOkMessage(frm)

                Else
                    sendErrorMessage(frm, retString)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub
                End If

            Else
                ' A communication failure on the first command stops the sequence before IP0010 is
                ' sent.
                sendComErrorMessage(frm, result)

                'Recording停止処理
                stopRecProcess(frm, isRecording)

                Exit Sub

            End If

            '右ステージY方向上昇
            result = comServiceHelper.doCommand("IP0010", Nothing, Nothing, Nothing, Nothing, "0")

            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                ' This is the same prefix as the previous step, because both commands share the
                ' IP00 reply code.
                If retString.StartsWith("IP00E00") Then

                    sendOkMessage(frm)

                Else
                    sendErrorMessage(frm, retString)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub
                End If

            Else
                sendComErrorMessage(frm, result)

                'Recording停止処理
                stopRecProcess(frm, isRecording)

                Exit Sub

            End If

            ' The splicer type is read from settingInfoAccessHelper on each call. Multicore types
            ' get IP52, which expects an "IP52E0" prefix. All other types get IP010, which expects
            ' "IP01E00".
            If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) Then
                'マルチコア
                result = comServiceHelper.doCommand("IP52", Nothing, Nothing, Nothing, Nothing, "0")

                retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                    ' The multicore branch accepts any reply that begins with "IP52E0".
                    If retString.StartsWith("IP52E0") Then

                        sendOkMessage(frm)

                    Else
                        sendErrorMessage(frm, retString)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub
                    End If

                Else
                    sendComErrorMessage(frm, result)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub

                End If
            Else
                '右ステージY方向上昇
                result = comServiceHelper.doCommand("IP010", Nothing, Nothing, Nothing, Nothing, "0")

                retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                    ' The single-core branch needs the "IP01E00" prefix.
                    If retString.StartsWith("IP01E00") Then

                        sendOkMessage(frm)

                    Else
                        sendErrorMessage(frm, retString)

                        'Recording停止処理
                        stopRecProcess(frm, isRecording)

                        Exit Sub
                    End If

                Else
                    sendComErrorMessage(frm, result)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub

                End If
            End If


            '完了メッセージ
            If isRecording Then
                ' A run that succeeds closes recording with the success flag and no text, then
                ' sends the completion notice.
                stopRec(frm, True, "")
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception

            'ロギング
            pbLogWriter.writeError(ex)

            ' As elsewhere, an exception closes recording with the failure flag and sends only
            ' "EXCEPTION." to the client.
            If isRecording Then
                stopRec(frm, False, "")
            End If

            'エラーメッセージを返す
            msg = "EXCEPTION." & vbCrLf
            sendMessage(frm, msg)

        End Try

    End Sub


    ''' <summary>
    ''' 予備ファイバー挿入
    ''' </summary>
    ''' <param name="frm">呼び出し元フォーム</param>
    ''' <param name="isRecording">録画するかどうか</param>
    ''' <remarks></remarks>
    Private Sub insertFiber_t72m(ByVal frm As frmMainteApp, _
                     ByVal isRecording As Boolean)

        ' Follows the same steps as insertFiber, except the third step always sends IP521 and
        ' never reads the splicer type from settings.
        Dim retString As String = ""
        Dim result As com_service.clsCmdResInfo
        Dim msg As String = ""

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG + My.Resources.REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT)

            If isRecording Then
                msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT + " " + My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC + vbCrLf
            Else
                msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT + vbCrLf
            End If

            'コマンド実行開始通知
            sendComandStartMessage(frm, msg)

            '「ファイバーをセットしてください。」というメッセージを出し、中止可能なポップアップを表示する
            msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX + "(" + My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER + ")" + vbCrLf
            sendMessage(frm, msg)


            modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            ' As in insertFiber, recording starts only after the prompt call returns.
            If isRecording Then
                'データの受信を開始
                Me.beginRec(frm, 60000)
            End If


            '右ステージY方向上昇
            result = comServiceHelper.doCommand("IP0000", Nothing, Nothing, Nothing, Nothing, "0")

            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                ' The IP0000 reply must start with "IP00E00", the same check as in insertFiber.
                If retString.StartsWith("IP00E00") Then

                    sendOkMessage(frm)

                Else
                    sendErrorMessage(frm, retString)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub
                End If

            Else
                sendComErrorMessage(frm, result)

                'Recording停止処理
                stopRecProcess(frm, isRecording)

                Exit Sub

            End If

            '右ステージY方向上昇
            result = comServiceHelper.doCommand("IP0010", Nothing, Nothing, Nothing, Nothing, "0")

            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                ' The IP0010 reply is checked against the same "IP00E00" prefix.
                If retString.StartsWith("IP00E00") Then

                    sendOkMessage(frm)

                Else
                    sendErrorMessage(frm, retString)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub
                End If

            Else
                sendComErrorMessage(frm, result)

                'Recording停止処理
                stopRecProcess(frm, isRecording)

                Exit Sub

            End If

            ' IP521 is sent unconditionally. Its reply is accepted when it begins with "IP52E0",
            ' the same prefix as the multicore branch of insertFiber.
            result = comServiceHelper.doCommand("IP521", Nothing, Nothing, Nothing, Nothing, "0")

            retString = result.resText.Replace(vbCr, "").Replace(vbLf, "")

            If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                If retString.StartsWith("IP52E0") Then

                    sendOkMessage(frm)

                Else
                    sendErrorMessage(frm, retString)

                    'Recording停止処理
                    stopRecProcess(frm, isRecording)

                    Exit Sub
                End If

            Else
                sendComErrorMessage(frm, result)

                'Recording停止処理
                stopRecProcess(frm, isRecording)

                Exit Sub

            End If


            '完了メッセージ
            If isRecording Then
                ' Reached only after all three commands succeed. stopRec gets the success flag and
                ' no completion text.
                stopRec(frm, True, "")
            End If

            sendCompleteMessage(frm)

        Catch ex As Exception

            'ロギング
            pbLogWriter.writeError(ex)

            ' An exception from any of the three steps closes recording with the failure flag.
            If isRecording Then
                stopRec(frm, False, "")
            End If

            'エラーメッセージを返す
            msg = "EXCEPTION." & vbCrLf
            sendMessage(frm, msg)

        End Try

    End Sub

#End Region

End Class
