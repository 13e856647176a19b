' Turns edits in a splice-program grid into device command strings, and copies one grid column
' into a new splice program through a dialog. The send routine reads the setting name from column
' 0 of the edited row and the program number from row 0 of the edited column. It joins a command
' prefix, the program number, a two-digit item code and a formatted value, then passes the result
' to sendCommand. The copy routine fills copyDataInfo on frmAddSpliceProgram from the source
' column and the min/max limit columns, then shows the dialog. On OK it adds the program with the
' add routine for the current model (frm.isZ1CPlus) and reapplies row data types, formats and
' tooltips to the grid.
Partial Public Class uctSplicerSettings
    Inherits uctBase

    ''' <summary>
    '''スプライスプログラムコマンド送信処理(S4c)
    ''' </summary>
    Private Sub spliceProgramCommandSendProcessS4C(ByVal dgv As DataGridView, _
                                                           ByVal e As DataGridViewCellValidatingEventArgs)
        ' The setting is chosen by the text in column 0 of the edited row. e.FormattedValue is the
        ' value being validated, which is not yet committed to the cell.
        Dim itemName As String = dgv.Item(0, e.RowIndex).Value.ToString
        ' Every Case either assigns command or leaves with Exit Sub, so sendCommand never receives
        ' this empty starting value.
        Dim command As String = ""

        ' The TEMPLATE row and any item not listed below send nothing.
        Select Case itemName
            Case TEMPLATE
                Exit Sub
            Case ARC_TIME
                ' This is the common layout: SPLICE_CMD_SET, then the program number from row 0
                ' padded to three digits, then a two-digit item code, then the value times 100 as
                ' at least four digits. For example, program 5 with 1.25 gives "005" & "14" &
                ' "0125". Convert.ToInt32 rounds to the nearest integer, with halves going to
                ' even. D4 only pads to four digits and does not cut longer numbers.
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "14" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case PREFUSION_TIME
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "15" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case GAP
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "16" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case OVERLAP
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "17" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case ARC_POWER
                ' Power-style values may carry a "Standard" label. The label is removed, Val
                ' parses the rest, and 100 is added. For example, "Standard+10" becomes "+10",
                ' then 10, then 110, giving "0110"; "Standard-5" gives "0095". Val returns 0 for
                ' text it cannot parse, so plain "Standard" gives "0100".
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "54" _
                         & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
            Case GAPSET_POSITION
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "55" _
                         & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
            Case CLEANING_ARC_TIME
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "26" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case REARC_TIME
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "62" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case SPLICE_METHOD
                ' Choice-type settings go through SplicePlogramPlus_StrToCode to turn the
                ' displayed text into a code. That code is appended as returned, with no D4
                ' padding.
                Dim cValue As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "28" & cValue
            Case FOCUS_L
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "63" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case FOCUS_R
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "64" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case FIBER_DETECTION
                Dim cValue As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "52" _
                         & cValue
            Case CLEAVE_ANGLE_LIMIT
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "30" _
                          & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case CORE_ANGLE_LIMIT
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "61" _
                          & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case EST_LOSS_LIMIT
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "29" _
                                    & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case FIBER_PULLING
                Dim cValue As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "59" _
                                     & cValue
            Case FIBER_PULLING_START
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "19" _
                                    & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case FIBER_PULLING_LENGTH
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "18" _
                                    & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case LOSS_ESTIMATION_MODE
                Dim cValue As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "32" _
                         & cValue
            Case MFD_L
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "65" _
                          & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case MFD_R
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "66" _
                          & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case WAVELENGTH
                Dim cValue As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "05" _
                                  & cValue
            Case MINIMUM_LOSS
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "06" _
                          & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case EST_LOSS_COEF
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "67" _
                          & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case MFD_MISMATCH_COEF
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "09" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case TARGET_LOSS
                ' TARGET_LOSS is scaled by 10 rather than 100. For example, 0.3 gives 3, which is
                ' sent as "0003".
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "50" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 10))
            Case ATTN_COEF
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "51" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case NAME_NAME
                ' A name edit uses SPLICE_NAME_SET and appends the raw text, with no item code and
                ' no padding.
                command = SPLICE_NAME_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & e.FormattedValue.ToString
            Case SECOND_ARC
                Dim cValue As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "75" _
                         & cValue
            Case SECOND_ARC_TIME
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "69" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case SECOND_ARC_TIME_ON
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "70" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case SECOND_ARC_TIME_OFF
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "71" _
                         & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case SECOND_ARC_POWER
                command = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "68" _
                         & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
            Case SECOND_ARC_WAITING_TIME
                ' This setting and the ADD_ARC_* settings below use fixed prefixes with no program
                ' number from the grid. The waiting times are rounded but not scaled, so 3 is sent
                ' as "0003".
                Dim cValue As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue))
                command = "SP10403" & String.Format("{0:D4}", cValue)
            Case ADD_ARC_TIME
                ' The additional-arc times are scaled by 100 like the other times. For example,
                ' 0.5 gives "0050".
                command = "SP10400" _
                            & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case ADD_ARC_TIME_ON
                command = "SP10398" _
                            & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case ADD_ARC_TIME_OFF
                command = "SP10399" _
                            & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case ADD_ARC_POWER
                ' This uses the same "Standard" stripping, Val parsing and +100 offset as
                ' ARC_POWER.
                command = "SP10401" _
                            & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
            Case ADD_ARC_WAITING_TIME
                ' Like SECOND_ARC_WAITING_TIME, this value is rounded without scaling.
                command = "SP10020" _
                            & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue)))
            Case Else
                Exit Sub
        End Select
        ' The command is sent while the cell is still being validated, before the grid commits the
        ' new value.
        sendCommand(command)

    End Sub

    ''' <summary>
    ''' Copies the program in the column of the first selected cell. It gathers each known row's
    ''' value and limits into frmSpliceProgram.copyDataInfo. If the Program Number row supplied a
    ''' source number and the user confirms, it adds the new program and refreshes the grid's row
    ''' settings.
    ''' </summary>
    Private Sub spliceProgramCopyProcess(ByVal dgv As DataGridView)
        Dim sourceColumnIndex As Integer
        Dim frmSpliceProgram As frmAddSpliceProgram
        Dim itemName As String
        Dim sourceProgramNumber As String
        Dim programNumberList As Dictionary(Of String, Integer)
        Dim minimumValue As Integer
        Dim sCopyColumnName As String

        sourceProgramNumber = ""
        sCopyColumnName = ""
        programNumberList = New Dictionary(Of String, Integer)
        ' The dialog is created before any check, so it exists even for a read-only column. It is
        ' released by the Dispose call at the end.
        frmSpliceProgram = New frmAddSpliceProgram(Me)

        ' The column of the first selected cell is the program being copied.
        sourceColumnIndex = dgv.SelectedCells(0).ColumnIndex
        ' This -1 is always replaced by one of the two branches below.
        minimumValue = -1

        ' The model decides which align-method combo box the dialog uses and the lowest user
        ' program number that may be suggested.
        If frm.isZ1CPlus = True Then
            frmSpliceProgram.copyDataInfo.comboBoxAlignMethod = Me.comboBoxAlignMethodZ1CPlus
            minimumValue = Me.SPLICE_USER_PGNUM_Z1CPLUS
        Else
            minimumValue = Me.SPLICE_USER_PGNUM
            frmSpliceProgram.copyDataInfo.comboBoxAlignMethod = Me.comboBoxAlignMethod
        End If

        ' For a read-only column, sourceProgramNumber stays empty, so the dialog below never
        ' opens.
        If dgv.Columns(sourceColumnIndex).ReadOnly = False Then
            sCopyColumnName = dgv.Columns(sourceColumnIndex).Name
            For Each row As DataGridViewRow In dgv.Rows
                itemName = row.Cells(0).Value.ToString
                Select Case itemName
                    Case PROGRAM_NUMBER
                        ' This dictionary goes to the dialog and is also passed to
                        ' setCopyDataRowValue after a confirmed copy.
                        programNumberList = Me.getProgramNumberList(row)
                        frmSpliceProgram.copyDataInfo.programNumberList = programNumberList
                        ' The maximum comes from the grid's max-value column. The minimum is the
                        ' model's user-program minimum, not the grid's min-value column.
                        frmSpliceProgram.copyDataInfo.nProgramNumberMax = Convert.ToInt32(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.nProgramNumberMin = minimumValue
                        ' Later code relies on this being non-empty only when the Program Number
                        ' row was found.
                        sourceProgramNumber = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                        ' The suggested new number is one more than the Program Number in the
                        ' grid's last column, but never below minimumValue. For example, with
                        ' minimumValue 10, a last value of 7 becomes 9 and suggests "10"; a last
                        ' value of 12 suggests "13".
                        Dim lastValue As Integer = Convert.ToInt32(dgv.Item(dgv.Columns.Count - 1, row.Index).Value)
                        If lastValue < minimumValue Then
                            lastValue = minimumValue - 1
                        End If
                        frmSpliceProgram.copyDataInfo.sProgramNumberVal = (lastValue + 1).ToString
                        ' The dialog title joins the copy resource text, COPY_FORM_TITLE and the
                        ' source column's row-0 value.
                        frmSpliceProgram.copyDataInfo.sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY _
                                                             & Me.COPY_FORM_TITLE & dgv.Item(sourceColumnIndex, 0).Value.ToString
                    Case FUSION_TIME
                        ' Each numeric row gives the dialog its max and min as Decimal from the
                        ' limit columns, and the source value as text. A limit cell that is not
                        ' numeric makes Convert.ToDecimal throw.
                        frmSpliceProgram.copyDataInfo.nFusionTimeMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.nFusionTimeMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.sFusionTimeVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                    Case PREFUSION_TIME
                        frmSpliceProgram.copyDataInfo.nPrefusionTimeMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.nPrefusionTimeMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.sPrefusionTimeVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                    Case ARC_GAP
                        frmSpliceProgram.copyDataInfo.nArcGapMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.nArcGapMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.sArcGapVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                    Case OVER_LAP
                        frmSpliceProgram.copyDataInfo.nOverLapMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.nOverLapMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                        frmSpliceProgram.copyDataInfo.sOverLapVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                    Case ARC_POWER
                        ' For arc power and arc center, "Standard" is removed from the limits and
                        ' the value before parsing. Whatever text remains must be a valid decimal
                        ' for Convert.ToDecimal to succeed.
                        frmSpliceProgram.copyDataInfo.nArcPowerMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, _
                                    row.Index).Value.ToString.Replace("Standard", ""))
                        frmSpliceProgram.copyDataInfo.nArcPowerMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, _
                                    row.Index).Value.ToString.Replace("Standard", ""))
                        frmSpliceProgram.copyDataInfo.sArcPowerVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString. _
                                    Replace("Standard", "")
                    Case ARC_CENTER
                        frmSpliceProgram.copyDataInfo.nArcCenterMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index). _
                                    Value.ToString.Replace("Standard", ""))
                        frmSpliceProgram.copyDataInfo.nArcCenterMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index). _
                                    Value.ToString.Replace("Standard", ""))
                        frmSpliceProgram.copyDataInfo.sArcCenterVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString. _
                                    Replace("Standard", "")
                    Case ALIGN_METHOD
                        ' The align method is passed only as text. Its combo box was chosen
                        ' earlier by model, and whether it is enabled is set after the loop.
                        frmSpliceProgram.copyDataInfo.sAlignMethodVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                    Case SPLICE_ID_NAME
                        ' The ID-name length limit is the constant SPLICE_ID_NAME_MAX, not a value
                        ' read from the grid.
                        frmSpliceProgram.copyDataInfo.nSpliceIDNameMax = SPLICE_ID_NAME_MAX
                        frmSpliceProgram.copyDataInfo.sSpliceIDNameVal = dgv.Item(sourceColumnIndex, row.Index).Value.ToString
                End Select
            Next

            ' This is set only for editable columns. That is enough, because the dialog opens only
            ' in that case.
            frmSpliceProgram.copyDataInfo.iAlignMethodEnabled = Me.isAlignMethodDisp
        End If

        ' The dialog opens only if an editable column was selected and a Program Number row was
        ' found in it.
        If sourceProgramNumber <> "" Then
            If frmSpliceProgram.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If frm.isZ1CPlus = True Then
                    ' The add routines receive the confirmed dialog data and the source program
                    ' number. The Z1CPlus variant is used when frm.isZ1CPlus is set, matching the
                    ' combo box and minimum chosen above.
                    Me.spliceProgramAddProcessZ1CPlus(frmSpliceProgram.copyDataInfo, sourceProgramNumber)
                Else
                    Me.spliceProgramAddProcess(frmSpliceProgram.copyDataInfo, sourceProgramNumber)
                End If
                ' setCopyDataRowValue fills the grid from the confirmed data, using the
                ' program-number dictionary and the source column name. The three setRow calls
                ' then reapply data types, formats and tooltips from the splice-program row lists
                ' to the whole grid.
                Me.setCopyDataRowValue(frmSpliceProgram.copyDataInfo, programNumberList, sCopyColumnName)
                Me.setRowDataType(dgv, Me.dataTypeRowListSpliceProgram)
                Me.setRowFotmat(dgv, Me.formatRowListSpliceProgram)
                Me.setRowToolTipText(dgv, Me.readOnlyRowListSpliceProgram)
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' whether or not it was shown or confirmed.
        frmSpliceProgram.Dispose()
    End Sub

End Class
