' Runs remote-maintenance command sets on the connected splicer: a four-step self-inspection and
' three variants of the fully automatic arc test. Every method sends a title through
' sendComandStartMessage, then issues device commands through comServiceHelper.doCommand one at a
' time. Each reply has CR and LF stripped and is compared with expected strings, and every step's
' OK, error or communication error is reported to the form. When isRecording is set, recording
' starts with beginRec partway through and is ended by stopRec or stopRecProcess. In the arc
' tests, nested Try/Finally blocks send the AT2 release and RM01030000 commands on every exit once
' those stages are reached.
Imports common
Imports common.CommonIF

Imports remote_service
Imports remote_service.RemoteServiceIF

Imports com_service
Imports com_service.ComServiceIF

''' <summary>
''' 遠隔操作コマンドセットクラス(1.6.10までの、自己診断やアーク発光試験など)
''' </summary>
Partial Public Class clsCommandSet

#Region "定数定義"


#Region "遠隔操作バージョン判定"

#End Region
#End Region


    ' '自己診断
    Private Sub selfInspection_t72c(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)
        ' message is reused for each line sent to the form; recMessage holds the current reply
        ' with its line breaks removed.
        Dim message As String
        Dim recMessage As String = ""
        message = ""

        Try
            ' The progress bar text is the remote-control tag followed by the command-set title.
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION)

            ' When recording, the title carries the REC suffix so the log shows that this run is
            ' being recorded.
            If isRecording Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION & vbCrLf
            End If

            Me.sendComandStartMessage(frm, message)

            '<<見出し>>
            '回路基板			： エラー発生
            '駆動系機能上異常      ： エラー発生
            '光学系機能上異常      ： エラー発生
            'ヒータ機能上異常      ： エラー発生
            message = vbCrLf & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEADER & vbCrLf & vbCrLf
            ' beginRec is called only after the heading block has been sent, so the heading
            ' precedes the start of recording.
            Me.sendMessage(frm, message)

            ' Recording starts before the first device command so that all four checks happen
            ' while it runs; beginRec is passed 60000.
            If isRecording Then
                '記録開始
                beginRec(frm, 60000)
            End If

            '自己診断        :  AA30
            '回路基板		:  AA301
            Dim cmdResultInfo As clsCmdResInfo = comServiceHelper.doCommand("AA301", Nothing, Nothing, Nothing, Nothing, "0")
            ' Removing CR and LF lets a reply split over lines match the "AA30E00" prefix test as
            ' one string.
            recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            ' The check label is sent before its result, so the later OK or error text appears
            ' after this label.
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_CIRCUIT_BOARD
            Me.sendMessage(frm, message)
            ' There are two failure kinds here: a transport result other than OK goes to
            ' sendComErrorMessage, and a device reply without the "AA30E00" prefix goes to
            ' sendErrorMessage with that reply.
            If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If recMessage.StartsWith("AA30E00") Then
                    Me.sendOkMessage(frm)

                Else
                    ' After the first failing check, the remaining checks are skipped and the
                    ' method returns.
                    Me.sendErrorMessage(frm, recMessage)
                    ' The blank line before stopping is written only when recording, matching the
                    ' blank line written on the success path before stopRec.
                    If isRecording Then
                        message = vbCrLf
                        Me.sendMessage(frm, message)
                    End If
                    ' stopRecProcess receives isRecording, so the stopping decision is left to it
                    ' when no recording was started.
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                Me.sendComErrorMessage(frm, cmdResultInfo)
                If isRecording Then
                    message = vbCrLf
                    Me.sendMessage(frm, message)
                End If
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            '駆動系	:	AA302
            cmdResultInfo = comServiceHelper.doCommand("AA302", Nothing, Nothing, Nothing, Nothing, "0")
            ' The drive-system check follows the same pattern as the circuit board and uses the
            ' same success prefix "AA30E00".
            recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_MOTOR
            Me.sendMessage(frm, message)
            If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If recMessage.StartsWith("AA30E00") Then
                    Me.sendOkMessage(frm)

                Else
                    Me.sendErrorMessage(frm, recMessage)
                    If isRecording Then
                        message = vbCrLf
                        Me.sendMessage(frm, message)
                    End If
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                Me.sendComErrorMessage(frm, cmdResultInfo)
                If isRecording Then
                    message = vbCrLf
                    Me.sendMessage(frm, message)
                End If
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            '光学系	:	AA303
            cmdResultInfo = comServiceHelper.doCommand("AA303", Nothing, Nothing, Nothing, Nothing, "0")
            ' The optical-system check is reached only if the circuit board and drive checks both
            ' returned "AA30E00".
            recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_OPTICAL_SYSTEM
            Me.sendMessage(frm, message)
            If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If recMessage.StartsWith("AA30E00") Then
                    Me.sendOkMessage(frm)

                Else
                    Me.sendErrorMessage(frm, recMessage)
                    If isRecording Then
                        message = vbCrLf
                        Me.sendMessage(frm, message)
                    End If
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                Me.sendComErrorMessage(frm, cmdResultInfo)
                If isRecording Then
                    message = vbCrLf
                    Me.sendMessage(frm, message)
                End If
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            'ヒータ	:	AA304
            cmdResultInfo = comServiceHelper.doCommand("AA304", Nothing, Nothing, Nothing, Nothing, "0")
            ' The heater check is the last of the four; its failure handling matches the earlier
            ' steps.
            recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEATER
            Me.sendMessage(frm, message)
            If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If recMessage.StartsWith("AA30E00") Then
                    Me.sendOkMessage(frm)
                Else
                    Me.sendErrorMessage(frm, recMessage)
                    If isRecording Then
                        message = vbCrLf
                        Me.sendMessage(frm, message)
                    End If
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else
                Me.sendComErrorMessage(frm, cmdResultInfo)
                If isRecording Then
                    message = vbCrLf
                    Me.sendMessage(frm, message)
                End If
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            '記録の停止
            If isRecording Then
                ' This is reached only when all four checks passed; stopRec is called with True on
                ' this path and with False in the Catch block.
                message = vbCrLf
                Me.sendMessage(frm, message)
                Me.stopRec(frm, True, "")
            End If
        Catch ex As Exception
            ' Exceptions are logged, recording is stopped if requested, and "EXCEPTION." is
            ' reported, so the caller always sees a normal return.
            pbLogWriter.writeError(ex)
            If isRecording Then
                '異常終了の処理
                Me.stopRec(frm, False, "")
            End If

            message = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, message)
        End Try

    End Sub

    ' '全自動アーク発光試験
    Private Sub arcTest_t72m(ByVal frm As frmMainteApp, ByVal isRecording As Boolean, ByVal splicingType As splicingType)
        ' Runs the sequence RM0003 and optional RM01030001 setup, a fiber-set prompt, SP00001,
        ' then AT1 and AT3, the AT2 release, TD00 data and finally RM01030000. The test results
        ' are shown to the user and written to the monitor.
        Dim message As String
        Dim message1 As String = ""
        Dim buffer As String = ""
        Dim recMessage As String = ""
        Dim cmdResultInfo As clsCmdResInfo

        ' This flag is set from the SP00001 reply, and it decides whether AT3 is sent after AT1.
        Dim inspectionOfPressurized As Boolean = False
        ' hasError collects failures from the AT1, AT3 and AT2 steps, and when it is set the TD00
        ' data query is skipped.
        Dim hasError As Boolean = False
        message = ""

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST)

            If isRecording Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & vbCrLf
            End If

            Me.sendComandStartMessage(frm, message)

            ' The Finally of this Try sends RM01030000 on every exit from here on, including each
            ' Exit Sub below and any exception, before control reaches the outer Catch.
            Try
                '単体試験モード
                cmdResultInfo = comServiceHelper.doCommand("RM0003", Nothing, Nothing, Nothing, Nothing, "0")
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' With "RM00E000" the RM01030001 mode command follows. With "RM00E001", which
                    ' the code treats as another command set already running, the step is reported
                    ' as OK and RM01030001 is not sent.
                    If recMessage = "RM00E000" Then
                        Me.sendOkMessage(frm)
                        '加圧モード
                        cmdResultInfo = comServiceHelper.doCommand("RM01030001", Nothing, Nothing, Nothing, Nothing, "0")
                        recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                        If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                            If recMessage = "RM01E000" Then
                                Me.sendOkMessage(frm)
                            Else
                                Me.sendErrorMessage(frm, recMessage)
                                ' Recording has not begun yet at this point, and stopRecProcess is
                                ' given isRecording to decide what to stop.
                                Me.stopRecProcess(frm, isRecording)
                                Exit Sub
                            End If
                        Else
                            Me.sendComErrorMessage(frm, cmdResultInfo)
                            Me.stopRecProcess(frm, isRecording)
                            Exit Sub
                        End If
                    ElseIf recMessage = "RM00E001" Then
                        '他のコマンドセット動作中
                        Me.sendOkMessage(frm)
                    Else
                        '異常終了
                        Me.sendErrorMessage(frm, recMessage)
                        Me.stopRecProcess(frm, isRecording)
                        Exit Sub
                    End If
                Else
                    '通信異常
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If

                ' The same text is logged to the form first, and then it is shown in an
                ' information box.
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & vbCrLf
                Me.sendMessage(frm, message)

                Call showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

                '加圧検査モード設定
                cmdResultInfo = comServiceHelper.doCommand("SP00001", Nothing, Nothing, Nothing, Nothing, "0")
                ' With "SP0E0:0001=0001" the pressurized inspection is on, and with
                ' "SP0E0:0001=0000" it is off. Both are reported as OK, and any other reply ends
                ' the test.
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If recMessage = "SP0E0:0001=0001" Then 'OKの場合のレスポンスは？
                        Me.sendOkMessage(frm)
                        inspectionOfPressurized = True
                    ElseIf recMessage = "SP0E0:0001=0000" Then
                        'SP00コマンドは未実行。
                        Me.sendOkMessage(frm)
                        inspectionOfPressurized = False
                    Else
                        Me.sendErrorMessage(frm, recMessage)
                        ' These exits skip stopRecProcess because beginRec has not run yet; the
                        ' outer Finally still sends RM01030000.
                        Exit Sub
                    End If
                Else
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                    Exit Sub
                End If

                ' Recording covers only the AT1 and AT3 test stage and what follows it, not the
                ' setup commands above.
                If isRecording Then
                    '記録開始
                    beginRec(frm, 60000)
                End If

                ' The Finally of this inner Try sends AT2 whenever the AT1 stage was entered,
                ' whether AT1 succeeded, failed or threw.
                Try
                    '融着アーク電流測定・放電確認（全自動アーク発光試験）
                    Dim cmdString As String = ""
                    ' Each splicing type picks a fixed AT1 command string, and an unlisted type
                    ' falls back to the NORMAL string "AT1000100".
                    Select Case splicingType
                        Case clsCommandSet.splicingType.NORMAL
                            cmdString = "AT1000100"
                        Case clsCommandSet.splicingType.SM
                            cmdString = "AT1000200"
                        Case clsCommandSet.splicingType.MM
                            cmdString = "AT1000300"
                        Case clsCommandSet.splicingType.DS_NZ
                            cmdString = "AT1000400"
                        Case Else
                            cmdString = "AT1000100"
                    End Select


                    cmdResultInfo = comServiceHelper.doCommand(cmdString, Nothing, Nothing, Nothing, Nothing, "0")
                    ' A transport failure and any unexpected reply both set hasError instead of
                    ' exiting, so the Finally and the TD00 gate below decide what happens next.
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        ' Two replies count as success here: "AT1E00" and the exact string
                        ' "AT1E01700". Other replies that start with "AT1E01" are reported as
                        ' errors in the next branch.
                        If recMessage = "AT1E00" OrElse recMessage = "AT1E01700" Then
                            ' OKの場合のレスポンスは0011(7101コマンドセットからAT1E01xxは異常終了扱いに変更)
                            sendOkMessage(frm)

                            'AT3は加圧検査モードOFF時には送信されないので
                            If inspectionOfPressurized AndAlso Not Me.sendAT3Command_t72m(frm) Then
                                hasError = True
                            End If

                        ElseIf recMessage.StartsWith("AT1E01") Then
                            Me.sendErrorMessage(frm, recMessage)
                            ' The error code is the reply with "AT1E01" removed; for example,
                            ' "AT1E01123" yields "123".
                            Dim errCode As String = recMessage.Replace("AT1E01", "")
                            ' If checkErrorCodeForAT1 accepts the code, the AT3 loop runs with the
                            ' pressurized flag and sets hasError only if the loop returns False; a
                            ' rejected code sets hasError directly.
                            If commonLogic.checkErrorCodeForAT1(errCode) Then
                                'AT3送信
                                If Not Me.sendAT3CommandLoop_t72m(frm, inspectionOfPressurized) Then
                                    hasError = True
                                End If
                            Else
                                hasError = True
                            End If
                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            hasError = True
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        hasError = True
                    End If

                Finally
                    '融着登録線登録要求モード解除
                    cmdResultInfo = comServiceHelper.doCommand("AT2", Nothing, Nothing, Nothing, Nothing, "0")
                    ' A failed AT2 marks the run as failed even when AT1 and AT3 succeeded, so
                    ' TD00 is then skipped.
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If recMessage = "AT2E00" Then
                            Me.sendOkMessage(frm)
                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            hasError = True
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        hasError = True
                    End If
                End Try

                ' Test data is requested only if AT1, AT3 and AT2 all passed; otherwise recording
                ' is stopped and the outer Finally still sends RM01030000.
                If Not hasError Then
                    '試験データ問い合せ
                    cmdResultInfo = comServiceHelper.doCommand("TD00", Nothing, Nothing, Nothing, Nothing, "0")
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        ' The EndsWith test runs on the stripped reply, while the text shown below
                        ' is built from the raw resText so its line breaks are kept.
                        If recMessage.EndsWith("TD00E00") Then
                            Me.sendOkMessage(frm)
                            ' For example, a raw reply "A" & vbCrLf & "B" & vbCrLf & "TD00E00" &
                            ' vbCrLf loses "TD00E00", TrimEnd then drops the trailing CR/LF pairs,
                            ' and the buffer becomes "A" & vbCrLf & "B" & vbCrLf.
                            buffer = buffer & cmdResultInfo.resText.Replace("TD00E00", "").TrimEnd() & vbCrLf

                            ' The same result text is sent to the form log and then appended to
                            ' the remote-control monitor with the test title.
                            Me.sendMessage(frm, buffer)

                            'モニタファイルに試験結果を記録
                            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & " : " & vbCrLf & buffer)

                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            Me.stopRecProcess(frm, isRecording)
                            Exit Sub
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        Me.stopRecProcess(frm, isRecording)
                        Exit Sub
                    End If
                Else
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Finally
                ' RM01030000 is sent here on every exit from the inner Try; its errors are
                ' reported but do not stop the normal completion that follows.
                cmdResultInfo = comServiceHelper.doCommand("RM01030000", Nothing, Nothing, Nothing, Nothing, "0")
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' OKの場合のレスポンスは0005
                    If recMessage = "RM01E000" Then
                        Me.sendOkMessage(frm)
                    Else
                        Me.sendErrorMessage(frm, recMessage)
                    End If
                Else
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                End If
            End Try
            '正常終了

            message1 = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE

            ' Without recording, the client gets a popup with the completion text; with recording,
            ' stopRec(True) ends the recording instead.
            If Not isRecording Then
                'クライアントＰＣの処理ステータスを表示
                Me.remoteServiceHelper.sendClientInfoPopupMessage(frm, message1)
            Else
                '記録停止処理
                Me.stopRec(frm, True, "")
            End If
            ' The completion message is sent only on this path; every early Exit Sub above skips
            ' it.
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            ' The exception is logged, a started recording is ended with stopRec(False), and
            ' "EXCEPTION." is written to the form, so the method still returns normally.
            pbLogWriter.writeError(ex)
            If isRecording Then
                '異常終了の処理
                Me.stopRec(frm, False, "")
            End If

            message = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, message)
        End Try

    End Sub

    ' '全自動アーク発光試験
    Private Sub arcTest_t72c(ByVal frm As frmMainteApp, ByVal isRecording As Boolean, ByVal splicingType As splicingType)
        ' Follows the same sequence as arcTest_t72m with three differences: NORMAL splicing asks
        ' for a condition number, "AT1E017000" is the extra accepted AT1 reply, and the _t72c AT3
        ' helpers are used.
        Dim message As String
        Dim message1 As String = ""
        Dim buffer As String = ""
        Dim recMessage As String = ""
        Dim cmdResultInfo As clsCmdResInfo

        Dim inspectionOfPressurized As Boolean = False
        Dim hasError As Boolean = False
        message = ""

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST)

            If isRecording Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & vbCrLf
            End If

            Me.sendComandStartMessage(frm, message)

            Try
                '単体試験モード
                cmdResultInfo = comServiceHelper.doCommand("RM0003", Nothing, Nothing, Nothing, Nothing, "0")
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If recMessage = "RM00E000" Then
                        Me.sendOkMessage(frm)
                        '加圧モード
                        cmdResultInfo = comServiceHelper.doCommand("RM01030001", Nothing, Nothing, Nothing, Nothing, "0")
                        recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                        If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                            If recMessage = "RM01E000" Then
                                Me.sendOkMessage(frm)
                            Else
                                Me.sendErrorMessage(frm, recMessage)
                                Me.stopRecProcess(frm, isRecording)
                                Exit Sub
                            End If
                        Else
                            Me.sendComErrorMessage(frm, cmdResultInfo)
                            Me.stopRecProcess(frm, isRecording)
                            Exit Sub
                        End If
                    ElseIf recMessage = "RM00E001" Then
                        '他のコマンドセット動作中
                        Me.sendOkMessage(frm)
                    Else
                        '異常終了
                        Me.sendErrorMessage(frm, recMessage)
                        Me.stopRecProcess(frm, isRecording)
                        Exit Sub
                    End If
                Else
                    '通信異常
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If

                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & vbCrLf
                Me.sendMessage(frm, message)

                ' The same text is logged to the form first and then shown in an information box,
                ' before the pressurized-mode query.
                Call showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

                '加圧検査モード設定
                cmdResultInfo = comServiceHelper.doCommand("SP00001", Nothing, Nothing, Nothing, Nothing, "0")
                ' "=0001" turns on the AT3 send after AT1 and "=0000" turns it off; any other
                ' reply or a transport error exits, and the outer Finally then sends RM01030000.
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If recMessage = "SP0E0:0001=0001" Then 'OKの場合のレスポンスは？
                        Me.sendOkMessage(frm)
                        inspectionOfPressurized = True
                    ElseIf recMessage = "SP0E0:0001=0000" Then
                        'SP00コマンドは未実行。
                        Me.sendOkMessage(frm)
                        inspectionOfPressurized = False
                    Else
                        Me.sendErrorMessage(frm, recMessage)
                        Exit Sub
                    End If
                Else
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                    Exit Sub
                End If

                If isRecording Then
                    '記録開始
                    beginRec(frm, 60000)
                End If

                Try
                    '融着アーク電流測定・放電確認（全自動アーク発光試験）
                    Dim cmdString As String = ""
                    Select Case splicingType
                        Case clsCommandSet.splicingType.NORMAL
                            ' getConditionNo starts from "001"; with that value the command is
                            ' "AT10" & "001" & "00" = "AT1000100", the same string as the Case
                            ' Else fallback.
                            Dim conditionNoString As String = "001"
                            ' On cancel the method exits at once: both Finally blocks still send
                            ' AT2 and RM01030000, but no completion message is sent.
                            If Not Me.getConditionNo(frm, isRecording, conditionNoString) Then
                                'キャンセルされた場合は処理を終了する
                                Exit Sub
                            End If

                            cmdString = "AT10" & conditionNoString & "00"

                        Case clsCommandSet.splicingType.SM
                            cmdString = "AT1000200"
                        Case clsCommandSet.splicingType.MM
                            cmdString = "AT1000300"
                        Case clsCommandSet.splicingType.DS_NZ
                            cmdString = "AT1000400"
                        Case Else
                            cmdString = "AT1000100"
                    End Select


                    cmdResultInfo = comServiceHelper.doCommand(cmdString, Nothing, Nothing, Nothing, Nothing, "0")
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        ' The accepted replies are "AT1E00" and the exact string "AT1E017000"; any
                        ' other reply beginning with "AT1E01" goes to the error-code branch.
                        If recMessage = "AT1E00" OrElse recMessage = "AT1E017000" Then
                            ' OKの場合のレスポンスは0011(7101コマンドセットからAT1E01xxは異常終了扱いに変更)
                            sendOkMessage(frm)

                            'AT3は加圧検査モードOFF時には送信されないので
                            If inspectionOfPressurized AndAlso Not Me.sendAT3Command_t72c(frm) Then
                                hasError = True
                            End If

                        ElseIf recMessage.StartsWith("AT1E01") Then
                            Me.sendErrorMessage(frm, recMessage)
                            Dim errCode As String = recMessage.Replace("AT1E01", "")
                            ' An accepted error code leads to the AT3 loop, while a rejected code
                            ' marks the run as failed without sending AT3.
                            If commonLogic.checkErrorCodeForAT1(errCode) Then
                                'AT3送信
                                If Not Me.sendAT3CommandLoop_t72c(frm, inspectionOfPressurized) Then
                                    hasError = True
                                End If
                            Else
                                hasError = True
                            End If
                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            hasError = True
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        hasError = True
                    End If

                Finally
                    '融着登録線登録要求モード解除
                    cmdResultInfo = comServiceHelper.doCommand("AT2", Nothing, Nothing, Nothing, Nothing, "0")
                    ' As in arcTest_t72m, AT2 is sent even after an AT1 failure or an exception,
                    ' and its failure sets hasError.
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If recMessage = "AT2E00" Then
                            Me.sendOkMessage(frm)
                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            hasError = True
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        hasError = True
                    End If
                End Try

                If Not hasError Then
                    '試験データ問い合せ
                    cmdResultInfo = comServiceHelper.doCommand("TD00", Nothing, Nothing, Nothing, Nothing, "0")
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        ' The stripped reply must end with "TD00E00"; the displayed buffer keeps
                        ' the raw line breaks and removes that marker and trailing whitespace.
                        If recMessage.EndsWith("TD00E00") Then
                            Me.sendOkMessage(frm)
                            buffer = buffer & cmdResultInfo.resText.Replace("TD00E00", "").TrimEnd() & vbCrLf

                            Me.sendMessage(frm, buffer)

                            'モニタファイルに試験結果を記録
                            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & " : " & vbCrLf & buffer)

                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            Me.stopRecProcess(frm, isRecording)
                            Exit Sub
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        Me.stopRecProcess(frm, isRecording)
                        Exit Sub
                    End If
                Else
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Finally
                ' This closing RM01030000 runs after every path through the inner Try, including
                ' the condition-number cancel.
                cmdResultInfo = comServiceHelper.doCommand("RM01030000", Nothing, Nothing, Nothing, Nothing, "0")
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' OKの場合のレスポンスは0005
                    If recMessage = "RM01E000" Then
                        Me.sendOkMessage(frm)
                    Else
                        Me.sendErrorMessage(frm, recMessage)
                    End If
                Else
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                End If
            End Try
            '正常終了

            message1 = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE

            ' Only one notification is sent: a client popup when not recording, or a successful
            ' stopRec when recording.
            If Not isRecording Then
                'クライアントＰＣの処理ステータスを表示
                Me.remoteServiceHelper.sendClientInfoPopupMessage(frm, message1)
            Else
                '記録停止処理
                Me.stopRec(frm, True, "")
            End If
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            If isRecording Then
                '異常終了の処理
                Me.stopRec(frm, False, "")
            End If

            message = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, message)
        End Try

    End Sub

    ' '全自動アーク発光試験
    Private Sub arcTest(ByVal frm As frmMainteApp, ByVal isRecording As Boolean, ByVal splicingType As splicingType)
        ' A firmware and splicer-type gate runs first. After it, the flow matches the other arc
        ' tests except that it uses RM01030016 and the "RM00E016" already-running reply, treats
        ' only "AT1E00" as a clean AT1 result, and calls the unsuffixed AT3 helpers.
        Dim message As String
        Dim message1 As String = ""
        Dim buffer As String = ""
        Dim recMessage As String = ""
        Dim cmdResultInfo As clsCmdResInfo

        Dim inspectionOfPressurized As Boolean = False
        Dim hasError As Boolean = False
        Dim existsMultiConditon As Boolean = False
        Dim existsSM As Boolean = False
        message = ""
        ' This flag is set from is71CPlusFusionSplicer and exempts those splicers from the
        ' single-core version limit.
        Dim isLongbottemSplicer As Boolean = False

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST)

            If isRecording Then
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & vbCrLf

            End If

            Me.sendComandStartMessage(frm, message)

            '1.4.1以降のアーク動作点XXコマンド対応機種よりＯＬＤアーク動作点XXコマンド対応機種に遠隔操作しようとした場合、
            'エラーにします。
            '1.4以降-->1.3以前へのF/Wダウングレードは禁止されているため考慮しない。
            Dim strFirmwareVersion As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion
            ' At most the first five characters are kept, so a string such as "1.234XY" becomes
            ' "1.234"; shorter strings are parsed whole.
            If strFirmwareVersion.Length >= 5 Then
                strFirmwareVersion = strFirmwareVersion.Substring(0, 5)
            End If

            ' The connected splicer info is fetched again for each type check, and none of these
            ' checks depends on the firmware string.
            existsMultiConditon = fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
            existsSM = fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
            isLongbottemSplicer = fusionSplicerTypeLogic.is71CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)

            '操作不能
            If ((Not isLongbottemSplicer) AndAlso (Not existsMultiConditon) AndAlso (Not existsSM) AndAlso Double.Parse(strFirmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < ARCTEST_DISNABLE_VERSION_SINGLE_CORE) _
            OrElse (existsMultiConditon AndAlso (Not existsSM) AndAlso Double.Parse(strFirmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < ARCTEST_DISNABLE_VERSION_MULTI_CORE) Then
                ' Blocked cases are single-core splicers below 1.08 that are neither small nor
                ' 71CPlus, and multi-core splicers below 1.03 that are not small. For example,
                ' "1.07" on a plain single-core splicer is refused, while "1.03" on a
                ' multi-core splicer is allowed. Small splicers are never blocked. Because of
                ' AndAlso, Double.Parse runs only when the earlier flags match, and it uses
                ' the invariant culture. An unparsable version in those cases throws, which the
                ' outer Catch reports as "EXCEPTION.".
                message = My.Resources.REMOTE_MSG_ERR_FIRMWARE_VERSION_NOT_SUPPORTED_COMMAND & vbCrLf
                ' A refused run reports the same text to the client popup and to the form log, and
                ' it returns before any device command, before recording starts and before the Try
                ' whose Finally sends RM01030000.
                Me.remoteServiceHelper.sendClientInfoPopupMessage(frm, message)
                Me.sendMessage(frm, message)
                Exit Sub
            End If

            Try
                '単体試験モード
                cmdResultInfo = comServiceHelper.doCommand("RM0003", Nothing, Nothing, Nothing, Nothing, "0")
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If recMessage = "RM00E000" Then
                        ' With "RM00E000" the RM01030016 mode command follows. With "RM00E016",
                        ' treated as another command set already running, the step is reported as
                        ' OK and no mode command is sent.
                        Me.sendOkMessage(frm)
                        '単線アークモード
                        cmdResultInfo = comServiceHelper.doCommand("RM01030016", Nothing, Nothing, Nothing, Nothing, "0")

                        recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                        If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                            If recMessage = "RM01E000" Then
                                Me.sendOkMessage(frm)
                            Else
                                Me.sendErrorMessage(frm, recMessage)
                                Me.stopRecProcess(frm, isRecording)
                                Exit Sub
                            End If
                        Else
                            Me.sendComErrorMessage(frm, cmdResultInfo)
                            Me.stopRecProcess(frm, isRecording)
                            Exit Sub
                        End If
                    ElseIf recMessage = "RM00E016" Then
                        '他のコマンドセット動作中
                        Me.sendOkMessage(frm)
                    Else
                        '異常終了
                        Me.sendErrorMessage(frm, recMessage)
                        Me.stopRecProcess(frm, isRecording)
                        Exit Sub
                    End If
                Else
                    '通信異常
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If

                message = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & vbCrLf
                Me.sendMessage(frm, message)

                ' The same text is logged to the form first and then shown in an information box,
                ' before the pressurized-mode query.
                Call showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

                '加圧検査モード設定
                cmdResultInfo = comServiceHelper.doCommand("SP00001", Nothing, Nothing, Nothing, Nothing, "0")
                ' The pressurized flag set from this reply is used below to decide the single AT3
                ' send after a clean AT1.
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If recMessage = "SP0E0:0001=0001" Then 'OKの場合のレスポンスは？
                        Me.sendOkMessage(frm)
                        inspectionOfPressurized = True
                    ElseIf recMessage = "SP0E0:0001=0000" Then
                        'SP00コマンドは未実行。
                        Me.sendOkMessage(frm)
                        inspectionOfPressurized = False
                    Else
                        Me.sendErrorMessage(frm, recMessage)
                        Exit Sub
                    End If
                Else
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                    Exit Sub
                End If

                ' Recording begins only after the firmware gate and all setup commands have
                ' succeeded.
                If isRecording Then
                    '記録開始
                    beginRec(frm, 60000)
                End If

                Try
                    '融着アーク電流測定・放電確認（全自動アーク発光試験）
                    Dim cmdString As String = ""
                    Select Case splicingType
                        Case clsCommandSet.splicingType.NORMAL
                            Dim conditionNoString As String = "001"
                            ' A cancelled condition number exits here, and both Finally blocks
                            ' still send AT2 and RM01030000.
                            If Not Me.getConditionNo(frm, isRecording, conditionNoString) Then
                                'キャンセルされた場合は処理を終了する
                                Exit Sub
                            End If

                            cmdString = "AT10" & conditionNoString & "00"

                        Case clsCommandSet.splicingType.SM
                            cmdString = "AT1000200"
                        Case clsCommandSet.splicingType.MM
                            cmdString = "AT1000300"
                        Case clsCommandSet.splicingType.DS_NZ
                            cmdString = "AT1000400"
                        Case Else
                            cmdString = "AT1000100"
                    End Select


                    cmdResultInfo = comServiceHelper.doCommand(cmdString, Nothing, Nothing, Nothing, Nothing, "0")
                    ' A transport failure or an unexpected reply sets hasError rather than
                    ' returning, so AT2 is still sent and TD00 is then skipped.
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        ' Only "AT1E00" is a clean result here; every reply beginning with
                        ' "AT1E01", with no exception, goes through the error-code check below.
                        If recMessage = "AT1E00" Then
                            ' OKの場合のレスポンスは0011
                            sendOkMessage(frm)

                            'AT3は加圧検査モードOFF時には送信されないので
                            If inspectionOfPressurized AndAlso Not Me.sendAT3Command(frm) Then
                                hasError = True
                            End If

                        ElseIf recMessage.StartsWith("AT1E01") Then
                            Me.sendErrorMessage(frm, recMessage)
                            ' For example, "AT1E01123" gives errCode "123" for
                            ' checkErrorCodeForAT1.
                            Dim errCode As String = recMessage.Replace("AT1E01", "")
                            If commonLogic.checkErrorCodeForAT1(errCode) Then
                                'AT3送信
                                If Not Me.sendAT3CommandLoop(frm, inspectionOfPressurized) Then
                                    hasError = True
                                End If
                            Else
                                hasError = True
                            End If
                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            hasError = True
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        hasError = True
                    End If

                Finally
                    '融着登録線登録要求モード解除
                    cmdResultInfo = comServiceHelper.doCommand("AT2", Nothing, Nothing, Nothing, Nothing, "0")
                    ' A failed AT2 also fails the run, even when AT1 and AT3 succeeded.
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If recMessage = "AT2E00" Then
                            Me.sendOkMessage(frm)
                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            hasError = True
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        hasError = True
                    End If
                End Try

                ' TD00 runs only after AT1, AT3 and AT2 have all succeeded; otherwise recording is
                ' stopped and the method exits through the outer Finally.
                If Not hasError Then
                    '試験データ問い合せ
                    cmdResultInfo = comServiceHelper.doCommand("TD00", Nothing, Nothing, Nothing, Nothing, "0")
                    recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                    If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        If recMessage.EndsWith("TD00E00") Then
                            Me.sendOkMessage(frm)
                            ' The buffer is built from the raw reply with "TD00E00" removed and
                            ' TrimEnd applied, so the device's own line breaks stay in the text
                            ' shown.
                            buffer = buffer & cmdResultInfo.resText.Replace("TD00E00", "").TrimEnd() & vbCrLf

                            Me.sendMessage(frm, buffer)

                            'モニタファイルに試験結果を記録
                            frm.monitorRemoteControl.addMessage(My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & " : " & vbCrLf & buffer)

                        Else
                            Me.sendErrorMessage(frm, recMessage)
                            Me.stopRecProcess(frm, isRecording)
                            Exit Sub
                        End If
                    Else
                        Me.sendComErrorMessage(frm, cmdResultInfo)
                        Me.stopRecProcess(frm, isRecording)
                        Exit Sub
                    End If
                Else
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Finally
                ' This closing RM01030000 runs on every exit once the device part has started; its
                ' failure is reported but does not block the completion below.
                cmdResultInfo = comServiceHelper.doCommand("RM01030000", Nothing, Nothing, Nothing, Nothing, "0")
                recMessage = cmdResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResultInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' OKの場合のレスポンスは0005
                    If recMessage = "RM01E000" Then
                        Me.sendOkMessage(frm)
                    Else
                        Me.sendErrorMessage(frm, recMessage)
                    End If
                Else
                    Me.sendComErrorMessage(frm, cmdResultInfo)
                End If
            End Try
            '正常終了
            message1 = My.Resources.REMOTE_MSG_INFO_COMMANDSET_ARC_TEST & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE

            ' The completion notification is either a client popup when not recording or a
            ' successful stopRec when recording, never both.
            If Not isRecording Then
                'クライアントＰＣの処理ステータスを表示
                Me.remoteServiceHelper.sendClientInfoPopupMessage(frm, message1)
            Else
                '記録停止処理
                Me.stopRec(frm, True, "")
            End If
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            ' As in the other methods, the exception is logged, a started recording is ended with
            ' stopRec(False), and "EXCEPTION." is shown on the form.
            pbLogWriter.writeError(ex)
            If isRecording Then
                '異常終了の処理
                Me.stopRec(frm, False, "")
            End If

            message = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, message)
        End Try

    End Sub

End Class
