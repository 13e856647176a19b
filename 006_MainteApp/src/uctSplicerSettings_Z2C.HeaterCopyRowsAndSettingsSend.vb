' Pushes edits from the splicer settings grids out as command strings and fills the heater program
' grid from copied program data. Each send handler reads the row label in column 0 of the edited
' row and chooses a parameter ID for it. It turns the pending cell text into a four-character code
' through the string-to-code helpers and joins prefix, padded ID and code before calling
' sendCommand. The validating handler for the function grid runs before its send handler and
' cancels over-long titles. The FMT helpers left-pad values to the fixed widths the commands use.
Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

#Region "Enum"

#Region "Heater Setting"
#End Region

#Region "Splice Setting"
#End Region

#Region "Splice Program Plus"

#End Region

#End Region

#Region "Functions"
    ''' <summary>Set copied heater program data into the heater program grid</summary>
    Private Sub setCopyDataRowValue(ByVal copyDataInfo As frmAddHeaterProgramZ2C.clsCopyDataInfo, ByVal programNumberList As Dictionary(Of String, Integer), ByVal sCopyHeaderName As String)

        ' The target column index is the program's stored index plus one, which matches the "col"
        ' & index column names used when writing cells below.
        Dim iDataColumnIndex As Integer = 0
        Dim sNewColumnHeaderCaption As String

        ' A program number already in the grid overwrites its existing column; an unknown one gets
        ' a new column at the right.
        If programNumberList.ContainsKey(copyDataInfo.sProgramNumberVal) Then
            iDataColumnIndex = programNumberList(copyDataInfo.sProgramNumberVal) + 1
        Else
            ' The new column's name suffix is one past the current column count, and its header
            ' continues the numbering of the last column. For example, a last header "Data 7"
            ' strips to "7" and becomes "Data 8". A non-numeric remainder is used as the caption
            ' without the "Data " prefix.
            iDataColumnIndex = dgvHeaterProgram.Columns.Count + 1
            sNewColumnHeaderCaption = dgvHeaterProgram.Columns(dgvHeaterProgram.Columns.Count - 1).HeaderText
            sNewColumnHeaderCaption = sNewColumnHeaderCaption.Replace("Data ", "")

            If IsNumeric(sNewColumnHeaderCaption) Then
                sNewColumnHeaderCaption = "Data " & (Convert.ToInt32(sNewColumnHeaderCaption) + 1).ToString
            End If

            ' A DataGridView refuses to add a column whose sort mode is automatic, the default for
            ' Columns.Add, while full-column selection is active. Clearing the selection and
            ' switching to cell selection first lets the add succeed.
            dgvHeaterProgram.ClearSelection()
            dgvHeaterProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgvHeaterProgram.Columns.Add("col" & iDataColumnIndex.ToString, sNewColumnHeaderCaption)
            dgvHeaterProgram.Columns("col" & iDataColumnIndex.ToString).Width = DEF_COL_WIDTH
            dgvHeaterProgram.Columns("col" & iDataColumnIndex.ToString).SortMode = DataGridViewColumnSortMode.NotSortable
        End If
        ' Rows are matched by the label text in column 0, so every row must have a non-null label.
        ' Labels with an empty Case, and labels not listed, leave their cells in the target column
        ' unchanged.
        For Each eRow As DataGridViewRow In dgvHeaterProgram.Rows
            With copyDataInfo
                Select Case eRow.Cells(0).Value.ToString
                    Case HEATER_PROGRAM
                    Case "Program Number"
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sProgramNumberVal
                    Case HEAT_ID_NAME
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sHeaterIDNameVal
                    Case "Abbreviated name"
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sAbbreviatedNameVal
                    Case SLEEVE_ID_NAME
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sSleeveIDNameVal
                    Case "Template"
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sTemplateVal
                    Case "Note"
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sNoteVal
                    Case PREHEATING_TEMPERATURE
                    Case PREHEATING_TIME
                    Case HEAT_UP_TEMPERATURE_A
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sHeatUpTempAVal
                    Case HEATING_DURATION_A
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sHeatingDurationAVal
                    Case HEAT_UP_TEMPERATURE_B
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sHeatUpTempBVal
                    Case HEATING_DURATION_B
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sHeatingDurationBVal
                    Case HEAT_OPERATION_C
                    Case HEAT_UP_TEMPERATURE_C
                    Case HEATING_DURATION_C
                    Case FINISH_TEMPERATURE
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sFinishTempVal
                    Case ADD_COOLING_FINISH_TEMPERATURE
                        dgvHeaterProgram("col" & iDataColumnIndex.ToString, eRow.Index).Value = .sAddCoolingFinishTempVal

                End Select
            End With
        Next
        ' Scrolls the grid so the rightmost column, which is the one just added when a new column
        ' was created, is in view.
        dgvHeaterProgram.FirstDisplayedScrollingColumnIndex = dgvHeaterProgram.Columns.Count - 1

    End Sub


    Private Sub opeartionSettingsValidatingProcess(ByVal dgv As DataGridView, _
                                              ByVal e As DataGridViewCellValidatingEventArgs)

    End Sub

    Private Sub opeartionSettingsCommandSendProcess(ByVal dgv As DataGridView, _
                                              ByVal e As DataGridViewCellValidatingEventArgs)

        ' The row label decides which parameter the edit belongs to; the section header row
        ' matches an empty Case and sends nothing.
        Dim sTmpName As String = dgv(0, e.RowIndex).Value.ToString
        Dim sCmd As String = ""
        Dim sCodeVal As String = ""

        Select Case sTmpName
            Case OPERATION_SETTINGS
            Case ARC_PAUSE
                ' e.FormattedValue is used because during CellValidating the cell's Value still
                ' holds the old entry. Text with no mapping in SplicePlogramPlus_StrToCode gives
                ' an empty code.
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                ' Each command is FUNCTION_CMD_SET, the four-digit parameter ID, then the
                ' four-character code. For example, an ID of 5 with "ON" mapped to "0001" gives
                ' FUNCTION_CMD_SET & "0005" & "0001".
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ARC_PAUSE) & sCodeVal
            Case RE_ALIGN_AFTER_ARC_PAUSE
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_REALIINE_AFTER_PAUSE) & sCodeVal
            Case AUTO_START
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_AUTO_START) & sCodeVal
            Case HEATER_AUTO_START
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_HEATER_AUTO_START) & sCodeVal
            Case ADD_ARC
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ARC_ADD) & sCodeVal
            Case ADD_ARC_SETTINGS
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ARC_ADD_ENT) & sCodeVal
            Case IGNORE_CLEAVE_ANGLE_LIMIT
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_EDGE_ANGLE) & sCodeVal
            Case IGNORE_CLEAVE_ERRORS
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_EDGE_FIGURE) & sCodeVal
            Case FIBER_INSERTION_SCREEN
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_FIBER_INSERT) & sCodeVal
            Case PRE_FUSION_SCREEN
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_PRE_FUSION) & sCodeVal
            Case ARC_SCREEN
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_ARC) & sCodeVal
            Case POST_FUSION_SCREEN
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_POST_FUSION) & sCodeVal
            Case EST_LOSS_SCREEN
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_LOSS) & sCodeVal
            Case POSTSPLICE_ACTION_PROOF_RESET
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                ' This row uses an ID from Z2C_SP_PARAM rather than Z2C_OP_PARAM, although the
                ' command prefix is the same.
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_SP_PARAM.SP_END_SPLICE_PROCESS) & sCodeVal
            Case Else

        End Select

        ' Rows that build no command, such as the header row or any unlisted label, send nothing.
        If sCmd <> "" Then
            sendCommand(sCmd)
        End If

        Return

    End Sub


    Private Sub functionValidatingProcess(ByVal dgv As DataGridView, _
                                          ByVal e As DataGridViewCellValidatingEventArgs)

        ' Rejects opening titles longer than 21 characters; exactly 21 passes. Setting e.Cancel
        ' keeps the user in the cell until the text fits, so the send handler never sees a longer
        ' title.
        Dim sTmpName As String = dgv(0, e.RowIndex).Value.ToString

        Select Case sTmpName
            Case OPENING_TITLE1, OPENING_TITLE2
                If 21 < e.FormattedValue.ToString.Length Then
                    e.Cancel = True
                End If
            Case Else

        End Select

        Return

    End Sub


    Private Sub functionCommandSendProcess(ByVal dgv As DataGridView, _
                                           ByVal e As DataGridViewCellValidatingEventArgs)

        Dim sCmd As String
        Dim sTmpName As String = dgv(0, e.RowIndex).Value.ToString
        sCmd = ""
        Dim sCodeVal As String = ""

        Select Case sTmpName
            Case FUNCTION_SETTINGS
            Case ECO_MODE
                ' Eco mode and temperature unit are two-state: the listed value gives "0001" and
                ' any other text gives "0000".
                If e.FormattedValue.ToString = ONOFF_ON Then
                    sCodeVal = "0001"
                Else
                    sCodeVal = "0000"
                End If
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ECO_MODE) & sCodeVal
            Case SLEEP_BATTERY
                ' Sleep and auto power-off times for battery and AC all share the sleep-time code
                ' table.
                sCodeVal = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SLEEP_TIME_DC) & sCodeVal
            Case AUTO_POWER_OFF_BATTERY
                sCodeVal = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_AUTO_POWER_OFF_TIME_DC) & sCodeVal
            Case SLEEP_AC
                sCodeVal = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SLEEP_TIME_AC) & sCodeVal
            Case AUTO_POWER_OFF_AC
                sCodeVal = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_AUTO_POWER_OFF_TIME_AC) & sCodeVal
            Case SCREEN_BRIGHTNESS
                ' Brightness and volume send the entered number itself, padded to four characters.
                ' For example, 7 becomes "0007".
                sCodeVal = FMT4(e.FormattedValue)
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_MONITOR_BRIGHTNESS) & sCodeVal
            Case DATE_YYYY_MM_DD_HH_MM
            Case LANGUAGE
            Case TEMPERATURE_UNIT
                If e.FormattedValue.ToString = TEMP_UNIT_F Then
                    sCodeVal = "0001"
                Else
                    sCodeVal = "0000"
                End If
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_TEMP_UNIT) & sCodeVal
            Case SOUND
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SPEAKER) & sCodeVal
            Case VOLUME
                sCodeVal = FMT4(e.FormattedValue)
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_AUDIO_VOLUME) & sCodeVal
            ' All six sound rows share one bitmask parameter, so editing any one of them rebuilds
            ' and sends the whole mask from every sound row.
            Case TOUCH_SOUND, ERROR_SOUND, SPLICE_SOUND, HEATER_SOUND, SHUTTER_SOUND, STARTUP_SOUND
                Dim iBuzzerSoundVal As Integer = 0
                For tmpRow As Integer = 0 To dgv.RowCount - 1
                    Dim sTmpRowVal As String = dgv(0, tmpRow).Value.ToString
                    Dim sTmpItemVal As String = ""
                    Dim iTmpItemBit As Integer = 0
                    ' The edited row takes its pending text, and the other rows take their stored
                    ' cell values from the same column.
                    If sTmpName = sTmpRowVal Then
                        sTmpItemVal = e.FormattedValue.ToString
                    Else
                        ' A cell with no value throws on ToString, so it is treated as empty and
                        ' counts as off.
                        Try
                            sTmpItemVal = dgv(e.ColumnIndex, tmpRow).Value.ToString
                        Catch
                            sTmpItemVal = ""
                        End Try
                    End If
                    ' Any of the three "on" spellings sets the row's bit; anything else clears it.
                    If sTmpItemVal = ONOFF_ON OrElse sTmpItemVal = ONOFF_ON1 OrElse _
                        sTmpItemVal = ONOFF_ON2 Then
                        iTmpItemBit = 1
                    Else
                        iTmpItemBit = 0
                    End If
                    ' Bit layout: touch is bit 0, error sound level 1 is bit 1 and level 2 is bit
                    ' 2, splice is bit 3, heater is bit 4, shutter is bit 5 and startup is bit 6.
                    ' For example, touch on, error on level 2 and heater on gives 1 + 4 + 16 = 21,
                    ' which is sent as "0021".
                    Select Case sTmpRowVal
                        Case TOUCH_SOUND
                            iBuzzerSoundVal += iTmpItemBit
                        Case ERROR_SOUND
                            ' The error sound chooses its bit from which on-level was picked, not
                            ' from the generic on flag.
                            If sTmpItemVal = ONOFF_ON1 Then
                                iBuzzerSoundVal += (iTmpItemBit << 1)
                            ElseIf sTmpItemVal = ONOFF_ON2 Then
                                iBuzzerSoundVal += (iTmpItemBit << 2)
                            End If
                        Case SPLICE_SOUND
                            iBuzzerSoundVal += (iTmpItemBit << 3)
                        Case HEATER_SOUND
                            iBuzzerSoundVal += (iTmpItemBit << 4)
                        Case SHUTTER_SOUND
                            iBuzzerSoundVal += (iTmpItemBit << 5)
                        Case STARTUP_SOUND
                            iBuzzerSoundVal += (iTmpItemBit << 6)
                            ' The scan stops at the startup row, so sound rows below it are not
                            ' counted. The startup row has to stay last among the sound rows for
                            ' the mask to be complete.
                            Exit For
                    End Select
                Next tmpRow
                sCodeVal = FMT4(iBuzzerSoundVal)
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_BUZZER) & sCodeVal
            Case LIGHT_FOR_V_GROOVE
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_HAND_LAMP) & sCodeVal
            Case SCREEN_ROTATION
                sCodeVal = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                sCmd = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_MONITOR_POSITION) & sCodeVal
            Case OPENING_TITLE1
                ' Opening titles are sent as raw text after a fixed prefix, with no parameter ID
                ' or padding.
                sCmd = "BM11" & e.FormattedValue.ToString
            Case OPENING_TITLE2
                sCmd = "BM12" & e.FormattedValue.ToString
            Case CAUTION_FOR_ARC_COUNT
            Case WARNING_FOR_ARC_COUNT
            Case Else
        End Select

        If sCmd <> "" Then
            sendCommand(sCmd)
        End If
        ' Only temperature unit and sound call updateData after sending.
        If sTmpName = TEMPERATURE_UNIT OrElse sTmpName = SOUND Then
            updateData()
        End If
        Return

    End Sub


    ''' <summary>String convert to code</summary>
    ''' <param name="Str">[in] String</param>
    ''' <returns>Corresponding Code </returns>
    Private Function SplicePlogramPlus_StrToCode(ByVal Str As String) As String

        ' Input that matches no case returns an empty string. Codes only mean something within one
        ' parameter, so different labels can share a code; for example, core alignment and
        ' adaptive core alignment both give "0001".
        Dim sResult As String = ""
        Select Case Str
            Case Z2C_ALIGN_METHOD_CORE
                sResult = "0001"
            Case ALIGN_METHOD_DIAMETER
                sResult = "0002"
            Case "AIAS"
                sResult = "0003"
            Case ALIGN_METHOD_ATTN
                sResult = "0004"
            Case ALIGN_METHOD_ADAPTIVE
                sResult = "0005"
            Case Z2C_ALIGN_METHOD_ADAPTIVE_CORE
                sResult = "0001"
            Case SPLICE_METHOD_AUTOMATIC
                sResult = "0000"
            Case SPLICE_METHOD_MANUAL
                sResult = "0001"
            Case SPLICE_METHOD_QUICK
                sResult = "0002"
            Case ESTIMATING_MODE_HDCM
                sResult = "0001"
            Case "Standard"
                sResult = "0000"
            Case ESTIMATING_MODE_HIGH
                sResult = "0001"
            Case WAVELENGTH_1310
                sResult = "0001"
            Case WAVELENGTH_1550
                sResult = "0002"
            Case "OFF"
                sResult = "0000"
            Case ONOFF_ON
                sResult = "0001"
            Case DISPLAY_OFF
                sResult = "0000"
            Case DISPLAY_ON
                sResult = "0001"
            Case X_OR_Y_ONLY
                sResult = "0000"
            Case X_BWSIDE_Y
                sResult = "0001"
            Case X_BESIDE_Y
                sResult = "0002"
            Case POST_SPLICE_NONE_OPEN
                sResult = "0000"
            Case POST_SPLICE_AUTO_OPEN
                sResult = "0001"
            Case POST_SPLICE_NONE_KEY
                sResult = "0002"
            Case DISPLAY_MONIOTOR_FRONT
                sResult = "0000"
            Case DISPLAY_MONIOTOR_BACK
                sResult = "0001"
            Case DISPLAY_MONIOTOR_AUTO
                sResult = "0002"
        End Select

        Return sResult

    End Function

    ''' <summary>String convert to code</summary>
    ''' <param name="Str">[in] String</param>
    ''' <returns>Corresponding Code </returns>
    Private Function SpliceProgramPlus_SleepStrToCode(ByVal Str As String) As String

        ' Minute settings map to their minute count, while OFF and the second settings use 0011 to
        ' 0016, so the two groups never share a code. Unlisted text returns an empty string.
        Dim sResult As String = ""

        Select Case Str
            Case "OFF"
                sResult = "0011"  'for internal management and conversion to show.
            Case SLEEP_10_SEC
                sResult = "0012"  'for internal management and conversion to show.
            Case SLEEP_20_SEC
                sResult = "0013"  'for internal management and conversion to show.
            Case SLEEP_30_SEC
                sResult = "0014"  'for internal management and conversion to show.
            Case SLEEP_40_SEC
                sResult = "0015"  'for internal management and conversion to show.
            Case SLEEP_50_SEC
                sResult = "0016"  'for internal management and conversion to show.
            Case SLEEP_1_MIN
                sResult = "0001"
            Case SLEEP_2_MIN
                sResult = "0002"
            Case SLEEP_3_MIN
                sResult = "0003"
            Case SLEEP_4_MIN
                sResult = "0004"
            Case SLEEP_5_MIN
                sResult = "0005"
            Case SLEEP_6_MIN
                sResult = "0006"
            Case SLEEP_7_MIN
                sResult = "0007"
            Case SLEEP_8_MIN
                sResult = "0008"
            Case SLEEP_9_MIN
                sResult = "0009"
            Case SLEEP_10_MIN
                sResult = "0010"
        End Select

        Return sResult

    End Function


    ''' <summary>Convert numbers to codes</summary>
    ''' <param name="strNum">[In] Convert numbers</param>
    ''' <returns>Corresponding Code </returns>
    Private Function SplicePlogramPlus_NumToCode(ByVal strNum As String) As String

        ' Scales by 100 and pads to four digits; for example, "1.5" becomes 150 and then "0150".
        ' Non-numeric input returns an empty string. Convert.ToInt16 rounds to the nearest even
        ' integer and throws OverflowException when the scaled value is above 32767.
        Dim strCode As String = ""
        If IsNumeric(strNum) Then
            strCode = Convert.ToInt16(Convert.ToDouble(strNum) * 100).ToString().PadLeft(4, "0"c)
        End If

        Return strCode

    End Function

    Private Function FMT2(ByVal obj As Object) As String
        ' PadLeft only lengthens, so values wider than the target width pass through unchanged.
        FMT2 = CType(obj, String).PadLeft(2, "0"c)
    End Function


    Private Function FMT3(ByVal obj As Object) As String
        FMT3 = CType(obj, String).PadLeft(3, "0"c)
    End Function


    Private Function FMT4(ByVal obj As Object) As String
        ' Used for both parameter IDs and codes. For example, FMT4(21) gives "0021", and a
        ' five-character value stays five characters.
        FMT4 = CType(obj, String).PadLeft(4, "0"c)
    End Function

#End Region

End Class
