' Copies one heater program column of the splicer settings grid to a new program, and checks and
' sends edits of heater program cells to the device. heaterProgramCopyProcess loads the selected
' editable column, with each row's minimum and maximum, into a copy dialog. On OK it sends the
' commands built from the dialog's data, then calls setCopyDataRowValue to fill a grid column and
' reapplies row types, formats and tooltips. The validating and command-send routines both look up
' the edited row by the item name in column 0 and take the program number from row 0 of the edited
' column. Rows whose name has no case are neither checked nor sent.
Option Strict Off
Option Explicit On
Imports common
Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

    ' ################################################################################
    ' ### ヒータープログラム関連
    '  ヒータープログラムの項目名定数定義
    '  ヒータープログラムコマンド定数定義

    ' ヒータープログラムコマンドのヒーターTemplate値

    ' ヒータープログラムコマンドのヒータークーリング値

    ' ONOFF_ON

    ' 項目名・データ型 辞書定義
    ' 項目名・表示書式 辞書定義


    ''' --------------------------------------------------
    ''' <summary>
    '''     コピーするデータの反映処理をする。 </summary>
    ''' <param name="copyDataInfo">コピーするデータ</param>
    ''' --------------------------------------------------
    Private Sub setCopyDataRowValue(ByVal copyDataInfo As frmAddSpliceProgramZ2C.clsCopyDataInfo, ByVal programNumberList As Dictionary(Of String, Integer), ByVal sCopyHeaderName As String)

        ' 貼り付け列
        Dim nCopiedCol As Integer = 0
        Dim sHeaderName As String
        Dim sCopiedCol As String

        ' 新設のプログラム番号を決める
        If (programNumberList.ContainsKey(copyDataInfo.sProgramNumberVal)) Then
            nCopiedCol = programNumberList(copyDataInfo.sProgramNumberVal) + 1
        Else
            ' The new column's name number is one past the column count, so with 10 columns the
            ' new column is named "col11".
            nCopiedCol = (dgvSpliceProgram.Columns.Count + 1)
            ' Userプログラム0番目の名称は最後列の名称+1とする
            '  例) 最終列の名称が”Data 45” → Userプログラム0番の名称は”Data 46”とする
            sHeaderName = dgvSpliceProgram.Columns(dgvSpliceProgram.Columns.Count - 1).HeaderText
            ' Only a header of the form "Data n" is renumbered. For any other last header, the
            ' text left after removing "Data " becomes the new header unchanged.
            sHeaderName = sHeaderName.Replace("Data ", "")
            If (IsNumeric(sHeaderName)) Then
                sHeaderName = "Data " & (Convert.ToInt32(sHeaderName) + 1).ToString
            End If
            ' Any selection is cleared and the mode set to single cells before the column is
            ' added, because a column cannot be added while the grid is in a column-selection
            ' mode.
            dgvSpliceProgram.ClearSelection()
            dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgvSpliceProgram.Columns.Add("col" & nCopiedCol.ToString(), sHeaderName)
            dgvSpliceProgram.Columns("col" & nCopiedCol.ToString()).Width = DEF_COL_WIDTH
            dgvSpliceProgram.Columns("col" & nCopiedCol.ToString()).SortMode = DataGridViewColumnSortMode.NotSortable
        End If

        ' Every write below addresses the target column by this name, whether it was just added or
        ' reused.
        sCopiedCol = "col" & nCopiedCol.ToString()

        '  スプライス編集時にコピーを行った場合の移行時表示更新
        '    CopyDataInfoクラスのローカル変数名称が示す内容に合わせカスタム項目名を定義
        '  Z2/FSM-40S+対応
        With copyDataInfo
            ' Values are placed by row position, not by item name, so this mapping holds only
            ' while the grid's rows keep this exact order. Rows past 44 are left untouched.
            For r As Integer = 0 To dgvSpliceProgram.RowCount - 1
                Select Case r
                    Case 0
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sProgramNumberVal
                    Case 1
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sNameNameVal
                    Case 2
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sAbbreviatedNameVal
                    Case 3
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sTemplateVal
                    Case 4
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sNoteVal
                    Case 5
                        ' Offset values are shown relative to "Standard": "5" becomes
                        ' "Standard+5", and "-3" becomes "Standard-3" because the minus sign comes
                        ' from the value itself. Convert.ToInt32 throws here if the value is not
                        ' an integer string.
                        If (0 <= Convert.ToInt32(.sArcPowerVal)) Then
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard+" & .sArcPowerVal
                        Else
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard" & .sArcPowerVal
                        End If
                    Case 6
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sAutoPowerVal
                    Case 7
                        If (0 <= Convert.ToInt32(.sGapsetPositionVal)) Then
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard+" & .sGapsetPositionVal
                        Else
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard" & .sGapsetPositionVal
                        End If
                    Case 8
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sCleaningArcTimeVal
                    Case 9
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sGapVal
                    Case 10
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sCleaveAngleLimitVal
                    Case 11
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sFiberDetectionVal
                    Case 12
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sCoreAngleLimitVal
                    Case 13
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sArcTimeVal
                    Case 14
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sPrefuseTimeVal
                    Case 15
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sPrefusePowerVal
                    Case 16
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sOverlapVal
                    Case 17
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sFiberPullingVal
                    Case 18
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sFiberPullingStartVal
                    Case 19
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sFiberPullingLengthVal
                    Case 20
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sFiberPullingSpeedVal
                    Case 21
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sAlignMethodVal
                    Case 22
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sAIASVal
                    Case 23
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sSpliceMethodVal
                    Case 24
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sMFDMismatchCoefVal
                    Case 25
                        ' Transmission loss(Algo-R LOSS)
                        If (frm.isSupportFsmaVer250t72Cz2C) Then
                            ' The program number is read back from row 0 of the same column, which
                            ' case 0 has already filled because rows are visited in ascending
                            ' order.
                            Dim no As Integer = CInt(dgvSpliceProgram.Item(sCopiedCol, 0).Value.ToString)
                            Dim sSpliceResponse As String = getCommandValue(SPLICE_CMD_GET & FMT3(no) & FMT2(81))
                            ' The device reply is taken as tenths and shown with one decimal, so a
                            ' reply of "25" is shown as "2.5". CInt throws if the reply is not
                            ' numeric.
                            sSpliceResponse = Format(CInt(sSpliceResponse) / 10, "#0.0")
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = sSpliceResponse
                        Else
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = .sTargetLossVal
                        End If
                    Case 26
                        ' ATTN fiber-core mismatch offset(dB)
                        If (frm.isSupportFsmaVer250t72Cz2C) Then
                            Dim dgvRowsNo As Integer = CInt(dgvSpliceProgram.Item(sCopiedCol, 0).Value.ToString)
                            Dim loss As String = getCommandValue("AN01" & FMT3(dgvRowsNo))
                            loss = Format(CInt(loss) / 10, "#0.0")
                            ' Writes to row 26 by its fixed index, which is the same row as r in
                            ' this case. The reply is scaled by ten in the same way as row 25.
                            dgvSpliceProgram.Item(sCopiedCol, 26).Value = loss
                        Else
                            dgvSpliceProgram.Item(sCopiedCol, r).Value = .sFiberCoreOffsetforATTNVal
                        End If
                    Case 27
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sATTNCoefVal
                    Case 28
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sWavelengthVal
                    Case 29
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sMFDLVal
                    Case 30
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sMFDRVal
                    Case 31
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sEstLossCoefVal
                    Case 32
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sMinimumLossVal
                    Case 33
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sEstLossLimitVal
                    Case 34
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sRearcTimeVal
                    Case 35
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sEstimationModeVal
                    Case 36
                        ' Unlike rows 5 and 7, a non-numeric value here leaves the cell as it was
                        ' instead of throwing.
                        If (IsNumeric(.sRearcPowerVal)) Then
                            If (0 <= Convert.ToInt32(.sRearcPowerVal)) Then
                                dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard+" & .sRearcPowerVal
                            Else
                                dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard" & .sRearcPowerVal
                            End If
                        End If
                    Case 37
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sProofTestVal
                    Case 38
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .sBubbleCheckVal
                    Case 39
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .s2ndArcVal
                    Case 40
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .s2ndArcTimeVal
                    Case 41
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .s2ndArcTimeOnVal
                    Case 42
                        dgvSpliceProgram.Item(sCopiedCol, r).Value = .s2ndArcTimeOffVal
                    Case 43
                        If (IsNumeric(.s2ndArcPowerVal)) Then
                            If (0 <= Convert.ToInt32(.s2ndArcPowerVal)) Then
                                dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard+" & .s2ndArcPowerVal
                            Else
                                dgvSpliceProgram.Item(sCopiedCol, r).Value = "Standard" & .s2ndArcPowerVal
                            End If
                        End If
                    Case 44
                        ' The waiting time is written only when the 2nd arc rows are displayed.
                        If (Me.is2ndArcDisp = True) Then
                            For Each col As DataGridViewColumn In dgvSpliceProgram.Columns
                                If 3 < col.Index Then

                                    ' Every column after index 3, not only the copied one, whose
                                    ' row 39 (2nd arc) reads ONOFF_ON gets this copied waiting
                                    ' time in row 44.
                                    If (dgvSpliceProgram.Item(col.Index, 39).Value.ToString = ONOFF_ON) Then
                                        dgvSpliceProgram.Item(col.Index, r).Value = .s2ndArcWaitingTimeVal
                                    End If
                                End If
                            Next
                        End If

                End Select
            Next
        End With

        ' ヒータープログラムの一覧の最後の列へスクロールする
        dgvSpliceProgram.FirstDisplayedScrollingColumnIndex = dgvSpliceProgram.Columns.Count - 1
    End Sub ' setCopyDataRowValue

    ''' <summary>
    ''' Cancels the cell edit when the new value breaks the rule chosen for the row's item name.
    ''' Name rows get a maximum length, and temperature or duration rows must be whole numbers
    ''' between the row's minimum in column 2 and its maximum in column 3, both inclusive. Rows with
    ''' no case stay CHK.NONE and accept anything.
    ''' </summary>
    Private Sub heaterProgramValidatingProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        ' Column 0 holds the item name, and every check choice below depends on it.
        Dim rowItemName As String = dgv.Item(0, e.RowIndex).Value.ToString()
        Dim chkKind As CHK = CHK.NONE
        Dim maxLen As Integer = 0

        '  スプライス編集時にコピーを行った場合の移行時表示更新
        '    Validating時チェック要項のカスタム項目名を追加
        Select Case rowItemName
            ' Text limits are inclusive. A 20-character heater ID name is accepted and a
            ' 21-character one is cancelled.
            Case HEAT_ID_NAME
                chkKind = CHK.MAX
                maxLen = 20
            Case "Abbreviated name"
                chkKind = CHK.MAX
                maxLen = 13
            Case SLEEVE_ID_NAME
                chkKind = CHK.MAX
                maxLen = SLEEVE_ID_NAME_MAX

                '  ファーム250対応
            Case "Note"
                chkKind = CHK.MAX
                maxLen = 21
            Case HEAT_UP_TEMPERATURE_A
                chkKind = CHK.NUM
            Case HEATING_DURATION_A
                chkKind = CHK.NUM
            Case HEAT_UP_TEMPERATURE_B
                chkKind = CHK.NUM
            Case HEATING_DURATION_B
                chkKind = CHK.NUM
            Case FINISH_TEMPERATURE
                chkKind = CHK.NUM
            Case ADD_COOLING_FINISH_TEMPERATURE
                chkKind = CHK.NUM
        End Select

        ' Setting e.Cancel keeps the grid on the cell until the user enters an accepted value.
        Select Case chkKind
            Case CHK.NUM
                If Not IsNumeric(e.FormattedValue.ToString) Then
                    e.Cancel = True
                Else
                    ' For a row with minimum 100 and maximum 250, an entry of 260 or 90 is
                    ' cancelled, while 100 and 250 pass.
                    If Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(dgv.Item(2, e.RowIndex).Value) _
                        OrElse Convert.ToDouble(dgv.Item(3, e.RowIndex).Value) < Convert.ToDouble(e.FormattedValue) Then
                        e.Cancel = True
                    End If
                End If
                If Not e.Cancel Then
                    ' The whole-number check runs only after the range check passed, so 150.5 in a
                    ' 100 to 250 row is cancelled here because its fractional part is 0.5.
                    If Not CDbl(e.FormattedValue) - Math.Floor(CDbl(e.FormattedValue)) = 0 Then
                        e.Cancel = True
                    End If
                End If
            Case CHK.MAX
                ' Only length is checked, so empty text is accepted for name rows.
                If maxLen < e.FormattedValue.ToString.Length Then
                    e.Cancel = True
                End If
        End Select

    End Sub ' heaterProgramValidatingProcess

    ''' <summary>
    ''' Builds the single device command for an edited heater cell from the row's item name and
    ''' sends it. Rows with an empty case, or whose command stays empty, send nothing.
    ''' </summary>
    Private Sub heaterProgramCommandSendProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        Dim rowItemName As String = dgv.Item(0, e.RowIndex).Value.ToString()
        Dim sCommand As String = ""
        Dim sValue As String = e.FormattedValue.ToString()
        ' The program number comes from row 0 of the edited column and is padded to three digits,
        ' so "7" becomes "007".
        Dim pgNum As String = dgv.Item(e.ColumnIndex, 0).Value.ToString().PadLeft(3, "0"c)

        '  ファーム250対応
        '  "Degree C"で記載されている行かどうか？
        If (dgv.Rows(e.RowIndex).Cells(1).Value.ToString = DEGREE_C) Then
            Dim sValTmp As Double = Convert.ToDouble(e.FormattedValue)
            Dim iTempVal As Integer = modUtil.ConvertFahrenheit(sValTmp)
            sValue = iTempVal.ToString()
        End If

        Select Case rowItemName
            Case HEATER_PROGRAM
            Case "Program Number"
            Case HEAT_ID_NAME
                ' Text items are sent with the raw entered text, not the converted sValue.
                sCommand = HEATER_NAME_SET & pgNum & e.FormattedValue.ToString
            Case "Abbreviated name"
                sCommand = HEATER_ABB_NAME_SET & pgNum & e.FormattedValue.ToString
            Case SLEEVE_ID_NAME
                sCommand = SLEEVE_NAME_SET & pgNum & e.FormattedValue.ToString
            Case "Template"
            Case "Note"
                '  ファーム250対応
                If (frm.isSupportFsmaVer250t72Cz2C) Then
                    ' The note is sent only when the firmware flag is set. Without it, a note edit
                    ' sends nothing.
                    sCommand = "NH02" & pgNum & e.FormattedValue.ToString
                End If
            Case PREHEATING_TEMPERATURE
            Case PREHEATING_TIME
            Case HEAT_UP_TEMPERATURE_A
                ' Each numeric item has its own fixed two-digit item code after the program
                ' number, then "0", then the value formatted by creatCommandCode to width 4.
                sCommand = HEATER_CMD_SET & pgNum & FMT2(17) & "0" & creatCommandCode(sValue, 4)
            Case HEATING_DURATION_A
                sCommand = HEATER_CMD_SET & pgNum & FMT2(21) & "0" & creatCommandCode(sValue, 4)
            Case HEAT_UP_TEMPERATURE_B
                sCommand = HEATER_CMD_SET & pgNum & FMT2(27) & "0" & creatCommandCode(sValue, 4)
            Case HEATING_DURATION_B
                sCommand = HEATER_CMD_SET & pgNum & FMT2(31) & "0" & creatCommandCode(sValue, 4)
            Case HEAT_OPERATION_C
            Case HEAT_UP_TEMPERATURE_C
            Case HEATING_DURATION_C
            Case FINISH_TEMPERATURE
                sCommand = HEATER_CMD_SET & pgNum & FMT2(35) & "0" & creatCommandCode(sValue, 4)
            Case ADD_COOLING_FINISH_TEMPERATURE
                sCommand = HEATER_CMD_SET & pgNum & FMT2(55) & "0" & creatCommandCode(sValue, 4)
        End Select

        ' An empty command means the item is not sent to the device.
        If (sCommand <> "") Then
            sendCommand(sCommand)
        End If
    End Sub ' heaterProgramCommandSendProcess

    ' ヒータープログラムの列（プログラム）をコピーする処理
    Private Sub heaterProgramCopyProcess(ByVal dgv As DataGridView)
        Dim c As String = ""
        Dim sCopyHeaderName As String = ""
        Dim noArr As Integer = 0
        Dim isTemp As Boolean = True
        ' ヒータープログラムコピー画面
        Dim frmAddHeaterProgramZ2C1 As New frmAddHeaterProgramZ2C(Me)
        ' Filled from the "Program Number" row and later used by setCopyDataRowValue to decide
        ' whether an existing column is reused.
        Dim programNumberList As New Dictionary(Of String, Integer)()

        '  ファーム250対応
        frmAddHeaterProgramZ2C1.isSupportFsmaVer250t72Cz2C = frm.isSupportFsmaVer250t72Cz2C

        ' コピーデータを格納する
        For Each cell As DataGridViewCell In dgv.SelectedCells
            ' Only editable columns are copied. When cells from several editable columns are
            ' selected, each one rewrites the dialog data, so the last cell visited in
            ' SelectedCells decides the source column.
            If Not dgv.Columns(cell.ColumnIndex).ReadOnly Then
                sCopyHeaderName = dgv.Columns(cell.ColumnIndex).Name
                For Each row As DataGridViewRow In dgv.Rows
                    With frmAddHeaterProgramZ2C1.copyDataInfo
                        ' Every row of the source column is visited, and the item name in column 0
                        ' picks which copy field it fills. Column 2 is read as the minimum and
                        ' column 3 as the maximum.
                        Select Case row.Cells(0).Value.ToString()
                            Case HEATER_PROGRAM
                            Case "Program Number"
                                ' The list of existing program numbers is handed to the dialog as
                                ' well as kept for setCopyDataRowValue.
                                programNumberList = getProgramNumberList(row)
                                .programNumberList = programNumberList

                                ' 最大/最小値は下位3列目のデータから取得
                                .nProgramNumberMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)

                                ' 選択された列を取得
                                c = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                                ' The proposed new number is one past the program number in the
                                ' last column.
                                noArr = Convert.ToInt32(dgv.Item(dgv.Columns.Count - 1, row.Index).Value)

                                .nProgramNumberMin = HEATER_USER_PGNUM ' USERスタートNo.
                                ' A last number below HEATER_USER_PGNUM is raised to
                                ' HEATER_USER_PGNUM minus one, so the proposal is
                                ' HEATER_USER_PGNUM itself. A last number of HEATER_USER_PGNUM
                                ' plus 4 gives a proposal of HEATER_USER_PGNUM plus 5.
                                If (noArr < HEATER_USER_PGNUM) Then : noArr = (HEATER_USER_PGNUM - 1) : End If
                                .sProgramNumberVal = (noArr + 1).ToString

                                '  スプライス編集時にコピーを行った場合の移行時表示更新
                                '    列挙にオリジナルのものを新たに定義(ヒータープログラム No.xx)。
                                .sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY & COPY_FORM_TITLE & dgv.Item(cell.ColumnIndex, 0).Value.ToString
                            Case HEAT_ID_NAME
                                .sHeaterIDNameVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case "Abbreviated name"
                                .sAbbreviatedNameVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case SLEEVE_ID_NAME
                                .sSleeveIDNameVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case "Template"
                                .sTemplateVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                                '  ファーム250対応
                            Case "Note"
                                If (frm.isSupportFsmaVer250t72Cz2C) Then
                                    .sNoteVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                                Else
                                    .sNoteVal = ""
                                End If
                            Case PREHEATING_TEMPERATURE
                            Case PREHEATING_TIME
                            Case HEAT_UP_TEMPERATURE_A
                                ' Records whether heat-up temperature A is shown in DEGREE_C
                                ' units. This flag goes to getCommandValueList, and it stays True
                                ' if that row is absent.
                                If (dgv.Rows(row.Index).Cells(1).Value.ToString = DEGREE_C) Then
                                    isTemp = True
                                Else
                                    isTemp = False
                                End If
                                ' Each temperature or duration row passes its current value
                                ' together with its range, so the dialog can bound the new values.
                                .nHeatUpTempAMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)
                                .nHeatUpTempAMin = Convert.ToDecimal(dgv.Item(2, row.Index).Value)
                                .sHeatUpTempAVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case HEATING_DURATION_A
                                .nHeatingDurationAMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)
                                .nHeatingDurationAMin = Convert.ToDecimal(dgv.Item(2, row.Index).Value)
                                .sHeatingDurationAVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case HEAT_UP_TEMPERATURE_B
                                .nHeatUpTempBMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)
                                .nHeatUpTempBMin = Convert.ToDecimal(dgv.Item(2, row.Index).Value)
                                .sHeatUpTempBVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case HEATING_DURATION_B
                                .nHeatingDurationBMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)
                                .nHeatingDurationBMin = Convert.ToDecimal(dgv.Item(2, row.Index).Value)
                                .sHeatingDurationBVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case HEAT_OPERATION_C
                            Case HEAT_UP_TEMPERATURE_C
                            Case HEATING_DURATION_C
                            Case FINISH_TEMPERATURE
                                .nFinishTempMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)
                                .nFinishTempMin = Convert.ToDecimal(dgv.Item(2, row.Index).Value)
                                .sFinishTempVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                            Case ADD_COOLING_FINISH_TEMPERATURE
                                .nAddCoolingFinishTempMax = Convert.ToDecimal(dgv.Item(3, row.Index).Value)
                                .nAddCoolingFinishTempMin = Convert.ToDecimal(dgv.Item(2, row.Index).Value)
                                .sAddCoolingFinishTempVal = dgv.Item(cell.ColumnIndex, row.Index).Value.ToString
                        End Select
                    End With
                Next
            End If
        Next

        ' The outer Try makes sure the dialog is disposed on every path, including when nothing
        ' was selected.
        Try
        ' 選択されたプログラムがある場合にコピー処理実行
        If (c <> "") Then

            ' OKボタンがクリックされた場合
            If frmAddHeaterProgramZ2C1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try
                    ' カーソルを矢印付き砂時計にする
                    frm.changeCursor(Cursors.WaitCursor)

                    '  スプライス編集時にコピーを行った場合の移行時表示更新
                    '    メソッドのシグネチャ変更
                    Dim commandList As IList = Me.getCommandValueList(frmAddHeaterProgramZ2C1.copyDataInfo, c, isTemp)
                    ' The copy commands are sent one by one in list order before the grid is
                    ' updated, so the grid shows the new program only after every send returned.
                    For Each s As String In commandList
                        sendCommand(s)
                    Next
                    ' setCopyDataRowValue writes into dgvSpliceProgram, not the dgv passed in.
                    setCopyDataRowValue(frmAddHeaterProgramZ2C1.copyDataInfo, programNumberList, sCopyHeaderName)

                    ' The new column's cells get their data types, formats and tooltips reapplied
                    ' here, since setCopyDataRowValue only sets values.
                    setRowDataType(dgv, Me.dataTypeRowListHeaterProgram, -1)
                    setRowFotmat(dgv, Me.formatRowListHeaterProgram, -1)
                    setHpRowToolTipText(dgv, Me.readOnlyRowListHeaterProgramMgr)
                Finally
                    ' カーソルを元に戻す
                    frm.changeCursor(Cursors.Default)
                End Try
            End If

        End If
        Finally
            ' The dialog is created before any selection check, so disposing it here covers both
            ' the cancelled and the empty-selection paths.
            frmAddHeaterProgramZ2C1.Dispose()
        End Try

    End Sub ' heaterProgramCopyProcess
End Class
