' Turns one edited cell of the setting-copy grids into a command string, and checks heater and
' function values before they are accepted. The splice program builder picks its register by row
' index, while the heater and function routines pick by the row label held in column 0. In the
' splice and heater grids the program number comes from row 0 of the edited column and is
' zero-padded to three digits, so each per-program command carries it. A builder returns an empty
' string for rows that have no address or whose firmware gate is off. The sound rows are folded
' into one bitmask, which reads the other rows' pending edits from settignCopyControl.
Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

#Region "Private Function"

    '↓非手動による追加****************************************************************************************
    'SETTING COPY用関数 Splice Program
    Private Function settingCopy_SpliceProgram_CreateCommand(ByVal dgv As DataGridView, ByVal rowIndex As Integer,
                                                             ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        '↓FSMA対応 2013.10.29
        Dim ret As String = ""
        ' convBuff holds the value field appended after the register number, and ret stays empty
        ' for rows that map to no command.
        Dim convBuff As String = ""
        'SETTING COPY用関数 Splice Program

        Dim splicecnt As String = dgv(columnIndex, 0).Value.ToString().PadLeft(3, "0"c)

        ' The program number is read from row 0 of the edited column and left-padded to three
        ' digits, so 7 becomes 007 and longer values are kept whole. Rows are matched by position,
        ' so inserting or reordering grid rows shifts every register mapping below.
        Select Case rowIndex
            ' Rows -1, 0 and 3 fall through with no command. Rows 23 and 24 have no case, reach
            ' Case Else and also give an empty string.
            Case -1
            Case 0
            Case 1
                ' Name rows send the raw text right after the program number, with no register
                ' field and no padding.
                ret = SPLICE_NAME_SET & splicecnt & formattedValue
            Case 2
                ret = SPLICE_ABB_NAME_SET & splicecnt & formattedValue
            Case 3
            Case 4
                ' The command is sent only when frm.isSupportFsmaVer250t72Cz2C is True.
                ' Otherwise this row returns an empty string. Case 28 and the heater "Note" row
                ' follow the same gate.
                If frm.isSupportFsmaVer250t72Cz2C = True Then
                    ret = "NS02" & splicecnt & formattedValue
                Else
                    'None
                End If

            ' The word Standard is stripped, the remaining offset is read with Val and shifted by
            ' 100. So Standard alone gives 0100, a remainder of +5 gives 0105 and -3 gives 0097.
            ' Rows 7, 38 and 45 use the same encoding.
            Case 5
                ' Register 9
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100)) 'FSMA対応 2013.10.29
                ret = SPLICE_CMD_SET & splicecnt & FMT2(9) & convBuff
            ' Text-choice rows are turned into a code by SplicePlogramPlus_StrToCode, and that
            ' code is appended as returned, without the D4 formatting used by numeric rows.
            Case 6
                ' Register 59
                convBuff = SplicePlogramPlus_StrToCode(formattedValue) 'FSMA対応 2013.10.29
                ret = SPLICE_CMD_SET & splicecnt & FMT2(59) & convBuff '説明ファイル書式に合わせる

            Case 7
                ' Register 11
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100)) 'FSMA対応 2013.10.29
                ret = SPLICE_CMD_SET & splicecnt & FMT2(11) & convBuff
            Case 8
                ' Register 19
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(19) & convBuff
            Case 9
                ' Register 25
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(25) & convBuff
            Case 10
                ' Register 26
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(26) & convBuff
            Case 11
                ' Register 64
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(64) & convBuff

            Case 12
                ' Register 41
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(41) & convBuff
            Case 13
                ' Register 27
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(27) & convBuff
            Case 14
                ' Register 30
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(30) & convBuff
            ' Integer rows are parsed directly, so text with a decimal part such as 2.5 throws
            ' instead of being rounded. Row 20 follows the same rule.
            Case 15
                ' Register 29
                convBuff = String.Format("{0:D4}", Convert.ToInt32(formattedValue))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(29) & convBuff
            Case 16
                ' Register 31
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(31) & convBuff
            Case 17
                ' Register 34
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(34) & convBuff
            Case 18
                ' Register 35
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(35) & convBuff
            Case 19
                ' Register 36
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(36) & convBuff
            Case 20
                ' Register 37
                convBuff = String.Format("{0:D4}", Convert.ToInt32(formattedValue))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(37) & convBuff
            Case 21
                ' Register 57
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(57) & convBuff
            Case 22
                ' Register 85
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(85) & convBuff
            Case 25
                ' Register 7
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(7) & convBuff
            Case 26
                ' Register 45
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(45) & convBuff
            ' This row is scaled by 10 rather than 100, so 3.5 becomes 0035. The gated row 28 uses
            ' the same factor.
            Case 27
                ' Register 81
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 10))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(81) & convBuff
            Case 28 'FSMA対応 2013.10.29
                '2013.10.04 Add
                If frm.isSupportFsmaVer250t72Cz2C = True Then
                    convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 10))
                    ' Unlike the register rows, this command carries no register number, only the
                    ' prefix, the program number and the four-digit value.
                    ret = "AN02" & splicecnt & convBuff
                Else
                    'None
                End If

            Case 29
                ' Register 82
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(82) & convBuff
            Case 30
                ' Register 42
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(42) & convBuff
            Case 31
                ' Register 43
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(43) & convBuff
            Case 32
                ' Register 44
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(44) & convBuff
            Case 33
                ' Register 48
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(48) & convBuff
            Case 34
                ' Register 49
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(49) & convBuff
            Case 35
                ' Register 50
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(50) & convBuff
            Case 36
                ' Register 51
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(51) & convBuff
            Case 37
                ' Register 56
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(56) & convBuff
            Case 38
                ' Register 52
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100)) 'FSMA対応 2013.10.29
                ret = SPLICE_CMD_SET & splicecnt & FMT2(52) & convBuff
            Case 39
                ' Register 53
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(53) & convBuff
            Case 40
                ' Register 86
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(86) & convBuff

            Case 41
                ' Register 70
                convBuff = SplicePlogramPlus_StrToCode(formattedValue)
                ret = SPLICE_CMD_SET & splicecnt & FMT2(70) & convBuff

            Case 42
                ' Register 66
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(66) & convBuff
            Case 43
                ' Register 67
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(67) & convBuff
            Case 44
                ' Register 68
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
                ret = SPLICE_CMD_SET & splicecnt & FMT2(68) & convBuff
            Case 45
                ' Register 65
                convBuff = String.Format("{0:D4}", Convert.ToInt32(Val(formattedValue.Replace("Standard", "")) + 100)) 'FSMA対応 2013.10.29
                ret = SPLICE_CMD_SET & splicecnt & FMT2(65) & convBuff
            ' Row 46 does not target the program. It builds a function command for the second-arc
            ' waiting time parameter, so the program number is not part of it.
            Case 46
                ' Local Parameter
                convBuff = FMT4(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_SP_PARAM.SP_2ND_ARC_WAITING_TIME) & convBuff
            Case Else
                'None
        End Select

        ' An empty return marks rows that map to no command or whose gate is off.
        Return ret

    End Function

    'SETTING COPY用関数 HeaterProgram
    Private Function settingCopy_HeaterProgram_InputCheck(ByVal dgv As DataGridView, ByVal rowIndex As Integer,
                                                          ByVal columnIndex As Integer, ByVal formattedValue As String) As Boolean

        ' The value starts as accepted, and rows whose label matches no case are classed as OTHER
        ' and pass with no check.
        Dim ret As Boolean = True

        Dim namestr As String = dgv(0, rowIndex).Value.ToString()

        Dim checkType As CHK = CHK.NONE
        Dim max As Integer = 0

        ' The check is chosen by the row label in column 0. Text rows get a length limit, and
        ' temperature and duration rows get a numeric check.
        Select Case namestr
            Case HEAT_ID_NAME
                checkType = CHK.MAX
                max = 20
            Case "Abbreviated name"
                checkType = CHK.MAX
                max = 13
            Case SLEEVE_ID_NAME
                checkType = CHK.MAX
                max = SLEEVE_ID_NAME_MAX
            Case "Note"
                checkType = CHK.MAX
                max = 21
            Case HEAT_UP_TEMPERATURE_A
                checkType = CHK.NUM
            Case HEATING_DURATION_A, HEAT_UP_TEMPERATURE_B, HEATING_DURATION_B, FINISH_TEMPERATURE, ADD_COOLING_FINISH_TEMPERATURE
                checkType = CHK.NUM
            Case Else
                checkType = CHK.OTHER
        End Select

        Select Case checkType
            Case CHK.NUM
                Try
                    ' Double.Parse throws on text that is not a number, and the Catch below turns
                    ' that into a rejection. IsNumeric is a second guard on the same text.
                    Dim dummy As Double = Double.Parse(formattedValue)
                    If Not IsNumeric(formattedValue) Then
                        ret = False
                    Else
                        ' val range check
                        If Convert.ToDouble(formattedValue) < System.Convert.ToDouble(dgv(2, rowIndex).Value) OrElse
                            Convert.ToDouble(dgv(3, rowIndex).Value) < System.Convert.ToDouble(formattedValue) Then
                            ' The bounds come from columns 2 and 3 of the same row and are
                            ' inclusive, so with 100 and 250 both ends are accepted and 251 is
                            ' refused.
                            ret = False
                        End If
                    End If
                    If ret = True Then
                        ' Only whole numbers pass. 180.5 clears the range check above but fails
                        ' here because its fractional part is 0.5.
                        If CDbl(formattedValue) - Math.Floor(CDbl(formattedValue)) <> 0 Then
                            ret = False
                        End If
                    End If
                Catch ex As Exception
                    ret = False
                End Try
            Case CHK.MAX
                ' Length is counted in characters, so a 21-character Note is allowed and a
                ' 22-character one is refused.
                If max < formattedValue.ToString.Length Then
                    ret = False
                End If
        End Select

        Return ret

    End Function

    'SETTING COPY用関数 Heater Program
    Private Function settingCopy_HeaterProgram_CreateCommand(ByVal dgv As DataGridView, ByVal rowIndex As Integer,
                                                             ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        Dim ret As String = ""
        Dim cvalue As String = formattedValue
        Dim namestr As String

        ' The heater program number is taken from row 0 of the edited column and padded to three
        ' digits, as in the splice commands.
        Dim heatercnt As String = dgv(columnIndex, 0).Value.ToString().PadLeft(3, "0"c)

        namestr = dgv(0, rowIndex).Value.ToString()

        Dim toF As Double
        Dim fahrenheit As Integer
        ' When the unit cell in column 1 equals DEGREE_C, the value is converted with
        ' ConvertFahrenheit before the Select. Only the temperature and duration commands use the
        ' converted cvalue, and the name rows still send formattedValue. The conversion runs for
        ' any row whose unit cell is DEGREE_C, whatever its label.
        If dgv.Rows(rowIndex).Cells(1).Value.ToString = DEGREE_C Then
            toF = Convert.ToDouble(formattedValue)
            fahrenheit = common.modUtil.ConvertFahrenheit(toF)
            cvalue = fahrenheit.ToString()
        End If
        ' Rows marked no address give an empty string. Numeric rows join HEATER_CMD_SET, the
        ' program number, FMT2 of the register, a literal 0 and creatCommandCode of cvalue with
        ' width 4.
        Select Case namestr
            Case HEATER_PROGRAM 'no address
            Case "Program Number" 'no address
            Case HEAT_ID_NAME
                ret = HEATER_NAME_SET & heatercnt & formattedValue
            Case "Abbreviated name"
                ret = HEATER_ABB_NAME_SET & heatercnt & formattedValue
            Case SLEEVE_ID_NAME
                ret = SLEEVE_NAME_SET & heatercnt & formattedValue
            Case "Template" 'no address
            Case "Note"
                If frm.isSupportFsmaVer250t72Cz2C = True Then
                    ret = "NH02" & heatercnt & formattedValue
                Else
                    'None
                End If
            Case PREHEATING_TEMPERATURE, PREHEATING_TIME 'no address
            Case HEAT_UP_TEMPERATURE_A
                ret = HEATER_CMD_SET & heatercnt & FMT2(17) & "0" & creatCommandCode(cvalue, 4)
            Case HEATING_DURATION_A
                ret = HEATER_CMD_SET & heatercnt & FMT2(21) & "0" & creatCommandCode(cvalue, 4)
            Case HEAT_UP_TEMPERATURE_B
                ret = HEATER_CMD_SET & heatercnt & FMT2(27) & "0" & creatCommandCode(cvalue, 4)
            Case HEATING_DURATION_B
                ret = HEATER_CMD_SET & heatercnt & FMT2(31) & "0" & creatCommandCode(cvalue, 4)
            Case HEAT_OPERATION_C 'no address
            Case HEAT_UP_TEMPERATURE_C 'no address
            Case HEATING_DURATION_C 'no address
            Case FINISH_TEMPERATURE
                ret = HEATER_CMD_SET & heatercnt & FMT2(35) & "0" & creatCommandCode(cvalue, 4)
            Case ADD_COOLING_FINISH_TEMPERATURE
                ret = HEATER_CMD_SET & heatercnt & FMT2(55) & "0" & creatCommandCode(cvalue, 4)
            Case Else
                'None
        End Select

        Return ret

    End Function

    'Splicecer Settings Copy 用関数 Function Settings
    Private Function settingCopy_Function_InputCheck(ByVal dgv As DataGridView, ByVal rowIndex As Integer,
                                                     ByVal columnIndex As Integer, ByVal formattedValue As String) As Boolean

        ' As in the heater check, the row is identified by its label in column 0.
        Dim namestr As String = dgv(0, rowIndex).Value.ToString()

        Dim ret As Boolean = True

        Select Case namestr
            Case OPENING_TITLE1, OPENING_TITLE2
                ' Opening titles are free text limited to 21 characters.
                If 21 < formattedValue.ToString.Length Then
                    ret = False
                End If
            Case Else
                Try
                    ' Every other row must be a combo-box cell, and the value must match one of
                    ' its items exactly. A cell of another type makes DirectCast throw, and the
                    ' Catch turns that into a rejection.
                    Dim chkcell As DataGridViewComboBoxCell = DirectCast(dgv(columnIndex, rowIndex), DataGridViewComboBoxCell)
                    If chkcell.Items.Contains(formattedValue) = False Then
                        ret = False
                    End If
                Catch ex As Exception
                    ret = False
                End Try
        End Select
        Return ret

    End Function

    ''' <summary>
    ''' Builds the function-settings command for one edited row, keyed by the label in column 0.
    ''' Rows with no address, such as date, language and the arc-count rows, return an empty string.
    ''' </summary>
    Private Function settingCopy_Function_CreateCommand(ByVal dgv As DataGridView, ByVal rowIndex As Integer,
                                                        ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        Dim namestr As String = dgv(0, rowIndex).Value.ToString()
        Dim ret As String = ""
        Dim cvalue As String = formattedValue

        Select Case namestr
            Case FUNCTION_SETTINGS  'no address
            Case ECO_MODE
                ' On/off rows send 0001 for ONOFF_ON and 0000 for any other text. The temperature
                ' unit row below does the same, with TEMP_UNIT_F as 0001.
                If formattedValue = ONOFF_ON Then
                    cvalue = "0001"
                Else
                    cvalue = "0000"
                End If
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ECO_MODE) & cvalue
            Case SLEEP_BATTERY
                ' The four sleep and power-off rows share SpliceProgramPlus_SleepStrToCode to turn
                ' the chosen text into a code, and only the parameter number differs between them.
                cvalue = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SLEEP_TIME_DC) & cvalue
            Case AUTO_POWER_OFF_BATTERY
                cvalue = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUTO_POWER_OFF_TIME_DC) & cvalue
            Case SLEEP_AC
                cvalue = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SLEEP_TIME_AC) & cvalue
            Case AUTO_POWER_OFF_AC
                cvalue = SpliceProgramPlus_SleepStrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUTO_POWER_OFF_TIME_AC) & cvalue
            Case SCREEN_BRIGHTNESS
                ' Brightness and volume pass the number through FMT4 rather than a text lookup.
                cvalue = FMT4(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_MONITOR_BRIGHTNESS) & cvalue
            Case DATE_YYYY_MM_DD_HH_MM  'no address
            Case LANGUAGE  'no address
            Case TEMPERATURE_UNIT
                If formattedValue = TEMP_UNIT_F Then
                    cvalue = "0001"
                Else
                    cvalue = "0000"
                End If
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_TEMP_UNIT) & cvalue
            Case SOUND
                cvalue = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SPEAKER) & cvalue
            Case VOLUME
                cvalue = FMT4(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUDIO_VOLUME) & cvalue

                '↓非手動による追加****************************************************************************************
            Case TOUCH_SOUND, ERROR_SOUND, SPLICE_SOUND, HEATER_SOUND, SHUTTER_SOUND _
                , STARTUP_SOUND
                Dim i As Integer
                Dim bit As Integer = 0
                Dim wName As String
                Dim wVal As String
                Dim wBit As Integer

                ' All six sound rows share one buzzer parameter, so editing any one of them
                ' rebuilds the whole mask from every sound row in the grid.
                For i = 0 To dgv.RowCount - 1

                    wName = dgv(0, i).Value.ToString()
                    wVal = ""
                    wBit = 0

                    ' Rows that are not sound rows are skipped, so the scan does not depend on
                    ' where the sound rows sit.
                    Select Case wName
                        Case TOUCH_SOUND, ERROR_SOUND, SPLICE_SOUND, HEATER_SOUND, SHUTTER_SOUND _
                            , STARTUP_SOUND
                        Case Else
                            Continue For
                    End Select

                    ' The row being edited takes formattedValue instead of its cell contents.
                    If (namestr = wName) Then
                        wVal = formattedValue
                    Else
                        Dim d As Integer
                        Dim diffinfo As uctSplicerSettings_SettingCopy.t_diff_info
                        ' Other sound rows first look for a pending change with the same row index
                        ' in settignCopyControl and take its after value. The first match wins.
                        For d = 0 To settignCopyControl.getDiffInfoCount() - 1
                            diffinfo = settignCopyControl.getDiffInfoByIdx(d)
                            If diffinfo.row_idx = i Then
                                wVal = diffinfo.aft_val
                                Exit For
                            End If
                        Next d

                        ' With no pending change, or one whose after value is empty, the current
                        ' cell text is used. A cell that cannot be read falls back to empty, which
                        ' counts as off.
                        If wVal = "" Then
                            Try
                                wVal = dgv(columnIndex, i).Value.ToString()
                            Catch ex As Exception
                                wVal = ""
                            End Try
                        End If
                    End If

                    ' Any of the three ON texts sets the row's bit. Every other value, including
                    ' empty, leaves it clear.
                    Select Case wVal
                        Case ONOFF_ON, ONOFF_ON1, ONOFF_ON2
                            wBit = 1
                        Case Else
                            wBit = 0
                    End Select
                    ' The bit positions are touch 0, error 1 or 2, splice 3, heater 4, shutter 5
                    ' and startup 6. For example, touch on, error ONOFF_ON2 and heater on give 1 +
                    ' 4 + 16 = 21.
                    Select Case wName
                        Case TOUCH_SOUND
                            bit = bit + (wBit)
                        Case ERROR_SOUND
                            ' Error sound uses bit 1 for ONOFF_ON1 and bit 2 for ONOFF_ON2. Plain
                            ' ONOFF_ON sets wBit but adds nothing to the mask here.
                            If wVal = ONOFF_ON1 Then
                                bit = bit + (wBit << 1)
                            ElseIf wVal = ONOFF_ON2 Then
                                bit = bit + (wBit << 2)
                            End If
                        Case SPLICE_SOUND
                            bit = bit + (wBit << 3)
                        Case HEATER_SOUND
                            bit = bit + (wBit << 4)
                        Case SHUTTER_SOUND
                            bit = bit + (wBit << 5)
                        Case STARTUP_SOUND
                            bit = bit + (wBit << 6)
                    End Select

                    ' The scan stops at the startup row, so a sound row placed after it in the
                    ' grid would not be read.
                    If wName = STARTUP_SOUND Then
                        Exit For
                    End If
                Next i
                ' The summed mask goes through FMT4 and is sent as the buzzer parameter.
                cvalue = FMT4(bit)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_BUZZER) & cvalue
            Case LIGHT_FOR_V_GROOVE
                cvalue = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_HAND_LAMP) & cvalue

            Case SCREEN_ROTATION
                cvalue = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_MONITOR_POSITION) & cvalue
            Case OPENING_TITLE1
                ' Opening titles are sent as plain text after their own prefix, with no parameter
                ' number.
                ret = "BM11" & formattedValue
            Case OPENING_TITLE2
                ret = "BM12" & formattedValue
            Case CAUTION_FOR_ARC_COUNT, WARNING_FOR_ARC_COUNT  'FW非公開
            Case ARC_TEST_DIALOG_SETTINGS
                cvalue = SplicePlogramPlus_StrToCode(formattedValue)
                ret = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ARCTEST_DIALOG_SW) & cvalue
        End Select

        ' The result is empty for any label with no command, including labels not listed in the
        ' Select.
        Return ret
    End Function
#End Region

End Class
