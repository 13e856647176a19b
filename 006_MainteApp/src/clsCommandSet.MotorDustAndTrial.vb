' Runs the motor-resolution, dust-check and trial-operation command sets of the remote-control
' mode. Each set is a fixed chain of comServiceHelper.doCommand calls, and each reply, with CR and
' LF removed, must carry an expected code before the next command is sent. Apart from an
' unsupported-model exit in one dust routine, every routine follows the same frame: progress bar,
' start notice, an operator prompt, optional recording through beginRec, the command chain, then a
' closing step and sendCompleteMessage. A failed transport result goes to sendComErrorMessage and
' an unexpected reply goes to sendErrorMessage; both end the routine early. Model flags on the
' form and the connected unit's type decide which commands are sent and with which suffixes.
Imports com_service
Imports System.IO
Imports remote_service
Imports common
Imports System.Text

Partial Public Class clsCommandSet

#Region "TSL Remote Control Mode"

	''' <summary>
	''' モータ駆動精度検査
	''' </summary>
	''' <param name="frm">MainteApp</param>
	''' <param name="isRecording">録画中フラグ(True=録画)</param>
	''' <remarks></remarks>
	Private Sub motorDrivingTest(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

		' cmdResInfo is reused for every step and always holds the latest reply; msg first carries
		' notice text, then each reply flattened to one line for the code checks and error output.
		Dim cmdResInfo As clsCmdResInfo
		Dim msg As String = ""
		Dim sendMsg As String = ""

		' resolutionText and resolution are scratch values that each axis step overwrites in turn.
		Dim resolutionText As String
		Dim resolution As Double

		' Each of these holds the formatted line for one axis and is used only to build that
		' axis's "OK." message.
		Dim zlResolution As String
		Dim zrResolution As String
		Dim vyResolution As String
		Dim vxResolution As String
		Dim msyResolution As String
		Dim msxResolution As String

		Try
			frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT)

			' When recording, the start notice gets the REC marker, so the receiver can tell the
			' two modes apart.
			If (isRecording) Then
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & ControlChars.NewLine
			Else
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT & ControlChars.NewLine
			End If

			'コマンドセット開始通知
			sendComandStartMessage(frm, msg)

			' The same prompt is both sent as a message and shown in an information box, and the
			' command chain only continues after showInfoMsgbox returns.
			msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & ControlChars.NewLine
			sendMessage(frm, msg)
			showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

			If (isRecording) Then
				' Recording starts only after the prompt is dismissed, so time spent at the prompt
				' is not covered. This routine passes 180000 to beginRec, while the dust and trial
				' routines pass 60000.
				beginRec(frm, 180000)
			End If

			'AA101000:検査準備
			cmdResInfo = comServiceHelper.doCommand("AA101000", Nothing, Nothing, Nothing, Nothing, "0")

			' CR and LF are removed so that StartsWith sees the code at the start of a single
			' line, and so that error messages stay on one line.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			' Each step checks two levels: first the transport result, then the reply code. A
			' mismatch on either level reports through its own sender and leaves the routine.
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("AA10E00")) Then
					sendOkMessage(frm)
				Else
					sendErrorMessage(frm, msg)
					' stopRecProcess gets the recording flag before the early Return, and
					' sendCompleteMessage is skipped on this path.
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'AA101002:ビーム調整
			cmdResInfo = comServiceHelper.doCommand("AA101002", Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("AA10E00")) Then
					sendOkMessage(frm)
				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MC010101:分解能(ZL)
			cmdResInfo = comServiceHelper.doCommand("MC010101", Nothing, Nothing, Nothing, Nothing, "0")

			' ZL is the first axis and is queried on every model.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0101=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					' The raw value is divided by 1000 before display; a reply of
					' "MC01E0:0101=2500" becomes "ZL : 2.5 [um/pulse]".
					zlResolution = "ZL : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & zlResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If


			'MC010201:分解能(ZR)
			cmdResInfo = comServiceHelper.doCommand("MC010201", Nothing, Nothing, Nothing, Nothing, "0")

			' ZR follows the ZL pattern with item 0201 and is also queried on every model.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0201=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					zrResolution = "ZR : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & zrResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			' When the connected unit's type counts as multi-core, VY, VX, MSY and MSX are all
			' skipped, and only ZL and ZR are reported.
			If (Not Me.fusionSplicerTypeLogic.isMultiCoreFusionSplicer( _
				Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)) Then

				'MC010301:分解能(VY)
				cmdResInfo = comServiceHelper.doCommand("MC010301", Nothing, Nothing, Nothing, Nothing, "0")

				' VY is parsed with the 0301 prefix, using the same divide-by-1000 rule as ZL.
				msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
				If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
					If (msg.StartsWith("MC01E0")) Then
						resolutionText = cmdResInfo.resText.Replace("MC01E0:0301=", "")
						resolution = System.Convert.ToDouble(resolutionText)
						vyResolution = "VY : " & (resolution / 1000).ToString & " [um/pulse]"
						sendMsg = "OK. " & ControlChars.NewLine & vyResolution & ControlChars.NewLine
						sendMessage(frm, sendMsg)

					Else
						sendErrorMessage(frm, msg)
						stopRecProcess(frm, isRecording)
						Return

					End If
				Else
					sendComErrorMessage(frm, cmdResInfo)
					stopRecProcess(frm, isRecording)
					Return

				End If

				'MC010401:分解能(VX)
				cmdResInfo = comServiceHelper.doCommand("MC010401", Nothing, Nothing, Nothing, Nothing, "0")

				' VX is parsed with the 0401 prefix.
				msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
				If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
					If (msg.StartsWith("MC01E0")) Then
						resolutionText = cmdResInfo.resText.Replace("MC01E0:0401=", "")
						resolution = System.Convert.ToDouble(resolutionText)
						vxResolution = "VX : " & (resolution / 1000).ToString & " [um/pulse]"
						sendMsg = "OK. " & ControlChars.NewLine & vxResolution & ControlChars.NewLine
						sendMessage(frm, sendMsg)

					Else
						sendErrorMessage(frm, msg)
						stopRecProcess(frm, isRecording)
						Return

					End If
				Else
					sendComErrorMessage(frm, cmdResInfo)
					stopRecProcess(frm, isRecording)
					Return

				End If

				' On a 502S only the MSY and MSX queries are dropped, and a debug line records the
				' skip; VY and VX have already run by this point.
				If (frm.is502S) Then
					'502Sでは実装されていないため何もしない
					pbLogWriter.writeDebug("MC010501, MC010601 skip.")
				Else
					'MC010501:分解能(MSY)
					cmdResInfo = comServiceHelper.doCommand("MC010501", Nothing, Nothing, Nothing, Nothing, "0")

					' MSY is parsed with the 0501 prefix.
					msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
					If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
						If (msg.StartsWith("MC01E0")) Then
							resolutionText = cmdResInfo.resText.Replace("MC01E0:0501=", "")
							resolution = System.Convert.ToDouble(resolutionText)
							msyResolution = "MSY : " & (resolution / 1000).ToString & " [um/pulse]"
							sendMsg = "OK. " & ControlChars.NewLine & msyResolution & ControlChars.NewLine
							sendMessage(frm, sendMsg)

						Else
							sendErrorMessage(frm, msg)
							stopRecProcess(frm, isRecording)
							Return

						End If
					Else
						sendComErrorMessage(frm, cmdResInfo)
						stopRecProcess(frm, isRecording)
						Return

					End If

					'MC010601:分解能(MSX)
					cmdResInfo = comServiceHelper.doCommand("MC010601", Nothing, Nothing, Nothing, Nothing, "0")

					' MSX is parsed with the 0601 prefix and is the last axis of this routine.
					msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
					If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
						If (msg.StartsWith("MC01E0")) Then
							resolutionText = cmdResInfo.resText.Replace("MC01E0:0601=", "")
							resolution = System.Convert.ToDouble(resolutionText)
							msxResolution = "MSX : " & (resolution / 1000).ToString & " [um/pulse]"
							sendMsg = "OK. " & ControlChars.NewLine & msxResolution & ControlChars.NewLine
							sendMessage(frm, sendMsg)

						Else
							sendErrorMessage(frm, msg)
							stopRecProcess(frm, isRecording)
							Return

						End If
					Else
						sendComErrorMessage(frm, cmdResInfo)
						stopRecProcess(frm, isRecording)
						Return

					End If
				End If
			End If

			' Without recording, a popup closes the set. With recording, the popup is replaced by
			' stopRec, which carries the completion text and a True flag.
			If (Not isRecording) Then
				sendPopUpMessage(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT)
			Else
				stopRec(frm, True, My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE)
			End If

			'コマンドセット完了通知
			sendCompleteMessage(frm)

		Catch ex As Exception
			' The exception is logged, any recording is stopped with a False flag, and
			' "EXCEPTION." is sent in place of sendCompleteMessage.
			pbLogWriter.writeError(ex)
			If isRecording Then
				stopRec(frm, False, "")
			End If

			sendMsg = "EXCEPTION." & ControlChars.NewLine
			sendMessage(frm, sendMsg)
		End Try

	End Sub

	''' <summary>
	''' モータ駆動精度検査
	''' </summary>
	''' <param name="frm">MainteApp</param>
	''' <param name="isRecording">録画中フラグ(True=録画)</param>
	''' <remarks></remarks>
	Private Sub motorDrivingTest_z2c(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

		' Compared with motorDrivingTest, this routine first sends an SP0 query, always queries
		' VY, VX and MSY, and queries MSX only when the SP0 reply allows it.
		Dim cmdResInfo As clsCmdResInfo
		Dim msg As String = ""
		Dim sendMsg As String = ""

		' sp0SettingType is a four-digit string that appears both in the command and in the
		' expected reply.
		Dim sp0SettingType As String = ""

		Dim resolutionText As String
		Dim resolution As Double

		Dim zlResolution As String
		Dim zrResolution As String
		Dim vyResolution As String
		Dim vxResolution As String
		Dim msyResolution As String
		Dim msxResolution As String

		' isSpacing decides whether the MSX step at the end runs.
		Dim isSpacing As Boolean

		Try
			frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT)

			If (isRecording) Then
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & ControlChars.NewLine
			Else
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT & ControlChars.NewLine
			End If

			'コマンドセット開始通知
			sendComandStartMessage(frm, msg)

			msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & ControlChars.NewLine
			sendMessage(frm, msg)
			showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

			If (isRecording) Then
				beginRec(frm, 180000)
			End If

			' PadLeft(4, "0"c) turns 584 into "0584" and 510 into "0510", so a Z2C Plus sends the
			' command "SP00584".
			If (frm.isZ2CPlus) Then
				sp0SettingType = CStr(584).PadLeft(4, "0"c)
			Else
				sp0SettingType = CStr(510).PadLeft(4, "0"c)
			End If

			' The value set here is overwritten on every path that gets past the SP0 step, because
			' all other paths return.
			isSpacing = True

			'SP0SettingTypeの変更
			cmdResInfo = comServiceHelper.doCommand("SP0" & sp0SettingType, Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				' The reply must match exactly. With "0584", the reply "SP0E0:0584=0000" clears
				' isSpacing, "=0001" sets it, and any other text ends the routine.
				If (msg = "SP0E0:" & sp0SettingType & "=0000") Then
					sendOkMessage(frm)
					isSpacing = False
				ElseIf (msg = "SP0E0:" & sp0SettingType & "=0001") Then
					sendOkMessage(frm)
					isSpacing = True
				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return
				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return
			End If

			'AA101000:検査準備
			cmdResInfo = comServiceHelper.doCommand("AA101000", Nothing, Nothing, Nothing, Nothing, "0")

			' From here the preparation and beam steps follow the same pattern as in
			' motorDrivingTest, including the AA10E00 prefix check.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("AA10E00")) Then
					sendOkMessage(frm)
				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'AA101002:ビーム調整
			cmdResInfo = comServiceHelper.doCommand("AA101002", Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("AA10E00")) Then
					sendOkMessage(frm)
				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MC010101:分解能(ZL)
			cmdResInfo = comServiceHelper.doCommand("MC010101", Nothing, Nothing, Nothing, Nothing, "0")

			' Axis parsing is the same as in motorDrivingTest: strip the item prefix, convert, and
			' divide by 1000.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0101=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					zlResolution = "ZL : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & zlResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If


			'MC010201:分解能(ZR)
			cmdResInfo = comServiceHelper.doCommand("MC010201", Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0201=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					zrResolution = "ZR : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & zrResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MC010301:分解能(VY)
			cmdResInfo = comServiceHelper.doCommand("MC010301", Nothing, Nothing, Nothing, Nothing, "0")

			' Unlike motorDrivingTest, VY, VX and MSY here depend on no multi-core or 502S check.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0301=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					vyResolution = "VY : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & vyResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MC010401:分解能(VX)
			cmdResInfo = comServiceHelper.doCommand("MC010401", Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0401=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					vxResolution = "VX : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & vxResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MC010501:分解能(MSY)
			cmdResInfo = comServiceHelper.doCommand("MC010501", Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MC01E0")) Then
					resolutionText = cmdResInfo.resText.Replace("MC01E0:0501=", "")
					resolution = System.Convert.ToDouble(resolutionText)
					msyResolution = "MSY : " & (resolution / 1000).ToString & " [um/pulse]"
					sendMsg = "OK. " & ControlChars.NewLine & msyResolution & ControlChars.NewLine
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			' MSX is queried only when the SP0 reply ended in "=0001"; the debug line marks this
			' six-axis case.
			If (isSpacing) Then
				pbLogWriter.writeDebug("MDT(Z2C) 6軸")
				'MC010601:分解能(MSX)
				cmdResInfo = comServiceHelper.doCommand("MC010601", Nothing, Nothing, Nothing, Nothing, "0")

				msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
				If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
					If (msg.StartsWith("MC01E0")) Then
						resolutionText = cmdResInfo.resText.Replace("MC01E0:0601=", "")
						resolution = System.Convert.ToDouble(resolutionText)
						msxResolution = "MSX : " & (resolution / 1000).ToString & " [um/pulse]"
						sendMsg = "OK. " & ControlChars.NewLine & msxResolution & ControlChars.NewLine
						sendMessage(frm, sendMsg)

					Else
						sendErrorMessage(frm, msg)
						stopRecProcess(frm, isRecording)
						Return

					End If
				Else
					sendComErrorMessage(frm, cmdResInfo)
					stopRecProcess(frm, isRecording)
					Return

				End If
			End If


			' The closing step matches motorDrivingTest: a popup without recording, or stopRec
			' with the completion text when recording.
			If (Not isRecording) Then
				sendPopUpMessage(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT)
			Else
				stopRec(frm, True, My.Resources.REMOTE_MSG_INFO_COMMANDSET_MDT & My.Resources.REMOTE_MSG_INFO_COMMANDSET_COMPLETE)
			End If

			'コマンドセット完了通知
			sendCompleteMessage(frm)

		Catch ex As Exception
			' The exception is handled the same way as in the other routines: it is logged,
			' recording is stopped with False, and "EXCEPTION." is sent.
			pbLogWriter.writeError(ex)
			If isRecording Then
				stopRec(frm, False, "")
			End If

			sendMsg = "EXCEPTION." & ControlChars.NewLine
			sendMessage(frm, sendMsg)
		End Try

	End Sub


	''' <summary>
	''' ダストチェック
	''' </summary>
	''' <param name="frm">MainteApp</param>
	''' <param name="isRecording">録画中フラグ(True=録画)</param>
	''' <remarks></remarks>
	Private Sub dustCheck(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

		Dim cmdResInfo As clsCmdResInfo
		Dim msg As String = ""
		Dim sendMsg As String = ""

		Try
			frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK)

			If (isRecording) Then
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & ControlChars.NewLine
			Else
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK & ControlChars.NewLine
			End If

			'コマンドセット開始通知
			sendComandStartMessage(frm, msg)

			' The prompt uses the NOT_SET_FIBER resource here, while the motor test uses
			' SET_FIBER.
			msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER & ")" & ControlChars.NewLine
			sendMessage(frm, msg)
			showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

			If (isRecording) Then
				' beginRec gets 60000 here.
				beginRec(frm, 60000)
			End If

			'MM2716017:X軸ダスト検査
			cmdResInfo = comServiceHelper.doCommand("MM2716017", Nothing, Nothing, Nothing, Nothing, "0")

			' Dust replies are tested with Contains rather than StartsWith, so the result code may
			' appear anywhere in the flattened text.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				' On MM27E00 the raw reply is forwarded with the line "MM27E00" plus CR LF
				' removed. For example, "MM27E00\r\nA\r\n" is sent as "X :", "OK." and "A".
				If (msg.Contains("MM27E00")) Then
					sendMsg = "X : " & ControlChars.NewLine & "OK." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E00" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)

				ElseIf (msg.Contains("MM27E01")) Then
					sendMsg = "X : " & ControlChars.NewLine & "ERROR." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E01" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)
					stopRecProcess(frm, isRecording)
					Return

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MM2706017:Y軸ダスト検査
			cmdResInfo = comServiceHelper.doCommand("MM2706017", Nothing, Nothing, Nothing, Nothing, "0")

			' The Y-axis step only runs after X has passed, and its reply is handled the same way.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.Contains("MM27E00")) Then
					sendMsg = "Y : " & ControlChars.NewLine & "OK." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E00" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)

				ElseIf (msg.Contains("MM27E01")) Then
					sendMsg = "Y : " & ControlChars.NewLine & "ERROR." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E01" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)
					stopRecProcess(frm, isRecording)
					Return

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			' The recording stops with an empty text, and no popup is sent in either mode.
			If (isRecording) Then
				stopRec(frm, True, "")
			End If

			'コマンドセット完了通知
			sendCompleteMessage(frm)

		Catch ex As Exception
			' The exception is logged, recording is stopped with False, and "EXCEPTION." is sent;
			' no completion notice follows.
			pbLogWriter.writeError(ex)
			If isRecording Then
				stopRec(frm, False, "")
			End If

			sendMsg = "EXCEPTION." & ControlChars.NewLine
			sendMessage(frm, sendMsg)
		End Try

	End Sub

	''' <summary>
	''' ダストチェック
	''' </summary>
	''' <param name="frm">MainteApp</param>
	''' <param name="isRecording">録画中フラグ(True=録画)</param>
	''' <remarks></remarks>
	Private Sub dustCheck_t72c(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

		Dim cmdResInfo As clsCmdResInfo
		Dim msg As String = ""
		Dim sendMsg As String = ""
		' The branches below are checked in order, so a form on which several flags are true takes
		' the first match: 502S before Z2C before 72CMinimal.
		Dim dust_version As String = "017"

		If (frm.is502S) Then
			dust_version = "060"
		ElseIf (frm.isZ2C) Then
			dust_version = "025"
		ElseIf (frm.is72CMinimal) Then
			dust_version = "021"
		Else
			' An unsupported model is rejected before the Try block, so no progress bar, start
			' notice, prompt or recording happens on this path.
			sendErrorMessage(frm, My.Resources.REMOTE_MSG_ERR_FIRMWARE_VERSION_NOT_SUPPORTED_COMMAND)
			Return
		End If

		Try
			frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK)

			If (isRecording) Then
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & ControlChars.NewLine
			Else
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK & ControlChars.NewLine
			End If

			'コマンドセット開始通知
			sendComandStartMessage(frm, msg)

			msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER & ")" & ControlChars.NewLine
			sendMessage(frm, msg)
			showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

			If (isRecording) Then
				beginRec(frm, 60000)
			End If

			'MM2716:X軸ダスト検査
			cmdResInfo = comServiceHelper.doCommand("MM2716" & dust_version, Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.Contains("MM27E00")) Then
					sendMsg = "X : " & ControlChars.NewLine & "OK." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E00" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)

				ElseIf (msg.Contains("MM27E01")) Then
					sendMsg = "X : " & ControlChars.NewLine & "ERROR." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E01" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)
					stopRecProcess(frm, isRecording)
					Return

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MM2706:Y軸ダスト検査
			cmdResInfo = comServiceHelper.doCommand("MM2706" & dust_version, Nothing, Nothing, Nothing, Nothing, "0")

			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.Contains("MM27E00")) Then
					sendMsg = "Y : " & ControlChars.NewLine & "OK." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E00" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)

				ElseIf (msg.Contains("MM27E01")) Then
					sendMsg = "Y : " & ControlChars.NewLine & "ERROR." & ControlChars.NewLine & cmdResInfo.resText.Replace("MM27E01" & ControlChars.NewLine, "")
					sendMessage(frm, sendMsg)
					stopRecProcess(frm, isRecording)
					Return

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			' Closing is the same as in dustCheck: stopRec with an empty text, then the completion
			' notice.
			If (isRecording) Then
				stopRec(frm, True, "")
			End If

			'コマンドセット完了通知
			sendCompleteMessage(frm)

		Catch ex As Exception
			' The exception is handled as in dustCheck.
			pbLogWriter.writeError(ex)
			If isRecording Then
				stopRec(frm, False, "")
			End If

			sendMsg = "EXCEPTION." & ControlChars.NewLine
			sendMessage(frm, sendMsg)
		End Try

	End Sub


	''' <summary>
	''' 試運転
	''' </summary>
	''' <param name="frm">MainteApp</param>
	''' <param name="isRecording">録画中フラグ(True=録画)</param>
	''' <remarks></remarks>
	Private Sub trialOperation(ByVal frm As frmMainteApp, ByVal isRecording As Boolean)

		Dim cmdResInfo As clsCmdResInfo
		Dim msg As String = ""
		Dim sendMsg As String = ""

		' inspectCsvFilePath and inspectCsvFileName are only set in the FT01306 step, where the
		' converted inspection file is written and sent.
		Dim inspectCsvFilePath As String
		Dim inspectCsvFileName As String

		Try
			frm.startProgressBar(My.Resources.COMMON_TSL_REMOTE_CONTROL_TAG & My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION)

			If (isRecording) Then
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION & " " & My.Resources.REMOTE_MSG_INFO_COMMANDSET_REC & ControlChars.NewLine
			Else
				msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION & ControlChars.NewLine
			End If

			'コマンドセット開始通知
			sendComandStartMessage(frm, msg)

			msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER & ")" & ControlChars.NewLine
			sendMessage(frm, msg)
			showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

			' Recording starts after the first prompt, which asks for no fiber to be set.
			If (isRecording) Then
				beginRec(frm, 60000)
			End If

			'AA031500：運転準備
			cmdResInfo = comServiceHelper.doCommand("AA031500", Nothing, Nothing, Nothing, Nothing, "0")

			' Both preparation and connection replies must start with AA03E00.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("AA03E00")) Then
					sendOkMessage(frm)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			' Recording is paused around the second prompt, so the operator's wait is not
			' recorded, and restartRec resumes it afterwards.
			If (isRecording) Then
				'録画停止
				pauseRec(frm)
			End If

			'ユーザへのアクション要求(メッセージ表示)
			msg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX & "(" & My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER & ")" & ControlChars.NewLine
			sendMessage(frm, msg)
			showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_SET_FIBER, My.Resources.COMMON_MSG_INFO_CAPTION)

			If (isRecording) Then
				'録画再開
				restartRec(frm)
			End If

			'AA031504：接続
			cmdResInfo = comServiceHelper.doCommand("AA031504", Nothing, Nothing, Nothing, Nothing, "0")

			' The connection step runs only after the operator has dismissed the SET_FIBER prompt.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("AA03E00")) Then
					sendOkMessage(frm)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			'MM171:自動融着実行
			cmdResInfo = comServiceHelper.doCommand("MM171", Nothing, Nothing, Nothing, Nothing, "0")

			' The reply to the fusion step must start with MM17E00.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("MM17E00")) Then
					sendOkMessage(frm)

				Else
					sendErrorMessage(frm, msg)
					stopRecProcess(frm, isRecording)
					Return

				End If

			Else
				sendComErrorMessage(frm, cmdResInfo)
				stopRecProcess(frm, isRecording)
				Return

			End If

			' Recording ends before the file transfers. This is why the later failure paths return
			' without stopRecProcess, and why they also skip the popup and completion notice.
			If (isRecording) Then
				stopRec(frm, True, "")
			End If

			'FT01306:検査終了フォルダ内の147、28、14検査ファイルを送る
			cmdResInfo = comServiceHelper.doCommand("FT01306", Nothing, Nothing, Nothing, Nothing, "0")

			' FT01306 returns file data in resData and a name in resFileName; both feed the CSV
			' conversion below.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("FT01E00")) Then
					sendOkMessage(frm)

					' The CSV keeps the reply file's base name and takes a ".csv" extension, so
					' "x.dat" becomes "x.csv" in the temp folder. commonLogic.convertInspectToCsv
					' writes that file, and its bytes are read back and passed to clientInfo.
					inspectCsvFileName = Path.GetFileNameWithoutExtension(cmdResInfo.resFileName) & ".csv"

					'csvファイル作成
					inspectCsvFilePath = Path.Combine( _
						Me.settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, _
						inspectCsvFileName)

					'データ整形
					commonLogic.convertInspectToCsv(cmdResInfo.resData, inspectCsvFilePath)

					'ファイル送信
					remoteServiceHelper.clientInfo(frm, inspectCsvFileName, File.ReadAllBytes(inspectCsvFilePath))

					'(Client)Fileをuploadする
					sendMsg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD & " : " & inspectCsvFileName & ControlChars.NewLine
					' The upload notice names only the CSV file, not its temp path.
					sendMessage(frm, sendMsg)

				Else
					' A failure at this point only returns, with no popup and no completion
					' notice.
					sendErrorMessage(frm, msg)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				Return

			End If

			'FT01361：昇華検査ファイル転送
			cmdResInfo = comServiceHelper.doCommand("FT01361", Nothing, Nothing, Nothing, Nothing, "0")

			' FT01361 data is sent as received, with no conversion and no temp file.
			msg = cmdResInfo.resText.Replace(vbCr, "").Replace(vbLf, "")
			If (cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK) Then
				If (msg.StartsWith("FT01E00")) Then
					sendOkMessage(frm)

					'ファイル送信
					remoteServiceHelper.clientInfo(frm, cmdResInfo.resFileName, cmdResInfo.resData)

					'(Client)Fileをuploadする
					sendMsg = My.Resources.REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD & " : " & Path.GetFileName(cmdResInfo.resFileName) & ControlChars.NewLine
					' Path.GetFileName keeps only the name part of resFileName for the notice,
					' while clientInfo receives resFileName unchanged.
					sendMessage(frm, sendMsg)

				Else
					sendErrorMessage(frm, msg)
					Return

				End If
			Else
				sendComErrorMessage(frm, cmdResInfo)
				Return

			End If

			' The popup and completion notice are reached only after both file transfers succeed.
			sendPopUpMessage(frm, My.Resources.REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION)

			'コマンドセット完了通知
			sendCompleteMessage(frm)

		Catch ex As Exception
			' The exception is logged, recording is stopped with False, and "EXCEPTION." is sent
			' instead of the popup and completion notice.
			pbLogWriter.writeError(ex)
			If isRecording Then
				stopRec(frm, False, "")
			End If

			sendMsg = "EXCEPTION." & ControlChars.NewLine
			sendMessage(frm, sendMsg)
		End Try

	End Sub
#End Region

End Class
