' Runs maintenance command sequences on a connected fusion splicer for a remote-control client,
' and records the capture video that is then handed to the remote service. Each command method
' calls comServiceHelper.doCommand and strips CR and LF from the reply. It checks the transport
' result first and then the reply text, and reports every step through the sendXxxMessage helpers,
' which all route text to commonLogic.sendClientInfoMessage. Recording works across threads:
' beginRec starts startRecording on a background thread, pauseRec, restartRec and stopRec steer it
' through the shared recStop and recPause flags, and stopRec joins trd and uploads the file named
' in recFilePath. beginRec must therefore run before stopRec.
Imports System.Threading
Imports com_service
Imports common

Partial Public Class clsCommandSet


    ''' <summary>
    ''' ペアリングセキュリティの解除コマンドを実行する.(T71, T72S以降)
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function unlockPairingSecurity(ByVal frm As frmMainteApp) As Boolean
        ' Reads two SP0 parameters in order. If the first reads "0001", it sends a PA00 command
        ' carrying the second value; otherwise it skips PA00 and still reports completion and
        ' returns True. It returns False after any communication error, unexpected reply or
        ' exception, each reported to the client.
        Dim result As Boolean = False
        Dim resText As String = ""
        Dim cmdStr As String = ""
        ' Order matters: index 0 is the gate value compared with "0001", and index 1 supplies the
        ' status placed into the PA00 command.
        Dim tagMap() As String = New String() {"0421", "0422"}
        Dim tmp As String = ""

        Try
            ' The progress bar and the start line go out before any command, so the client sees
            ' which operation is running.
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PAIRING_SECURITY)
            tmp = My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PAIRING_SECURITY & vbNewLine
            sendComandStartMessage(frm, tmp)

            Dim doPairingStatusHeadCmd As Boolean = True
            Dim pairingStatus As String = ""
            For i As Integer = 0 To tagMap.Length - 1
                cmdStr = "SP0" & tagMap(i)
                Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand(cmdStr, Nothing, Nothing, Nothing, Nothing, "0")
                ' Both CR and LF are removed so the prefix and length checks below see only the
                ' bare reply text.
                resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' The expected prefix is "SP0E0:" plus the four-character tag plus "=", which
                    ' is 6+4+1 = 11 characters, e.g. "SP0E0:0421=". Requiring at least 15
                    ' characters guarantees at least four characters of value after it. Each good
                    ' read sends its own OK line.
                    If resText.Length >= 15 AndAlso resText.Substring(0, 11) = "SP0E0:" & tagMap(i) & "=" Then
                        sendOkMessage(frm)
                    Else
                        sendErrorMessage(frm, resText)
                        Return result
                    End If
                Else
                    sendComErrorMessage(frm, cmdResInfo)
                    Return result
                End If
                ' Everything after the 11-character prefix is the value, e.g. "SP0E0:0422=0003"
                ' gives "0003".
                Dim spValue As String = resText.Substring(11, resText.Length - 11)

                Select Case i
                    Case 0
                        ' Any gate value other than "0001" ends the reads early and suppresses
                        ' PA00, but the method still finishes as a success.
                        If spValue <> "0001" Then
                            doPairingStatusHeadCmd = False
                            Exit For
                        End If
                    Case 1
                        pairingStatus = spValue
                    Case Else
                        Exit For
                End Select
            Next

            If doPairingStatusHeadCmd Then
                ' The status sits between the PA00 header and twelve zeros, e.g. status "0003"
                ' builds "PA000003000000000000".
                cmdStr = "PA00" & pairingStatus & "000000000000"
                Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand(cmdStr, Nothing, Nothing, Nothing, Nothing, "0")
                resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' Only the first seven characters are compared, so trailing text after
                    ' "PA00E00" is accepted.
                    If resText.Length >= 7 AndAlso resText.Substring(0, 7) = "PA00E00" Then
                        sendOkMessage(frm)
                    Else
                        sendErrorMessage(frm, resText)
                        Return result
                    End If
                Else
                    sendComErrorMessage(frm, cmdResInfo)
                    Return result
                End If
            End If

            ' Reached both after a PA00 success and when PA00 was skipped.
            sendCompleteMessage(frm)

            result = True
        Catch ex As Exception
            ' Any exception is logged and reported as a single EXCEPTION line, and result stays
            ' False.
            pbLogWriter.writeError(ex)
            tmp = "EXCEPTION." & vbNewLine
            sendMessage(frm, tmp)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' ペアリングセキュリティの解除コマンドを実行する.(T72C以降)
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function unlockPairingSecurity_t72c(ByVal frm As frmMainteApp) As Boolean
        ' Follows the same flow as unlockPairingSecurity, but reads six parameters whose tag
        ' numbers depend on the connected model. It then appends a password rebuilt from the last
        ' four values to the PA00 command.
        Dim result As Boolean = False
        Dim resText As String = ""
        Dim cmdStr As String = ""
        Dim tagMap() As String = New String(5) {}
        Dim tmp As String = ""

        ' The model flags are tested in this order and the first true one picks the parameter
        ' enum. If none matches, an unsupported-firmware error is sent and False is returned
        ' before the progress bar or start line appear.
        If frm.is502S Then
            tagMap(0) = FMT4(T502S_SP_PARAM.SP_PAIRING_STATUS)
            tagMap(1) = FMT4(T502S_SP_PARAM.SP_PAIRING_PASS)
            tagMap(2) = FMT4(T502S_SP_PARAM.SP_PAIRING_LOGIN_ID_1)
            tagMap(3) = FMT4(T502S_SP_PARAM.SP_PAIRING_LOGIN_ID_2)
            tagMap(4) = FMT4(T502S_SP_PARAM.SP_PAIRING_LOGIN_ID_3)
            tagMap(5) = FMT4(T502S_SP_PARAM.SP_PAIRING_LOGIN_ID_4)
        ElseIf frm.isZ2CPlus Then
            tagMap(0) = FMT4(Z2CP_SP_PARAM.SP_PAIRING_STATUS)
            tagMap(1) = FMT4(Z2CP_SP_PARAM.SP_PAIRING_PASS)
            tagMap(2) = FMT4(Z2CP_SP_PARAM.SP_PAIRING_LOGIN_ID_1)
            tagMap(3) = FMT4(Z2CP_SP_PARAM.SP_PAIRING_LOGIN_ID_2)
            tagMap(4) = FMT4(Z2CP_SP_PARAM.SP_PAIRING_LOGIN_ID_3)
            tagMap(5) = FMT4(Z2CP_SP_PARAM.SP_PAIRING_LOGIN_ID_4)
        ElseIf frm.isZ2C Then
            tagMap(0) = FMT4(Z2C_SP_PARAM.SP_PAIRING_STATUS)
            tagMap(1) = FMT4(Z2C_SP_PARAM.SP_PAIRING_PASS)
            tagMap(2) = FMT4(Z2C_SP_PARAM.SP_PAIRING_LOGIN_ID_1)
            tagMap(3) = FMT4(Z2C_SP_PARAM.SP_PAIRING_LOGIN_ID_2)
            tagMap(4) = FMT4(Z2C_SP_PARAM.SP_PAIRING_LOGIN_ID_3)
            tagMap(5) = FMT4(Z2C_SP_PARAM.SP_PAIRING_LOGIN_ID_4)
        ElseIf frm.is72M Then
            tagMap(0) = FMT4(T72M_SP_PARAM.SP_PAIRING_STATUS)
            tagMap(1) = FMT4(T72M_SP_PARAM.SP_PAIRING_PASS)
            tagMap(2) = FMT4(T72M_SP_PARAM.SP_PAIRING_LOGIN_ID_1)
            tagMap(3) = FMT4(T72M_SP_PARAM.SP_PAIRING_LOGIN_ID_2)
            tagMap(4) = FMT4(T72M_SP_PARAM.SP_PAIRING_LOGIN_ID_3)
            tagMap(5) = FMT4(T72M_SP_PARAM.SP_PAIRING_LOGIN_ID_4)
        ElseIf frm.is72CMinimal Then
            tagMap(0) = FMT4(T72_SP_PARAM.SP_PAIRING_STATUS)
            tagMap(1) = FMT4(T72_SP_PARAM.SP_PAIRING_PASS)
            tagMap(2) = FMT4(T72_SP_PARAM.SP_PAIRING_LOGIN_ID_1)
            tagMap(3) = FMT4(T72_SP_PARAM.SP_PAIRING_LOGIN_ID_2)
            tagMap(4) = FMT4(T72_SP_PARAM.SP_PAIRING_LOGIN_ID_3)
            tagMap(5) = FMT4(T72_SP_PARAM.SP_PAIRING_LOGIN_ID_4)
        Else
            sendErrorMessage(frm, My.Resources.REMOTE_MSG_ERR_FIRMWARE_VERSION_NOT_SUPPORTED_COMMAND)
            Return result
        End If

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PAIRING_SECURITY)
            tmp = My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PAIRING_SECURITY & vbNewLine
            sendComandStartMessage(frm, tmp)

            Dim doPairingStatusHeadCmd As Boolean = True
            Dim pairingStatus As String = ""
            Dim pairingPassword As String = ""
            For i As Integer = 0 To tagMap.Length - 1
                cmdStr = "SP0" & tagMap(i)
                Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand(cmdStr, Nothing, Nothing, Nothing, Nothing, "0")
                resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    ' Uses the same 11-character prefix check as unlockPairingSecurity, with the
                    ' tag taken from the selected model's table.
                    If resText.Length >= 15 AndAlso resText.Substring(0, 11) = "SP0E0:" & tagMap(i) & "=" Then
                        sendOkMessage(frm)
                    Else
                        sendErrorMessage(frm, resText)
                        Return result
                    End If
                Else
                    sendComErrorMessage(frm, cmdResInfo)
                    Return result
                End If
                Dim spValue As String = resText.Substring(11, resText.Length - 11)

                Select Case i
                    Case 0
                        ' A gate value other than "0001" stops the reads before the password
                        ' registers, so no password is read and PA00 is skipped.
                        If spValue <> "0001" Then
                            doPairingStatusHeadCmd = False
                            Exit For
                        End If
                    Case 1
                        pairingStatus = spValue
                    Case 2, 3, 4, 5
                        ' Each of the four registers yields two password characters. The decimal
                        ' value is parsed with CInt, turned into hex and formatted with FMT4, and
                        ' its first and last two hex digits each become one character. For
                        ' example, "16706" is hex 4142 and gives "A" then "B", so four registers
                        ' give up to eight characters in register order. A non-numeric value makes
                        ' CInt throw, which lands in the Catch and returns False.
                        pairingPassword = pairingPassword & Chr(CLng("&H" & FMT4(Hex(CInt(spValue))).Substring(0, 2)))
                        pairingPassword = pairingPassword & Chr(CLng("&H" & FMT4(Hex(CInt(spValue))).Substring(2, 2)))
                    Case Else
                        Exit For
                End Select
            Next

            If doPairingStatusHeadCmd Then
                ' The rebuilt password follows the same twelve zeros that unlockPairingSecurity
                ' sends.
                cmdStr = "PA00" & pairingStatus & "000000000000" & pairingPassword
                Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand(cmdStr, Nothing, Nothing, Nothing, Nothing, "0")
                resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
                If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    If resText.Length >= 7 AndAlso resText.Substring(0, 7) = "PA00E00" Then
                        sendOkMessage(frm)
                    Else
                        sendErrorMessage(frm, resText)
                        Return result
                    End If
                Else
                    sendComErrorMessage(frm, cmdResInfo)
                    Return result
                End If
            End If

            sendCompleteMessage(frm)

            result = True
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            tmp = "EXCEPTION." & vbNewLine
            sendMessage(frm, tmp)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' パスワードの解除コマンドを実行する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function unlockPassword(ByVal frm As frmMainteApp) As Boolean
        ' Sends PL0+0 and then PO00, stopping at the first failure. The first reply must equal
        ' "PL0E0" exactly, while the PO00 reply only has to contain "PO00E00". The completion line
        ' is sent before the USB open and close, so an exception there returns False after
        ' completion was already reported.
        Dim result As Boolean = False
        Dim resText As String = ""
        Dim tmp As String = ""

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PASSWORD)
            tmp = My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PASSWORD & vbNewLine
            sendComandStartMessage(frm, tmp)

            'PL0+0の送信
            Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand("PL0+0", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resText = "PL0E0" Then
                    sendOkMessage(frm)
                Else
                    sendErrorMessage(frm, resText)
                    Return result
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
                Return result
            End If

            'PO00の送信
            cmdResInfo = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resText.Contains("PO00E00") Then
                    sendOkMessage(frm)
                Else
                    sendErrorMessage(frm, resText)
                    Return result
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
                Return result
            End If

            sendCompleteMessage(frm)

            'USBをOpenしてComServiceのバッファをクリアする
            Dim comFusionSplicer As New clsComFusionSplicer(Nothing)
            comFusionSplicer.close()

            result = True
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            tmp = "EXCEPTION." & vbNewLine
            sendMessage(frm, tmp)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' SUMIクラウドの解除コマンドを実行する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function unlockLordeNo(ByVal frm As frmMainteApp) As Boolean
        ' Same two-step pattern as unlockPassword, with SL0 as the first command; its reply must
        ' equal "SL0E0" exactly.
        Dim result As Boolean = False
        Dim resText As String = ""
        Dim tmp As String = ""

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_LORDENO)
            tmp = My.Resources.REMOTE_MSG_INFO_COMMANDSET_UNLOCK_LORDENO & vbNewLine
            sendComandStartMessage(frm, tmp)

            'SL0の送信
            Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand("SL0", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resText = "SL0E0" Then
                    sendOkMessage(frm)
                Else
                    sendErrorMessage(frm, resText)
                    Return result
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
                Return result
            End If

            'PO00の送信
            cmdResInfo = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resText.Contains("PO00E00") Then
                    sendOkMessage(frm)
                Else
                    sendErrorMessage(frm, resText)
                    Return result
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
                Return result
            End If

            sendCompleteMessage(frm)

            'USBをOpenしてComServiceのバッファをクリアする
            Dim comFusionSplicer As New clsComFusionSplicer(Nothing)
            comFusionSplicer.close()

            result = True
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            tmp = "EXCEPTION." & vbNewLine
            sendMessage(frm, tmp)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' PWコマンドのコマンドを実行する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function initSecurity(ByVal frm As frmMainteApp) As Boolean
        ' Same two-step pattern as unlockPassword, with PW0 first expecting exactly "PW0E0",
        ' followed by PO00 and the USB open and close.
        Dim result As Boolean = False
        Dim resText As String = ""
        Dim tmp As String = ""

        Try
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_SECURITY)
            tmp = My.Resources.REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_SECURITY & vbNewLine
            sendComandStartMessage(frm, tmp)

            'PWコマンドの送信
            Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand("PW0", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resText = "PW0E0" Then
                    sendOkMessage(frm)
                Else
                    sendErrorMessage(frm, resText)
                    Return result
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
                Return result
            End If

            'PO00の送信
            cmdResInfo = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resText.Contains("PO00E00") Then
                    sendOkMessage(frm)
                Else
                    sendErrorMessage(frm, resText)
                    Return result
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
                Return result
            End If

            sendCompleteMessage(frm)

            'USBをOpenしてComServiceのバッファをクリアする
            Dim comFusionSplicer As New clsComFusionSplicer(Nothing)
            comFusionSplicer.close()

            result = True
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            tmp = "EXCEPTION." & vbNewLine
            sendMessage(frm, tmp)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' 遠隔操作用クライアントにコマンド完了メッセージを送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub sendComandStartMessage(ByVal frm As frmMainteApp, ByVal message As String)
        ' 改行で先頭に半角スペースを挿入する
        Dim reg As New System.Text.RegularExpressions.Regex("(?!\r\n\Z)\r\n|(?!\r\n)(?!\r\Z)\r")
        ' The pattern matches each CRLF and each lone CR except one at the very end of the text; a
        ' lone LF is not matched. Every match becomes a newline plus a space. So "A", CRLF, "B",
        ' CRLF becomes "> A", CRLF, " B", CRLF: continuation lines are indented under the "> "
        ' marker, and the final newline is kept without an added space.
        message = "> " & reg.Replace(message, vbNewLine & " ")

        ' コマンドの完了メッセージを送信する
        commonLogic.sendClientInfoMessage(frm, message)
    End Sub

    ''' <summary>
    ''' 遠隔操作用クライアントにメッセージを送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub sendMessage(ByVal frm As frmMainteApp, ByVal message As String)
        ' 改行で先頭に半角スペースを挿入する
        Dim reg As New System.Text.RegularExpressions.Regex("(?!\r\n\Z)\r\n|(?!\r\n)(?!\r\Z)\r")
        ' Handles line breaks the same way as sendComandStartMessage, but the first line gets one
        ' space instead of "> ", so result lines sit indented under the command line.
        message = " " & reg.Replace(message, vbNewLine & " ")

        commonLogic.sendClientInfoMessage(frm, message)
    End Sub

    ''' <summary>
    ''' 改行メッセージを遠隔操作用クライアントに送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub sendLineFeedMessage(ByVal frm As frmMainteApp)
        ' Sent directly rather than through sendMessage, so no leading space is added.
        Dim resMsg As String = vbNewLine

        commonLogic.sendClientInfoMessage(frm, resMsg)
    End Sub

    ''' <summary>
    ''' 成功メッセージを遠隔操作用クライアントに送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub sendOkMessage(ByVal frm As frmMainteApp)
        ' Routed through sendMessage, so the client sees " OK." indented under the start line.
        Dim resMsg As String = "OK." & vbNewLine

        sendMessage(frm, resMsg)
    End Sub

    ''' <summary>
    ''' コマンドエラー時のメッセージを遠隔操作用クライアントに送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="resultCommand">コマンド実行結果</param>
    ''' <remarks></remarks>
    Private Sub sendErrorMessage(ByVal frm As frmMainteApp, ByVal resultCommand As String)
        ' Wraps the raw reply text, e.g. a reply "PW0E1" is shown as " ERROR.(PW0E1)".
        Dim resMsg As String = "ERROR.(" & resultCommand & ")" & vbNewLine

        sendMessage(frm, resMsg)
    End Sub

    ''' <summary>
    ''' 通信エラー時のメッセージを遠隔操作用クライアントに送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="resultInfo">コマンド実行結果情報</param>
    ''' <remarks></remarks>
    Private Sub sendComErrorMessage(ByVal frm As frmMainteApp, ByVal resultInfo As clsCmdResInfo)
        Dim resMsg As String = ""
        ' The result code is logged before a message is chosen. Busy, IO and file-not-found codes
        ' get a fixed resource text, timeout and command errors carry the service's own errMsg,
        ' and any other code falls back to a generic serial message. In every case the code's text
        ' comes before the colon.
        pbLogWriter.writeWarning("[sendComErrorMessage] result : " & resultInfo.result.ToString)

        If resultInfo.result = clsComServiceReturnCode.RETURN_BUSY_ERROR Then
            resMsg = "ERROR.(" & resultInfo.result.ToString & ":" & My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY & ")" & vbNewLine
        ElseIf resultInfo.result = clsComServiceReturnCode.RETURN_IO_ERROR Then
            resMsg = "ERROR.(" & resultInfo.result.ToString & ":" & My.Resources.REMOTE_MSG_ERR_COMMANDSET_USB_CONNECTION & ")" & vbNewLine
        ElseIf resultInfo.result = clsComServiceReturnCode.RETURN_FILE_NOTHING_ERROR Then
            resMsg = "ERROR.(" & resultInfo.result.ToString & ":" & My.Resources.COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND & ")" & vbNewLine
        ElseIf resultInfo.result = clsComServiceReturnCode.RETURN_TIMEOUT_ERROR Then
            resMsg = "ERROR.(" & resultInfo.result.ToString & ":" & resultInfo.errMsg & ")" & vbNewLine
        ElseIf resultInfo.result = clsComServiceReturnCode.RETURN_COMMAND_ERROR Then
            resMsg = "ERROR.(" & resultInfo.result.ToString & ":" & resultInfo.errMsg & ")" & vbNewLine
        Else
            resMsg = "ERROR.(" & resultInfo.result.ToString & ":" & My.Resources.COMMON_MSG_ERR_SERIAL_COM & ")" & vbNewLine
        End If

        sendMessage(frm, resMsg)
    End Sub

    ''' <summary>
    ''' コマンド完了メッセージを遠隔操作用クライアントに送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub sendCompleteMessage(ByVal frm As frmMainteApp)
        ' Sent last in every successful command sequence in this class part.
        Dim resMsg As String = My.Resources.REMOTE_MSG_INFO_COMMAND_END & vbNewLine

        sendMessage(frm, resMsg)
    End Sub

#Region "録画処理"
    ''' <summary>
    ''' 録画プロセスの停止処理(WebSocket受信、画像転送及びチャット内で使用する予定)
    ''' </summary>
    ''' <param name="isRecording">録画中フラグ</param>
    ''' <remarks>
    ''' 録画を中断する場合、録画ファイルの無いところにアップロードエラーが表示される為、
    ''' そのハンドリングを当関数に追加する。
    ''' </remarks>
    Private Sub stopRecProcess(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)
        ' With isRecording False nothing happens, so callers may call this without checking. When
        ' recording, the stop always requests upload.
        If isRecording Then
            stopRec(frm, True)
        End If
    End Sub

    ''' <summary>
    ''' 録画開始処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="recTime">録画時間(ミリ秒)</param>
    ''' <remarks></remarks>
    Private Sub beginRec(ByVal frm As frmMainteApp, Optional ByVal recTime As Integer = 60000)
        ' The file is named from the current time to the second using the yyyy_MM_dd_HHmmss
        ' pattern, so two calls within the same second produce the same path. stopRec later reads
        ' this field to find the file.
        recFilePath = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, DateTime.Now.ToString("yyyy_MM_dd_HHmmss") & ".avi")

        ' 録画用のパラメータオブジェクト生成
        Dim params As New recordingInfo
        params.form = frm
        params.recordingFilePath = recFilePath
        params.recordingTime = recTime

        ' 録画用のスレッド実行
        If trd Is Nothing OrElse trd.ThreadState = System.Threading.ThreadState.Stopped Then
            ' A thread is created only when none exists or the previous one has stopped, so a
            ' second call during a recording does not start a parallel one. Setting IsBackground
            ' means this thread does not keep the process alive on exit.
            trd = New System.Threading.Thread(AddressOf startRecording)
            trd.IsBackground = True 'バックグラウンドスレッドに設定
            trd.Start(params)
        End If

        '録画が開始されるまで短時間Sleepする
        'ここでWakeupしても、startRecording内のStartRecordMovieを実行する時間が欲しい為・・。
        'DsImageCaptureクラス内である程度のウェイトを入れれば解消できそう。
        System.Threading.Thread.Sleep(1000)

        '録画中に自動発行コマンドを極力出さないようにする
        '録画中のコマンド送信を許可する場合、関数の入れ違いの可能性を十分に検討する必要あり
        commonLogic.sendDummyCommand()
    End Sub

    ''' <summary>
    ''' 録画終了処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="uploadFlg">録画ファイルをアップロードするか否か</param>
    ''' <remarks></remarks>
    Private Sub stopRec(ByVal frm As frmMainteApp, Optional ByVal uploadFlg As Boolean = True, Optional ByVal completeMessage As String = "")
        ' Signals the recording thread through recStop and waits up to 10 seconds for it to end.
        ' Then, if uploadFlg is True, it copies the file to a fixed name, hands it to the remote
        ' service and notifies the client. trd is joined without a Nothing check, so beginRec must
        ' have run first.
        Dim tmp As String = ""

        Try
            ' 録画停止イベントの設定
            System.Threading.Thread.Sleep(1000)
            ' startRecording polls this flag. The one-second sleep before it lets recording
            ' continue about one more second before the stop is seen.
            recStop = True
            ' Join returns False if the thread is still running after 10000 ms, and that result
            ' decides between upload and the exception below.
            Dim recThreadResult As Boolean = trd.Join(10000)

            Dim dstFile As String
            ' Exiting here still runs the Finally block, so the dummy command is sent even without
            ' an upload.
            If Not uploadFlg Then
                Exit Sub
            End If

            ' The thread must have ended in time and the file must exist. Otherwise an
            ' ApplicationException carrying both values is thrown and passed on to the caller.
            If recThreadResult AndAlso IO.File.Exists(recFilePath) Then

                ' 遠隔操作用サーバにコピーする
                dstFile = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, "SplicerMaintenance.avi")
                ' The fixed destination name is reused on every upload. The old copy is deleted
                ' first because File.Copy without overwrite fails when the target already exists.
                IO.File.Delete(dstFile)
                ' Waits until the recording file is no longer reported as in use before copying.
                checkFileAccess(recFilePath)
                System.IO.File.Copy(recFilePath, dstFile)
                remoteServiceHelper.clientInfo(frm, dstFile)
                ' The timestamped source is deleted only after the remote service has been given
                ' the copy.
                IO.File.Delete(recFilePath)

                ' 遠隔操作用クライアントに通知する
                tmp = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD & " : " & IO.Path.GetFileName(dstFile) & vbNewLine
                sendMessage(frm, tmp)

                'メッセージ結合
                Dim uploadCompleteMessage As String = My.Resources.REMOTE_MSG_INFO_COMMANDSET_UPLOAD_RECORDING_FILE

                ' A caller-supplied message is shown above the standard upload text in the same
                ' popup.
                If completeMessage <> "" Then
                    uploadCompleteMessage = completeMessage & vbNewLine & uploadCompleteMessage
                End If

                remoteServiceHelper.sendClientInfoPopupMessage(frm, uploadCompleteMessage)
            Else
                Throw New ApplicationException("録画スレッドの結果:" & recThreadResult.ToString & " 録画ファイル存在有無:" & IO.File.Exists(recFilePath).ToString)
            End If
        Catch ex As Exception
            ' Rethrown unchanged so the caller sees the failure; the Finally block still runs.
            Throw
        Finally
            '録画後に自動発行コマンドを極力出さないようにする
            commonLogic.sendDummyCommand()
        End Try
    End Sub

    ''' <summary>
    ''' 録画中断
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub pauseRec(ByVal frm As frmMainteApp)
        ' startRecording reads this flag and stops its stopwatch, so paused time does not count
        ' toward the recording length.
        recPause = True

        dShowLibLogic.pauseRecording(frm)
    End Sub

    ''' <summary>
    ''' 録画再開
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub restartRec(ByVal frm As frmMainteApp)
        ' Clearing the flag lets startRecording restart its stopwatch on its next pass.
        recPause = False

        dShowLibLogic.restartRecording(frm)
    End Sub

    ''' <summary>
    ''' 録画時間待ち
    ''' </summary>
    ''' <param name="param">パラメータオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub startRecording(ByVal param As Object)

        ' Runs on the background thread started by beginRec and receives a recordingInfo object.
        ' It loops until recStop is set or the unpaused elapsed time exceeds recordingTime. For
        ' example, with 60000 ms and one 10-second pause, recording ends about 70 seconds after it
        ' began.
        Dim params As recordingInfo = DirectCast(param, recordingInfo)

        '録画時間(既定は60秒)
        Dim sw As New Stopwatch

        ' Reset at thread start so a stop flag left over from the previous recording does not end
        ' this one at once.
        recStop = False

        Try
            dShowLibLogic.startRecording(params.form, params.recordingFilePath)

            params.form.monitorRemoteControl.dispRecStart()

            sw.Start()
            Do
                If recStop Then
                    '録画を停止する
                    Exit Do
                ElseIf sw.ElapsedMilliseconds > params.recordingTime Then
                    '内部タイマが規定値を超えた場合も録画を停止する
                    Exit Do
                Else
                    ' The stopwatch stops while paused and restarts afterwards, so only recorded
                    ' time is measured.
                    If recPause Then
                        '録画を一時停止する
                        sw.Stop()
                    Else
                        '録画中
                        If Not sw.IsRunning Then
                            sw.Start()
                        End If
                    End If
                End If
            Loop

            sw.Stop()

        Catch ex As Exception

            pbLogWriter.writeError(ex)
        Finally
            ' Runs even after an exception: capture is stopped, the monitor shows recording
            ' stopped, and capture starts again, so the preview keeps running after each
            ' recording.
            dShowLibLogic.stopCapture(params.form)

            params.form.monitorRemoteControl.dispRecStop()

            dShowLibLogic.startCapture(params.form)

            sw = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' ポップアップメッセージを送信する.
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub sendPopUpMessage(ByVal frm As frmMainteApp, ByVal message As String)
        '　ポップアップメッセージを送信する(記録ボタン実行完了通知等、内部処理完了時にポップアップ表示)
        remoteServiceHelper.sendClientInfoPopupMessage(frm, "" & message & "" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE)
    End Sub

    ''' <summary>
    ''' ファイルが使われている状態から解放されるまで待機する
    ''' </summary>
    ''' <param name="filePath">対象ファイル</param>
    ''' <remarks></remarks>
    Private Sub checkFileAccess(ByVal filePath As String)
        ' Polls modUtil.CheckFileUsing once a second until it reports False or the elapsed time
        ' exceeds WAITING_FILE_CHECK_MAX. It returns in either case without saying which, so the
        ' caller goes on to copy even if the file is still in use. The elapsed time is logged.
        Dim sw As New Stopwatch
        Dim rtn As Boolean = False
        sw.Start()
        Do
            rtn = modUtil.CheckFileUsing(filePath)
            If Not rtn Then
                Exit Do
            End If

            If sw.ElapsedMilliseconds > WAITING_FILE_CHECK_MAX Then
                Exit Do
            End If

            System.Threading.Thread.Sleep(1000)
        Loop

        pbLogWriter.writeDebug("ファイル使用中チェック経過時間：" & sw.ElapsedMilliseconds.ToString & "[ms]")
    End Sub
#End Region

    Private Function sendAT3Command(ByVal frm As frmMainteApp) As Boolean
        ' Sends AT3 once and returns True for a reply starting with "AT3E00". For multi-core or
        ' small splicer types, any other reply text is also treated as success with an OK line;
        ' for other types it is reported as an error and False is returned. A communication
        ' failure returns False.
        Dim result As Boolean = False
        Dim cmdResInfo As clsCmdResInfo = Nothing
        Dim resText As String = ""

        cmdResInfo = comServiceHelper.doCommand("AT3", Nothing, Nothing, Nothing, Nothing, "0")
        resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
        If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            If resText.StartsWith("AT3E00") Then
                sendOkMessage(frm)
                result = True
            ElseIf fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) OrElse fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                '【T58対応】
                'FWエラーコード「AT3E100」(エラー内容：「Eries MemoryAdder is not attach.」)を検知した場合でも
                'T58の場合はステータス要求コマンド「AT3」の実行成功でコマンドレスポンスを継続する。
                '通知メッセージの表示と実行結果の表示は行うことに留意する。
                sendOkMessage(frm)
                result = True
            Else
                sendErrorMessage(frm, resText)
            End If
        Else
            sendComErrorMessage(frm, cmdResInfo)
        End If

        Return result
    End Function

    Private Function sendAT3Command_t72c(ByVal frm As frmMainteApp) As Boolean
        ' Like sendAT3Command but without the type check. Besides the "AT3E00" prefix, only the
        ' exact reply "AT3E017000" is also accepted.
        Dim result As Boolean = False
        Dim cmdResInfo As clsCmdResInfo = Nothing
        Dim resText As String = ""

        cmdResInfo = comServiceHelper.doCommand("AT3", Nothing, Nothing, Nothing, Nothing, "0")
        resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
        If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            If resText.StartsWith("AT3E00") OrElse resText = "AT3E017000" Then
                sendOkMessage(frm)
                result = True
            Else
                sendErrorMessage(frm, resText)
            End If
        Else
            sendComErrorMessage(frm, cmdResInfo)
        End If

        Return result
    End Function

    Private Function sendAT3Command_t72m(ByVal frm As frmMainteApp) As Boolean
        ' Same as sendAT3Command_t72c, except the extra accepted reply is exactly "AT3E01700", one
        ' character shorter. It is compared by equality, not as a prefix.
        Dim result As Boolean = False
        Dim cmdResInfo As clsCmdResInfo = Nothing
        Dim resText As String = ""

        cmdResInfo = comServiceHelper.doCommand("AT3", Nothing, Nothing, Nothing, Nothing, "0")
        resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
        If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            If resText.StartsWith("AT3E00") OrElse resText = "AT3E01700" Then
                sendOkMessage(frm)
                result = True
            Else
                sendErrorMessage(frm, resText)
            End If
        Else
            sendComErrorMessage(frm, cmdResInfo)
        End If

        Return result
    End Function

    Private Function sendAT3CommandLoop(ByVal frm As frmMainteApp, ByVal stopStatusBeforeArcing As Boolean) As Boolean
        ' Sends AT3 up to 10 times, repeating only while the reply starts with "AT3E01" and
        ' commonLogic.checkErrorCodeForAT1 accepts the code after that prefix. It returns True
        ' only when an "AT3E00" reply arrives and, if stopStatusBeforeArcing is True, the
        ' follow-up sendAT3Command also succeeds.
        Dim result As Boolean = False
        Dim cmdResInfo As clsCmdResInfo = Nothing
        Dim resText As String = ""
        Dim loopCount As Integer = 0
        Dim isArcing As Boolean = False

        Do
            isArcing = False
            cmdResInfo = comServiceHelper.doCommand("AT3", Nothing, Nothing, Nothing, Nothing, "0")
            resText = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' With stopStatusBeforeArcing True, a second AT3 goes out through sendAT3Command,
                ' so the client may see two OK lines and the result is that call's result.
                If resText.StartsWith("AT3E00") Then
                    sendOkMessage(frm)
                    If Not stopStatusBeforeArcing Then
                        '放電の最終結果(失敗)を最後に通知する場合は以降の処理せず抜ける
                        result = True
                    Else
                        ' 実行中ステータスとなった場合は、再度ステータス取得を試みる
                        result = sendAT3Command(frm)
                    End If
                ElseIf resText.StartsWith("AT3E01") Then
                    sendErrorMessage(frm, resText)

                    ' Removing the prefix leaves the code, e.g. "AT3E017000" yields "7000".
                    Dim errCode As String = resText.Replace("AT3E01", "")
                    If commonLogic.checkErrorCodeForAT1(errCode) Then
                        '放電失敗時
                        isArcing = True
                    End If
                Else
                    '放電状況以外はそのまま通知するだけ
                    sendErrorMessage(frm, resText)
                End If
            Else
                sendComErrorMessage(frm, cmdResInfo)
            End If

            ' Counts every attempt. After the tenth the loop ends, and since no "AT3E00" reply was
            ' seen, result is still False.
            loopCount += 1
            If loopCount >= 10 Then Exit Do
        Loop While (isArcing)

        Return result
    End Function

End Class
