' Runs fixed maintenance sequences on the connected device: a trial operation, a pixel-defect
' check, image processing with a model variant, and a self inspection gated by model type and
' firmware version. Each sequence sends command strings through comServiceHelper.doCommand, one at
' a time. Each step checks that the transport result is OK and that the reply carries the expected
' header, then reports through sendOkMessage, sendErrorMessage or sendComErrorMessage. On a failed
' step the sequence calls stopRecProcess with isRecording and returns at once. When isRecording is
' True, beginRec opens a recording before the device commands and stopRec with True closes it
' after the last one; each Catch logs the exception, calls stopRec with False and sends an
' EXCEPTION line. Order within a sequence matters, because later commands reuse values read by
' earlier ones and recording calls must stay paired.
Imports System.IO


Partial Public Class clsCommandSet

    ' Self Inspection disable version

    ''' <summary>
    ''' トライアルオペレーション
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub trialOperation_t72c(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '-----------------------------------------------------------
        ' 正常処理の場合（エラーが発生した場合、処理の最後に終了
        ' メッセージを送信すること）
        '-----------------------------------------------------------
        Const TIMEOVER As Integer = 60000

        ' resValue holds the reply of the most recent command with CR and LF removed, so each
        ' StartsWith test sees one line; every step overwrites it.
        Dim resValue As String = ""
        Dim sendMessage As String = ""
        Dim kind As String = ""

        Try

            ' The progress-bar label is the remote-control tag joined to the trial-operation text,
            ' the same resource that heads the start message below.
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION)

            ' ***************************************************
            '  開始メッセージ送信
            ' ***************************************************
            If isRecording = True Then
                ' Example: with isRecording True, kind is the operation text, a space, the
                ' recording text and CRLF; with False, the space and recording text are left out.
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION & vbCrLf
            End If
            ' The start message goes out before the first prompt and before any device command, so
            ' the remote side sees the operation begin even if the first command fails.
            Me.sendComandStartMessage(frm, kind)

            ' ***************************************************
            '  ファイバセット
            ' ***************************************************
            '  メッセージ送信
            kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER & ")" & vbCrLf
            ' The prompt text is mirrored to the remote side as '<message box>(<not set fiber>)'
            ' plus CRLF before the local box is shown, so the remote log holds the same prompt the
            ' operator sees.
            Me.sendMessage(frm, kind)
            '  メッセージ
            common.modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            '  録画中の場合、録画を開始
            If isRecording = True Then
                '  録画の開始
                Me.beginRec(frm, TIMEOVER)
            End If

            ' コマンド制御
            Dim cmdResInfo As com_service.clsCmdResInfo = Me.comServiceHelper.doCommand("AA031500", Nothing, Nothing, Nothing, Nothing, "0")
            ' This is the first device command, issued after the first prompt returns and, when
            ' recording, after beginRec. A reply of 'AA03E00' plus CRLF becomes 'AA03E00' here and
            ' passes the prefix test; any other text goes to sendErrorMessage as the NG case.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("AA03E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    ' Both failure paths report first, then hand isRecording to stopRecProcess and
                    ' return, so no pause, later command, upload or complete message follows.
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                ' When result is not OK, the reply text is never inspected; sendComErrorMessage
                ' gets the whole cmdResInfo object instead of resValue.
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  録画一時停止
            ' ***************************************************
            '  録画中の場合、録画を一時停止
            If isRecording = True Then
                ' pauseRec here and restartRec after the second prompt test the same isRecording
                ' flag, so they are always called as a pair; moving one without the other breaks
                ' that pairing.
                Me.pauseRec(frm)
            End If

            ' ***************************************************
            '  ファイバセット
            ' ***************************************************
            '  メッセージ
            sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & vbCrLf
            ' The second prompt is mirrored in the same '<message box>(<text>)' form as the first,
            ' this time with the set-fiber text, before the local box appears.
            Me.sendMessage(frm, sendMessage)
            common.modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

            '  録画中の場合、録画を再開
            If isRecording = True Then
                '  録画の再開
                Me.restartRec(frm)
            End If

            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("AA031505", Nothing, Nothing, Nothing, Nothing, "0")
            ' AA031505 is judged by the same AA03E00 prefix as AA031500, so both command steps
            ' share one success rule.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("AA03E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    ' The recording was resumed just above, so a failure here ends it through
                    ' stopRecProcess, exactly as in the first command step.
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM171", Nothing, Nothing, Nothing, Nothing, "0")
            ' MM171 follows directly without a prompt, and its reply must begin with MM17E00
            ' instead of the AA03 header.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM17E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  録画終了
            ' ***************************************************
            '  録画中の場合、録画を停止
            If isRecording = True Then
                '  録画の停止
                Me.stopRec(frm, True, "")
            End If

            ' ***************************************************
            '  サーバーへアップロード
            ' ***************************************************
            '  結果をアップロード

            If frm.is502S Then
                ' The recording was already stopped with True just above, so none of the three
                ' upload steps calls stopRecProcess on failure. The path requested depends only on
                ' is502S: 502S fetches its file under inspection_data, and every other model
                ' fetches the InspectS file. The command text is FT110 followed directly by the
                ' path.
                cmdResInfo = Me.comServiceHelper.doCommand("FT110inspection_data/InspectionData.bin", Nothing, Nothing, Nothing, Nothing, "0")
            Else
                cmdResInfo = Me.comServiceHelper.doCommand("FT110InspectS.bin", Nothing, Nothing, Nothing, Nothing, "0")
            End If

            ' The data file and both images share the FT11E00 success prefix, checked on the reply
            ' with line breaks removed.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.StartsWith("FT11E00") Then
                    sendOkMessage(frm)

                    ' BIN -> CSV 変換
                    Dim bfilename As String = Path.GetFileNameWithoutExtension(cmdResInfo.resFileName) & ".csv"
                    ' The CSV name keeps the base name of resFileName and swaps the extension. For
                    ' example, a resFileName of 'InspectS.bin' gives 'InspectS.csv', placed in the
                    ' fixed temp folder from the settings.
                    Dim cFileFullPath As String = Path.Combine(Me.settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, bfilename)
                    If frm.is502S Then
                        ' The converter choice has three branches while the fetch above has two. A
                        ' Z2CPlus model fetched the InspectS file but converts it with the z2cp
                        ' converter, and any model that is neither 502S nor Z2CPlus uses the t72c
                        ' converter. is502S is tested first, so it wins if both flags are set.
                        Me.commonLogic.convertInspectToCsv_t502s(cmdResInfo.resData, cFileFullPath)
                    ElseIf frm.isZ2CPlus Then
                        Me.commonLogic.convertInspectToCsv_z2cp(cmdResInfo.resData, cFileFullPath)
                    Else
                        Me.commonLogic.convertInspectToCsv_t72c(cmdResInfo.resData, cFileFullPath)
                    End If
                    ' クライアントへファイルを送信する
                    Me.remoteServiceHelper.clientInfo(frm, bfilename, File.ReadAllBytes(cFileFullPath))

                    ' The client received the CSV bytes read back from cFileFullPath, not the raw
                    ' resData, so the converter must have finished writing that file first. The
                    ' notice line names only the CSV file name, not the temp folder.
                    sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD & " : " & bfilename & vbCrLf
                    Me.sendMessage(frm, sendMessage)

                Else

                    ' 戻り値がNGの場合、エラー表示を行う
                    sendErrorMessage(frm, resValue)
                    ' An NG reply or transport failure during an upload returns without the pop-up
                    ' or the complete message; the recording is already closed, so nothing else
                    ' needs undoing.
                    Exit Sub
                End If
            Else
                ' データの送受信中にエラーとなった場合、終了する
                sendComErrorMessage(frm, cmdResInfo)
                Exit Sub
            End If

            ' 優軸画像を転送
            If frm.is502S Then
                ' The x image is fetched as InspectionData_x.bmp on 502S and InspectS1x.bmp
                ' otherwise. Its resData is forwarded unchanged, with no conversion step.
                cmdResInfo = Me.comServiceHelper.doCommand("FT110inspection_data/InspectionData_x.bmp", Nothing, Nothing, Nothing, Nothing, "0")
            Else
                cmdResInfo = Me.comServiceHelper.doCommand("FT110InspectS1x.bmp", Nothing, Nothing, Nothing, Nothing, "0")
            End If
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.StartsWith("FT11E00") Then
                    sendOkMessage(frm)
                    ' クライアントへファイルを送信する
                    Me.remoteServiceHelper.clientInfo(frm, cmdResInfo.resFileName, cmdResInfo.resData)
                    ' clientInfo above received resFileName exactly as returned, while this notice
                    ' uses Path.GetFileName of it. Any directory part the returned name carries is
                    ' therefore dropped only from the message.
                    sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD & " : " & Path.GetFileName(cmdResInfo.resFileName) & vbCrLf
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' 戻り値がNGの場合、エラー表示を行う
                    sendErrorMessage(frm, resValue)
                    Exit Sub
                End If

            Else
                ' データの送受信中にエラーとなった場合、終了する
                sendComErrorMessage(frm, cmdResInfo)
                Exit Sub
            End If

            ' 優軸画像を転送
            If frm.is502S Then
                ' The y image counterpart is handled exactly like the x image and runs only after
                ' the x image step succeeded.
                cmdResInfo = Me.comServiceHelper.doCommand("FT110inspection_data/InspectionData_y.bmp", Nothing, Nothing, Nothing, Nothing, "0")
            Else
                cmdResInfo = Me.comServiceHelper.doCommand("FT110InspectS1y.bmp", Nothing, Nothing, Nothing, Nothing, "0")
            End If
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.StartsWith("FT11E00") Then
                    sendOkMessage(frm)
                    ' クライアントへファイルを送信する
                    Me.remoteServiceHelper.clientInfo(frm, cmdResInfo.resFileName, cmdResInfo.resData)
                    sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD & " : " & Path.GetFileName(cmdResInfo.resFileName) & vbCrLf
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' 戻り値がNGの場合、エラー表示を行う
                    sendErrorMessage(frm, resValue)
                    Exit Sub
                End If

            Else
                ' データの送受信中にエラーとなった場合、終了する
                sendComErrorMessage(frm, cmdResInfo)
                Exit Sub
            End If
            ' This point is reached only when every command and all three uploads succeeded. The
            ' pop-up names the trial operation and comes before the final complete message.
            sendPopUpMessage(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION)

            ' ***************************************************
            '  終了メッセージ送信
            ' ***************************************************
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            ' This block logs the exception, stops a recording in progress without upload and
            ' sends the EXCEPTION line; no complete message is sent.
            pbLogWriter.writeError(ex)
            ' The test uses isRecording alone, so stopRec with False is called whenever recording
            ' was requested, wherever in the Try block the exception arose.
            If isRecording Then
                Me.stopRec(frm, False, "")
            End If
            sendMessage = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, sendMessage)
        End Try
    End Sub

    ''' <summary>
    ''' トライアルオペレーション(T-72M)
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub trialOperation_t72m(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)
        ' T-72Mはトライアルオペレーションはないのでアウト
        sendOkMessage(frm)
    End Sub

    ''' <summary>
    ''' 画素欠陥
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub pixelDefect(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '-----------------------------------------------------------
        ' 正常処理の場合（エラーが発生した場合、処理の最後に終了
        ' メッセージを送信すること）
        '-----------------------------------------------------------
        Const TIMEOVER As Integer = 60000

        ' Unlike the other sequences, resValue keeps its line breaks on the success paths here,
        ' because the value lines after the reply header are forwarded to the remote side.
        Dim resValue As String = ""
        Dim sendMessage As String = ""
        Dim kind As String = ""

        Try

            ' The progress-bar label is built from the same pixel-defect resource that heads the
            ' start message.
            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_PIXEL_DEFECT)

            ' ***************************************************
            '  開始メッセージ送信
            ' ***************************************************
            If isRecording = True Then
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_PIXEL_DEFECT & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_PIXEL_DEFECT & vbCrLf
            End If
            ' The start message is sent before beginRec. Recording then opens ahead of the first
            ' device command, so all four LED steps fall inside it.
            Me.sendComandStartMessage(frm, kind)

            ' ***************************************************
            '  録画開始
            ' ***************************************************
            '  録画中の場合、録画を開始
            If isRecording = True Then
                '  録画の開始
                Me.beginRec(frm, TIMEOVER)
            End If

            ' ***************************************************
            '  画素欠陥【発光確認　Y(MAX) サーボ OFF】（左右同時）
            ' ***************************************************
            sendMessage = "Y (LED-MAX) :" & vbCrLf
            ' Each of the four steps first sends a label line such as 'Y (LED-MAX) :' plus CRLF,
            ' so the OK or ERROR block that follows sits under its own label in the message
            ' stream.
            Me.sendMessage(frm, sendMessage)

            ' コマンド制御
            Dim cmdResInfo As com_service.clsCmdResInfo = Me.comServiceHelper.doCommand("MM2701230", Nothing, Nothing, Nothing, Nothing, "0")
            ' The raw resText is kept, because the reply may span several lines and is searched by
            ' substring instead of tested by prefix.
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' Contains is used, not StartsWith, so the header may sit anywhere in the reply,
                ' and MM27E00 is tested before MM27E01. Example: 'MM27E00' CRLF '0.001, 0.005,
                ' 0.999, ' CRLF becomes 'OK.' CRLF followed by the value line with its trailing
                ' CRLF.
                If resValue.Contains("MM27E00") Then
                    resValue = resValue.Replace("MM27E00" & vbCrLf, "")
                    sendMessage = "OK." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                ElseIf resValue.Contains("MM27E01") Then
                    ' An MM27E01 reply is reported as 'ERROR.' plus its remaining lines but does
                    ' not end the sequence. There is no stopRecProcess and no Exit Sub, so the
                    ' next step still runs and the complete message is still sent.
                    resValue = resValue.Replace("MM27E01" & vbCrLf, "")
                    sendMessage = "ERROR." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    resValue = resValue.Replace(vbCr, "").Replace(vbLf, "")

                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    ' Only a reply containing neither MM27E00 nor MM27E01 counts as NG. Its CR and
                    ' LF are removed just above, so sendErrorMessage receives a single line.
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画素欠陥【サーボ ON】（左右同時）
            ' ***************************************************
            sendMessage = "Y (LED-OFF) :" & vbCrLf
            ' The Y (LED-OFF) step sends MM2700050 and applies the same three-way reply rule as
            ' the Y (LED-MAX) step.
            Me.sendMessage(frm, sendMessage)

            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM2700050", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.Contains("MM27E00") Then
                    ' Replace removes every occurrence of 'MM27E00' followed by CRLF, not only the
                    ' first. A header that is not followed by CRLF stays in the forwarded text.
                    resValue = resValue.Replace("MM27E00" & vbCrLf, "")
                    sendMessage = "OK." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                ElseIf resValue.Contains("MM27E01") Then
                    resValue = resValue.Replace("MM27E01" & vbCrLf, "")
                    sendMessage = "ERROR." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    resValue = resValue.Replace(vbCr, "").Replace(vbLf, "")

                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画素欠陥【発光確認　X(MAX) サーボ OFF】（左右同時）
            ' ***************************************************
            sendMessage = "X (LED-MAX) :" & vbCrLf
            ' The X pair follows the Y pair in the same order, MAX then OFF, using MM2711230 and
            ' MM2710050.
            Me.sendMessage(frm, sendMessage)

            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM2711230", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.Contains("MM27E00") Then
                    resValue = resValue.Replace("MM27E00" & vbCrLf, "")
                    sendMessage = "OK." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                ElseIf resValue.Contains("MM27E01") Then
                    resValue = resValue.Replace("MM27E01" & vbCrLf, "")
                    sendMessage = "ERROR." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    resValue = resValue.Replace(vbCr, "").Replace(vbLf, "")

                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画素欠陥【サーボ ON】（左右同時）
            ' ***************************************************
            sendMessage = "X (LED-OFF) :" & vbCrLf
            ' This is the last of the four LED steps; once it passes, the recording is closed with
            ' True and the complete message is sent.
            Me.sendMessage(frm, sendMessage)

            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM2710050", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.Contains("MM27E00") Then
                    resValue = resValue.Replace("MM27E00" & vbCrLf, "")
                    sendMessage = "OK." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                ElseIf resValue.Contains("MM27E01") Then
                    resValue = resValue.Replace("MM27E01" & vbCrLf, "")
                    sendMessage = "ERROR." & vbCrLf & resValue
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    resValue = resValue.Replace(vbCr, "").Replace(vbLf, "")

                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  録画終了
            ' ***************************************************
            '  録画中の場合、録画を停止
            If isRecording = True Then
                '  録画の停止
                Me.stopRec(frm, True, "")
            End If

            ' ***************************************************
            '  終了メッセージ送信
            ' ***************************************************
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            ' The exception handling matches the other sequences: log the error, call stopRec with
            ' False when recording was requested, send EXCEPTION plus CRLF, and send no complete
            ' message.
            pbLogWriter.writeError(ex)
            If isRecording Then
                Me.stopRec(frm, False, "")
            End If
            sendMessage = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, sendMessage)
        End Try
    End Sub

    ''' <summary>
    ''' 画像処理
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub imageProcessing(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '-----------------------------------------------------------
        ' 正常処理の場合（エラーが発生した場合、処理の最後に終了
        ' メッセージを送信すること）
        '-----------------------------------------------------------
        Const TIMEOVER As Integer = 60000

        ' resValue is stripped of CR and LF for the prefix-checked steps but left raw for the two
        ' MM65 steps further down.
        Dim resValue As String = ""
        ' lMaxValue and rMaxValue carry reply text from the IP00 queries into the MM65 commands,
        ' so the queries must run first. Both start empty.
        Dim lMaxValue As String = ""
        Dim rMaxValue As String = ""
        Dim sendMessage As String = ""
        Dim kind As String = ""

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING)

            ' ***************************************************
            '  開始メッセージ送信
            ' ***************************************************
            If isRecording = True Then
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING & vbCrLf
            End If
            Me.sendComandStartMessage(frm, kind)

            ' ***************************************************
            '  録画開始
            ' ***************************************************
            '  録画中の場合、録画を開始
            If isRecording = True Then
                '  録画の開始
                Me.beginRec(frm, TIMEOVER)
            End If

            ' ***************************************************
            '  画像処理【放電実施】
            ' ***************************************************
            ' コマンド制御
            Dim cmdResInfo As com_service.clsCmdResInfo = Me.comServiceHelper.doCommand("MM170", Nothing, Nothing, Nothing, Nothing, "0")
            ' MM170 must be acknowledged with MM17E00 before either IP00 query is issued;
            ' otherwise the sequence stops here.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM17E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【Y軸放電データ取得（MAX値）】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("IP0000", Nothing, Nothing, Nothing, Nothing, "0")
            ' The IP0000 query, under the Y-axis header, supplies rMaxValue.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("IP00E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                    ' Replace removes every 'IP00E00' in the line. For example, the reply
                    ' 'IP00E00123' leaves rMaxValue = '123', already free of line breaks.
                    rMaxValue = resValue.Replace("IP00E00", "")
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【X軸放電データ取得（MAX値）】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("IP0010", Nothing, Nothing, Nothing, Nothing, "0")
            ' The IP0010 query, under the X-axis header, also succeeds on the IP00E00 prefix, and
            ' its value goes into lMaxValue.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("IP00E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                    ' Example: the reply 'IP00E00456' gives lMaxValue = '456'.
                    lMaxValue = resValue.Replace("IP00E00", "")
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【放電終了】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM999", Nothing, Nothing, Nothing, Nothing, "0")
            ' The MM999 step is accepted on the shorter prefix MM999E0.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM999E0") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【放電実行】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM180", Nothing, Nothing, Nothing, Nothing, "0")
            ' MM180 must be confirmed with MM18E00 before the first MM65 command is sent.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM18E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【Y軸モータ印加電流値セット】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM65" & lMaxValue, Nothing, Nothing, Nothing, Nothing, "0")
            ' The command is 'MM65' joined directly to lMaxValue, the value read by IP0010; with
            ' lMaxValue '456' the text is 'MM65456'. A reply of bare 'IP00E00' would leave the
            ' value empty and send just 'MM65'.
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                ' Contains accepts MM65E0 anywhere, but the header is removed only where CRLF
                ' follows it; otherwise the whole reply follows 'OK.'. The NG branch passes the
                ' reply with its line breaks to sendErrorMessage.
                If resValue.Contains("MM65E0") Then
                    sendMessage = "OK." & vbCrLf & resValue.Replace("MM65E0" & vbCrLf, "")
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【放電実行】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM181", Nothing, Nothing, Nothing, Nothing, "0")
            ' MM181 is accepted with the same MM18E00 prefix as MM180.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM18E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【X軸モータ印加電流値セット】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM65" & rMaxValue, Nothing, Nothing, Nothing, Nothing, "0")
            ' The second MM65 command appends rMaxValue, the IP0000 value; with rMaxValue '123' it
            ' sends 'MM65123'. The two MM65 steps differ only in the appended value.
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.Contains("MM65E0") Then
                    sendMessage = "OK." & vbCrLf & resValue.Replace("MM65E0" & vbCrLf, "")
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  録画終了
            ' ***************************************************
            '  録画中の場合、録画を停止
            If isRecording = True Then
                '  録画の停止
                Me.stopRec(frm, True, "")
            End If

            ' ***************************************************
            '  終了メッセージ送信
            ' ***************************************************
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            ' On an exception, isRecording decides whether stopRec with False is called, and the
            ' EXCEPTION line replaces the complete message.
            pbLogWriter.writeError(ex)
            If isRecording Then
                Me.stopRec(frm, False, "")
            End If
            sendMessage = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, sendMessage)
        End Try
    End Sub

    ''' <summary>
    ''' 画像処理(T-72M)
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub imageProcessing_t72m(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '-----------------------------------------------------------
        ' 正常処理の場合（エラーが発生した場合、処理の最後に終了
        ' メッセージを送信すること）
        '-----------------------------------------------------------
        Const TIMEOVER As Integer = 60000

        ' The sequence, value flow and reply rules match imageProcessing; only the two
        ' current-setting commands carry an extra digit before the value.
        Dim resValue As String = ""
        Dim lMaxValue As String = ""
        Dim rMaxValue As String = ""
        Dim sendMessage As String = ""
        Dim kind As String = ""

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING)

            ' ***************************************************
            '  開始メッセージ送信
            ' ***************************************************
            If isRecording = True Then
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING & vbCrLf
            End If
            Me.sendComandStartMessage(frm, kind)

            ' ***************************************************
            '  録画開始
            ' ***************************************************
            '  録画中の場合、録画を開始
            If isRecording = True Then
                '  録画の開始
                Me.beginRec(frm, TIMEOVER)
            End If

            ' ***************************************************
            '  画像処理【放電実施】
            ' ***************************************************
            ' コマンド制御
            Dim cmdResInfo As com_service.clsCmdResInfo = Me.comServiceHelper.doCommand("MM170", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM17E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【Y軸放電データ取得（MAX値）】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("IP0000", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("IP00E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                    ' The same derivation as the base sequence: 'IP00E00123' gives rMaxValue =
                    ' '123'.
                    rMaxValue = resValue.Replace("IP00E00", "")
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【X軸放電データ取得（MAX値）】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("IP0010", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("IP00E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                    ' The IP0010 value again goes into lMaxValue, which feeds the first
                    ' current-setting command below.
                    lMaxValue = resValue.Replace("IP00E00", "")
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【放電終了】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM999", Nothing, Nothing, Nothing, Nothing, "0")
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("MM999E0") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If


            ' ***************************************************
            '  画像処理【Y軸モータ印加電流値セット】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM650" & lMaxValue, Nothing, Nothing, Nothing, Nothing, "0")
            ' The command is 'MM650' plus lMaxValue; with lMaxValue '456' it is 'MM650456'. The 0
            ' before the value is the only difference from imageProcessing at this step.
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.Contains("MM65E0") Then
                    sendMessage = "OK." & vbCrLf & resValue.Replace("MM65E0" & vbCrLf, "")
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  画像処理【X軸モータ印加電流値セット】
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("MM651" & rMaxValue, Nothing, Nothing, Nothing, Nothing, "0")
            ' The command is 'MM651' plus rMaxValue; with rMaxValue '123' it is 'MM651123'. The
            ' reply is judged by the same MM65E0 rule as the step above.
            resValue = cmdResInfo.resText

            '  コマンド制御結果
            '  コマンド受信していた（複数行想定：MM27E00\r\n0.001, 0.005, 0.999, \r\n
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                If resValue.Contains("MM65E0") Then
                    sendMessage = "OK." & vbCrLf & resValue.Replace("MM65E0" & vbCrLf, "")
                    Me.sendMessage(frm, sendMessage)

                Else
                    ' NG応答の場合、異常処理をする
                    ' 情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub

                End If
            Else
                ' コマンド受信を失敗していた
                ' 異常処理をする
                ' 情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  録画終了
            ' ***************************************************
            '  録画中の場合、録画を停止
            If isRecording = True Then
                '  録画の停止
                Me.stopRec(frm, True, "")
            End If

            ' ***************************************************
            '  終了メッセージ送信
            ' ***************************************************
            Me.sendCompleteMessage(frm)

        Catch ex As Exception
            ' The Catch block is identical to the other sequences, so a parse or transport
            ' exception anywhere above ends with EXCEPTION and no complete message.
            pbLogWriter.writeError(ex)
            If isRecording Then
                Me.stopRec(frm, False, "")
            End If
            sendMessage = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, sendMessage)
        End Try
    End Sub

    ''' <summary>
    ''' セルフインスペクション
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isRecording"></param>
    ''' <remarks></remarks>
    Private Sub selfInspection(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

        '-----------------------------------------------------------
        ' 正常処理の場合（エラーが発生した場合、処理の最後に終了
        ' メッセージを送信すること）
        '-----------------------------------------------------------
        Const TIMEOVER As Integer = 60000

        Dim resValue As String = ""
        Dim sendMessage As String = ""
        Dim kind As String = ""
        ' These model flags, together with the firmware string, decide whether the inspection may
        ' run at all; all three start False.
        Dim bMultiCore_ As Boolean = False
        Dim bSmall_ As Boolean = False
        Dim b71CPlus_ As Boolean = False

        Try

            frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION)

            ' ***************************************************
            '  開始メッセージ送信
            ' ***************************************************
            If isRecording = True Then
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & vbCrLf
            Else
                kind = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION & vbCrLf
            End If
            Me.sendComandStartMessage(frm, kind)


            'ファームウェアバージョンのチェック
            Dim fwString As String = Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion

            '1.00-01-a形式データのフォーマットをMainteApp型式に変換する
            If fwString.Length >= 5 Then
                ' Only the first five characters are compared, and shorter strings are used whole.
                ' Double.Parse with InvariantCulture reads '.' as the decimal point; text that is
                ' not a number throws, and the Catch turns that into the EXCEPTION line.
                fwString = fwString.Substring(0, 5)
            End If

            ' getConnectedFusionSplicerInfo is read once for the firmware string and once per
            ' flag, so all four reads assume the same connected device.
            bMultiCore_ = Me.fusionSplicerTypeLogic.isMultiCoreFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
            bSmall_ = Me.fusionSplicerTypeLogic.isSmallFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
            b71CPlus_ = Me.fusionSplicerTypeLogic.is71CPlusFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)

            ' A model that is none of 71CPlus, multi-core or small is rejected below the
            ' single-core constant. A multi-core model that is not small is rejected below the
            ' multi-core constant, and a small model is always rejected. A 71CPlus model that is
            ' neither multi-core nor small is never rejected, and AndAlso means its version is
            ' never parsed.
            If (Not (b71CPlus_ = True OrElse _
                     bMultiCore_ = True OrElse _
                     bSmall_ = True) AndAlso _
                Double.Parse(fwString, System.Globalization.CultureInfo.InvariantCulture) < SELFINSPECTION_DISNABLE_VERSION_SINGLE_CORE) OrElse _
               (bMultiCore_ = True AndAlso _
                bSmall_ = False AndAlso _
                Double.Parse(fwString, System.Globalization.CultureInfo.InvariantCulture) < SELFINSPECTION_DISNABLE_VERSION_MULTI_CORE) OrElse _
               bSmall_ = True Then

                '1.17#6より前のバージョンの場合、2.0版未満
                '1.16#5より前のバージョンの場合、2.3版以降

                'バージョンが古い場合の処理
                sendMessage = My.Resources.REMOTE_MSG_ERR_FIRMWARE_VERSION_NOT_SUPPORTED_COMMAND & vbCrLf
                ' The rejection text goes both to a client pop-up and to the message stream.
                Me.remoteServiceHelper.sendClientInfoPopupMessage(frm, sendMessage)
                Me.sendMessage(frm, sendMessage)

                ' This return comes before beginRec, so there is no recording to stop, and no
                ' sendCompleteMessage is sent.
                Exit Sub
            End If

            '#### << 2014/01/20 Multicore
            sendMessage = vbCrLf & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEADER & vbCrLf & vbCrLf
            ' The header is framed as CRLF, the header text, then two CRLFs, before recording
            ' starts and before the first check.
            Me.sendMessage(frm, sendMessage)
            '#### >> 2014/01/20 Multicore

            ' ***************************************************
            '  録画開始
            ' ***************************************************
            '  録画中の場合、録画を開始
            If isRecording = True Then
                '  録画の開始
                Me.beginRec(frm, TIMEOVER)
            End If

            ' ***************************************************
            '  セルフインスペクション　基板の種類
            ' ***************************************************
            ' コマンド制御
            Dim cmdResInfo As com_service.clsCmdResInfo = Me.comServiceHelper.doCommand("AA301", Nothing, Nothing, Nothing, Nothing, "0")
            ' Each of the four checks, AA301 to AA304, sends its label text without a trailing
            ' CRLF before its reply is judged. The OK or error report is sent directly after that
            ' label.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            '#### << 2014/01/20 Multicore
            sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_CIRCUIT_BOARD
            Me.sendMessage(frm, sendMessage)
            '#### >> 2014/01/20 Multicore

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("AA30E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    '#### << 2014/01/20 Multicore
                    If isRecording = True Then
                        ' When recording, an extra CRLF is sent after the error and before
                        ' stopRecProcess. The normal ending sends the same CRLF before stopRec, so
                        ' both recorded endings close with a line break.
                        sendMessage = vbCrLf
                        Me.sendMessage(frm, sendMessage)
                    End If
                    '#### >> 2014/01/20 Multicore
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                '#### << 2014/01/20 Multicore
                If isRecording = True Then
                    sendMessage = vbCrLf
                    Me.sendMessage(frm, sendMessage)
                End If
                '#### >> 2014/01/20 Multicore
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  セルフインスペクション　モータ軸
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("AA302", Nothing, Nothing, Nothing, Nothing, "0")
            ' AA302 uses the same AA30E00 prefix as AA301, and a failure here skips the remaining
            ' checks.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            '#### << 2014/01/20 Multicore
            sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_MOTOR
            Me.sendMessage(frm, sendMessage)
            '#### >> 2014/01/20 Multicore

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("AA30E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    '#### << 2014/01/20 Multicore
                    If isRecording = True Then
                        sendMessage = vbCrLf
                        Me.sendMessage(frm, sendMessage)
                    End If
                    '#### >> 2014/01/20 Multicore
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                '#### << 2014/01/20 Multicore
                If isRecording = True Then
                    sendMessage = vbCrLf
                    Me.sendMessage(frm, sendMessage)
                End If
                '#### >> 2014/01/20 Multicore
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If


            ' ***************************************************
            '  セルフインスペクション　光学系
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("AA303", Nothing, Nothing, Nothing, Nothing, "0")
            ' The AA303 check follows the same label, prefix and failure pattern as the two before
            ' it.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            '#### << 2014/01/20 Multicore
            sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_OPTICAL_SYSTEM
            Me.sendMessage(frm, sendMessage)
            '#### >> 2014/01/20 Multicore

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("AA30E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    '#### << 2014/01/20 Multicore
                    If isRecording = True Then
                        sendMessage = vbCrLf
                        Me.sendMessage(frm, sendMessage)
                    End If
                    '#### >> 2014/01/20 Multicore
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                '#### << 2014/01/20 Multicore
                If isRecording = True Then
                    sendMessage = vbCrLf
                    Me.sendMessage(frm, sendMessage)
                End If
                '#### >> 2014/01/20 Multicore
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If

            ' ***************************************************
            '  セルフインスペクション　ヒータ
            ' ***************************************************
            ' コマンド制御
            cmdResInfo = Me.comServiceHelper.doCommand("AA304", Nothing, Nothing, Nothing, Nothing, "0")
            ' AA304 is the last check; only when it passes does control reach the recording stop
            ' below.
            resValue = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
            '#### << 2014/01/20 Multicore
            sendMessage = My.Resources.REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEATER
            Me.sendMessage(frm, sendMessage)
            '#### >> 2014/01/20 Multicore

            ' コマンド制御結果
            '  コマンド受信していた
            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                '      OK応答の場合、正常処理を継続する
                If resValue.StartsWith("AA30E00") Then

                    '          情報文字列生成
                    Me.sendOkMessage(frm)
                Else

                    '          NG応答の場合、異常処理をする
                    '          情報文字列生成
                    Me.sendErrorMessage(frm, resValue)
                    '#### << 2014/01/20 Multicore
                    If isRecording = True Then
                        sendMessage = vbCrLf
                        Me.sendMessage(frm, sendMessage)
                    End If
                    '#### >> 2014/01/20 Multicore
                    Me.stopRecProcess(frm, isRecording)
                    Exit Sub
                End If
            Else

                '  コマンド受信を失敗していた
                '      異常処理をする
                '      情報文字列生成
                Me.sendComErrorMessage(frm, cmdResInfo)
                '#### << 2014/01/20 Multicore
                If isRecording = True Then
                    sendMessage = vbCrLf
                    Me.sendMessage(frm, sendMessage)
                End If
                '#### >> 2014/01/20 Multicore
                Me.stopRecProcess(frm, isRecording)
                Exit Sub
            End If


            ' ***************************************************
            '  録画終了
            ' ***************************************************
            '  録画中の場合、録画を停止
            If isRecording = True Then
                '#### << 2014/01/20 Multicore
                sendMessage = vbCrLf
                ' The successful path ends here. The CRLF and stopRec with True run only when
                ' recording, and unlike the other sequences no sendCompleteMessage call follows.
                Me.sendMessage(frm, sendMessage)
                '#### >> 2014/01/20 Multicore
                '  録画の停止
                Me.stopRec(frm, True, "")
            End If

        Catch ex As Exception
            ' An exception logs the error, calls stopRec with False when recording was requested,
            ' and sends EXCEPTION plus CRLF, as in the other sequences.
            pbLogWriter.writeError(ex)
            If isRecording Then
                Me.stopRec(frm, False, "")
            End If
            sendMessage = "EXCEPTION." & vbCrLf
            Me.sendMessage(frm, sendMessage)
        End Try
    End Sub

End Class
