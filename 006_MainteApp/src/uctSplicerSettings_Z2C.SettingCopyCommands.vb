' Turns one value copied into a cell of the splicer settings grids into a single command string
' for the device. It covers the splice program grid, the heater program grid and the function
' settings grid. For the heater and function grids, an input-check method returns False to reject
' a value, and a create-command method builds the text. Commands join a prefix constant, a
' three-digit program index taken from row 0 of the edited column (function commands have no
' index), a parameter code formatted by FMT2 or FMT4, and the encoded value. Rows that send
' nothing return an empty string. The sound rows also read pending copied values from
' settignCopyControl, so that one buzzer bitmask reflects every sound row.
Imports common
Imports common.CommonConst
Imports remote_service
Imports common.Z2cConst

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

#Region "------------------------ Settings Data Copy ------------------------"


#Region "Splice"


    ''' <summary>
    ''' Picks the command by row position rather than by the label in column 0, so the grid's row
    ''' order must match these cases exactly. Rows -1, 0 and 3 return "". Rows 4 and 26 return ""
    ''' unless frm.isSupportFsmaVer250t72Cz2C is True. Most rows send SPLICE_CMD_SET plus the index
    ''' plus FMT2 of a parameter number plus a four-digit value. The conversions throw on text they
    ''' cannot parse, and the caller receives that exception.
    ''' </summary>
    Private Function settingCopy_SpliceProgram_CreateCommand(ByVal dgv As System.Windows.Forms.DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        Dim ret As String = ""
        Dim v As String = ""
        ' Row 0 of the same column holds the program number, padded to three digits, so "7"
        ' becomes "007". A Nothing value in that cell throws before any case runs.
        Dim index As String = dgv(columnIndex, 0).Value.ToString.PadLeft(3, "0")
        Select Case rowIndex

            Case -1, 0 'Splice Program, Program Number
            Case 1
                ret = SPLICE_NAME_SET & index & formattedValue
            Case 2
                ret = SPLICE_ABB_NAME_SET & index & formattedValue
            Case 3 'Template
            Case 4
                If frm.isSupportFsmaVer250t72Cz2C = True Then
                    ret = "NS02" & index & formattedValue
                End If
            Case 5
                ' Strips the word "Standard" from the text, parses what is left with Val, and adds
                ' 100. "Standard-5" gives -5 + 100 = 95, sent as "0095". "Standard" alone gives
                ' Val("") = 0, sent as "0100".
                v = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100))
                ret = SPLICE_CMD_SET & index & FMT2(9) & v
            Case 6
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(59) & v
            Case 7
                v = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100))
                ret = SPLICE_CMD_SET & index & FMT2(11) & v
            Case 8
                ' Decimal values are sent as hundredths. "1.25" × 100 = 125 gives "0125". D4 sets
                ' only a minimum width, so a result above 9999 produces more than four digits.
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(19) & v
            Case 9
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(25) & v
            Case 10
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(26) & v
            Case 11
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(64) & v
            Case 12
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(41) & v
            Case 13
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(27) & v
            Case 14
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(30) & v
            Case 15
                ' The value is sent as an integer without scaling. Convert.ToInt32 on a string
                ' with a decimal point such as "2.5" throws a FormatException instead of rounding.
                v = String.Format("{0:D4}", Convert.ToInt32(formattedValue))
                ret = SPLICE_CMD_SET & index & FMT2(29) & v
            Case 16
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(31) & v
            Case 17
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(34) & v
            Case 18
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(35) & v
            Case 19
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(36) & v
            Case 20
                v = String.Format("{0:D4}", Convert.ToInt32(formattedValue))
                ret = SPLICE_CMD_SET & index & FMT2(37) & v
            Case 21
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(57) & v
            Case 22
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(85) & v
            Case 23
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(7) & v
            Case 24
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(45) & v
            Case 25
                ' This row is scaled by 10, not 100, so "3.5" becomes 35 and is sent as "0035".
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 10))
                ret = SPLICE_CMD_SET & index & FMT2(81) & v
            Case 26
                If frm.isSupportFsmaVer250t72Cz2C = True Then
                    v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 10))
                    ' This command uses a literal prefix and has no FMT2 parameter code between
                    ' the index and the value, unlike the SPLICE_CMD_SET rows.
                    ret = "AN02" & index & v
                End If
            Case 27
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(82) & v
            Case 28
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(42) & v
            Case 29
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(43) & v
            Case 30
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(44) & v
            Case 31
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(48) & v
            Case 32
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(49) & v
            Case 33
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(50) & v
            Case 34
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(51) & v
            Case 35
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(56) & v
            Case 36
                v = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100))
                ret = SPLICE_CMD_SET & index & FMT2(52) & v
            Case 37
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(53) & v
            Case 38
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(86) & v
            Case 39
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & index & FMT2(70) & v
            Case 40
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(66) & v
            Case 41
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(67) & v
            Case 42
                v = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & index & FMT2(68) & v
            Case 43
                v = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100))
                ret = SPLICE_CMD_SET & index & FMT2(65) & v
            Case 44
                v = FMT4(formattedValue)
                ' This row sends a function-settings command with no program index, unlike every
                ' other row in this method. The value is formatted with FMT4 rather than D4.
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_SP_PARAM.SP_2ND_ARC_WAITING_TIME) & v
        End Select
        Return ret
    End Function

#End Region
#Region "Heater"


    ''' <summary>
    ''' Chooses the check from the row label in column 0. Name and note rows are limited by length.
    ''' The listed temperature and duration rows must be whole numbers within the row's limits. Any
    ''' other label sets CHK.OTHER, which has no case below, so ret stays True and the value is
    ''' accepted.
    ''' </summary>
    Private Function settingCopy_HeaterProgram_InputCheck(ByVal dgv As System.Windows.Forms.DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As Boolean
        Dim ret As Boolean = True
        Dim cmt As String = dgv(0, rowIndex).Value.ToString
        Dim chk As CHK = CHK.NONE
        Dim sz As Integer = 0
        Select Case cmt
            Case HEAT_ID_NAME : chk = CHK.MAX : sz = 20  '"Heater Program ID Name"
            Case "Abbreviated name" : chk = CHK.MAX : sz = 13
            Case SLEEVE_ID_NAME : chk = CHK.MAX : sz = SLEEVE_ID_NAME_MAX  '"Sleeve Program ID Name"
            Case "Note" : chk = CHK.MAX : sz = 21
            Case HEAT_UP_TEMPERATURE_A
                chk = CHK.NUM
            Case HEATING_DURATION_A
                chk = CHK.NUM
            Case HEAT_UP_TEMPERATURE_B
                chk = CHK.NUM
            Case HEATING_DURATION_B
                chk = CHK.NUM
            Case FINISH_TEMPERATURE
                chk = CHK.NUM
            Case ADD_COOLING_FINISH_TEMPERATURE
                chk = CHK.NUM
            Case Else : chk = CHK.OTHER
        End Select
        Select Case chk
            Case CHK.NUM
                Try

                    ' Any parse failure, here or on the limit cells, is caught below and turns
                    ' into a rejection. For example, with 100 in column 2 and 200 in column 3,
                    ' "150" passes, "250" fails the range test and "150.5" fails the fraction
                    ' test.
                    Dim dv = Double.Parse(formattedValue)
                    If (Not IsNumeric(formattedValue)) Then
                        ret = False
                    ElseIf (Convert.ToDouble(formattedValue) < Convert.ToDouble(dgv(2, rowIndex).Value) OrElse Convert.ToDouble(dgv(3, rowIndex).Value) < Convert.ToDouble(formattedValue)) Then
                        ret = False
                    End If
                    If (ret = True AndAlso dv - Math.Floor(dv) <> 0) Then
                        ret = False
                    End If
                Catch ex As Exception
                    ret = False
                End Try
            Case CHK.MAX
                ' Length is counted in characters. With sz = 21 for "Note", a 21-character note
                ' passes and a 22-character note is rejected.
                If (sz < formattedValue.ToString.Length) Then
                    ret = False
                End If
        End Select

        Return ret
    End Function

    ''' <summary>
    ''' Chooses the command from the row label in column 0. Name rows send the raw text. Numeric
    ''' rows send HEATER_CMD_SET, the index, FMT2 of a parameter number, a literal "0", and
    ''' creatCommandCode of the value at width 4. Labels with an empty case, and labels not listed,
    ''' return "".
    ''' </summary>
    Private Function settingCopy_HeaterProgram_CreateCommand(ByVal dgv As System.Windows.Forms.DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        Dim ret As String = ""
        Dim cmt As String
        Dim v As String = formattedValue
        Dim index As String = dgv(columnIndex, 0).Value.ToString.PadLeft(3, "0")
        cmt = dgv(0, rowIndex).Value.ToString
        ' When column 1 of the row holds DEGREE_C, the value is passed through ConvertFahrenheit,
        ' and its integer result replaces v for the numeric commands. This runs before the label
        ' is examined, so a non-numeric value in such a row throws even for a case that sends
        ' nothing. The name rows ignore v and use formattedValue directly.
        If dgv.Rows(rowIndex).Cells(1).Value.ToString() = DEGREE_C Then
            Dim dValue As Double = Convert.ToDouble(formattedValue)
            Dim iValue As Integer = ConvertFahrenheit(dValue)
            v = iValue.ToString()
        End If
        Select Case cmt
            Case HEATER_PROGRAM
            Case "Program Number"
            Case HEAT_ID_NAME : ret = HEATER_NAME_SET & index & formattedValue
            Case "Abbreviated name" : ret = HEATER_ABB_NAME_SET & index & formattedValue
            Case SLEEVE_ID_NAME : ret = SLEEVE_NAME_SET & index & formattedValue
            Case "Template"
            Case "Note"
                If frm.isSupportFsmaVer250t72Cz2C = True Then
                    ret = "NH02" & index & formattedValue
                End If
            Case PREHEATING_TEMPERATURE
            Case PREHEATING_TIME
            Case HEAT_UP_TEMPERATURE_A
                ret = HEATER_CMD_SET & index & FMT2(17) & "0" & creatCommandCode(v, 4)
            Case HEATING_DURATION_A
                ret = HEATER_CMD_SET & index & FMT2(21) & "0" & creatCommandCode(v, 4)
            Case HEAT_UP_TEMPERATURE_B
                ret = HEATER_CMD_SET & index & FMT2(27) & "0" & creatCommandCode(v, 4)
            Case HEATING_DURATION_B
                ret = HEATER_CMD_SET & index & FMT2(31) & "0" & creatCommandCode(v, 4)
            Case HEAT_OPERATION_C
            Case HEAT_UP_TEMPERATURE_C
            Case HEATING_DURATION_C
            Case FINISH_TEMPERATURE
                ret = HEATER_CMD_SET & index & FMT2(35) & "0" & creatCommandCode(v, 4)
            Case ADD_COOLING_FINISH_TEMPERATURE
                ret = HEATER_CMD_SET & index & FMT2(55) & "0" & creatCommandCode(v, 4)
        End Select
        Return ret
    End Function


#End Region
#Region "Function"


    ''' <summary>
    ''' The opening titles are limited to 21 characters. Every other row is accepted only when the
    ''' text matches one of the items in that cell's combo box. If the cell is not a
    ''' DataGridViewComboBoxCell, the cast throws and the value is rejected.
    ''' </summary>
    Private Function settingCopy_Function_InputCheck(ByVal dgv As System.Windows.Forms.DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As Boolean
        Dim cmt As String = dgv(0, rowIndex).Value.ToString
        Dim ret As Boolean = True
        Select Case cmt
            Case OPENING_TITLE1, OPENING_TITLE2
                If (21 < formattedValue.ToString.Length) Then ret = False
            Case Else
                Try
                    Dim c = CType(dgv(columnIndex, rowIndex), DataGridViewComboBoxCell)
                    If (c.Items.Contains(formattedValue) = False) Then
                        ret = False
                    End If
                Catch ex As Exception
                    ret = False
                End Try
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Chooses the command from the row label in column 0. Each command is FUNCTION_CMD_SET, then
    ''' FMT4 of an operation parameter, then the encoded value. The opening titles are the
    ''' exception: they use literal prefixes followed by the raw text. Labels with an empty case
    ''' return "".
    ''' </summary>
    Private Function settingCopy_Function_CreateCommand(ByVal dgv As System.Windows.Forms.DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        Dim cmt As String = dgv(0, rowIndex).Value.ToString
        Dim ret As String = ""
        Dim v As String = formattedValue
        Select Case cmt
            Case FUNCTION_SETTINGS
            Case ECO_MODE
                ' Only an exact ONOFF_ON sends "0001". Every other text, including an empty one,
                ' sends "0000".
                If (formattedValue = ONOFF_ON) Then
                    v = "0001"
                Else
                    v = "0000"
                End If
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_ECO_MODE) & v
            Case SLEEP_BATTERY  '"Sleep (Battery)"
                v = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_SLEEP_TIME_DC) & v
            Case AUTO_POWER_OFF_BATTERY  '"Auto Power Off (Battery)"
                v = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_AUTO_POWER_OFF_TIME_DC) & v
            Case SLEEP_AC  '"Sleep (AC)"
                v = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_SLEEP_TIME_AC) & v
            Case AUTO_POWER_OFF_AC  '"Auto Power Off (AC)"
                v = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_AUTO_POWER_OFF_TIME_AC) & v
            Case SCREEN_BRIGHTNESS  '"Screen Brightness"
                v = FMT4(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_MONITOR_BRIGHTNESS) & v
            Case DATE_YYYY_MM_DD_HH_MM, LANGUAGE
            Case TEMPERATURE_UNIT
                ' Only TEMP_UNIT_F sends "0001". Any other unit text sends "0000".
                If (formattedValue = TEMP_UNIT_F) Then
                    v = "0001"
                Else
                    v = "0000"
                End If
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_TEMP_UNIT) & v
            Case SOUND
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_SPEAKER) & v
            Case VOLUME
                v = FMT4(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_AUDIO_VOLUME) & v
            ' All six sound rows share one OP_BUZZER value, so editing any one of them rebuilds
            ' the whole bitmask from every sound row in the grid. Rows that are not sound rows are
            ' skipped with Continue For.
            Case TOUCH_SOUND, ERROR_SOUND, SPLICE_SOUND, HEATER_SOUND, SHUTTER_SOUND, STARTUP_SOUND : Dim i = 0
                Dim bit As Integer = 0
                For i = 0 To dgv.RowCount - 1
                    Dim sCmp As String = dgv(0, i).Value.ToString
                    Dim val As String = ""
                    Dim aVal As Integer = 0
                    Select Case sCmp
                        Case TOUCH_SOUND, ERROR_SOUND, SPLICE_SOUND, HEATER_SOUND, SHUTTER_SOUND, STARTUP_SOUND
                        Case Else : Continue For
                    End Select

                    If (cmt = sCmp) Then
                        ' カレントは画面入力値
                        val = formattedValue
                    Else
                        ' カレント以外は実機コピー後の値を調査する。なければ画面右クリックの値
                        ' 差分表示情報検索
                        Dim j As Integer
                        Dim aDif As uctSplicerSettings_SettingCopy.t_diff_info
                        For j = 0 To settignCopyControl.getDiffInfoCount - 1
                            aDif = settignCopyControl.getDiffInfoByIdx(j)
                            ' Pending copied values are matched by row index only, and the first
                            ' matching entry wins. An entry with an empty aft_val is treated as
                            ' not found and falls through to the grid cell.
                            If (aDif.row_idx = i) Then
                                val = aDif.aft_val
                                Exit For
                            End If
                        Next
                        If (val = "") Then
                            Try
                                ' The current column's cell is the last source for the value. A
                                ' Nothing cell value counts as "", which is treated as off below.
                                val = dgv(columnIndex, i).Value.ToString
                            Catch ex As Exception
                                val = ""
                            End Try
                        End If
                    End If
                    ' ONOFF_ON, ONOFF_ON1 and ONOFF_ON2 all count as on. Any other text counts as
                    ' off.
                    If (val = ONOFF_ON OrElse val = ONOFF_ON1 OrElse val = ONOFF_ON2) Then
                        aVal = 1
                    Else
                        aVal = 0
                    End If
                    Select Case sCmp
                        Case TOUCH_SOUND : bit += aVal
                        ' The error sound uses bit 1 for ONOFF_ON1 and bit 2 for ONOFF_ON2. A
                        ' plain ONOFF_ON on this row sets neither bit.
                        Case ERROR_SOUND
                            If (val = ONOFF_ON1) Then
                                bit += (aVal << 1)
                            ElseIf (val = ONOFF_ON2) Then
                                bit += (aVal << 2)
                            End If
                        Case SPLICE_SOUND : bit += (aVal << 3)
                        Case HEATER_SOUND : bit += (aVal << 4)
                        Case SHUTTER_SOUND : bit += (aVal << 5)
                        ' The loop stops at the startup sound row, so sound rows placed after it
                        ' in the grid would not be counted. For example, touch on, error
                        ' ONOFF_ON2, heater on and the rest off gives 1 + 4 + 16 = 21.
                        Case STARTUP_SOUND : bit += (aVal << 6) : Exit For
                    End Select
                Next
                v = FMT4(bit)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_BUZZER) & v
            Case LIGHT_FOR_V_GROOVE  '"Light for V-Groove"
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_HAND_LAMP) & v
            Case SCREEN_ROTATION  '"Screen Rotation"
                v = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_OP_PARAM.OP_MONITOR_POSITION) & v
            Case OPENING_TITLE1  '"Opening Title 1"
                ' The title text is sent as typed. Its 21-character limit is enforced only by
                ' settingCopy_Function_InputCheck.
                ret = "BM11" & formattedValue
            Case OPENING_TITLE2  '"Opening Title 2"
                ret = "BM12" & formattedValue
            Case CAUTION_FOR_ARC_COUNT

            Case WARNING_FOR_ARC_COUNT

        End Select
        Return ret
    End Function

#End Region
#End Region

End Class
