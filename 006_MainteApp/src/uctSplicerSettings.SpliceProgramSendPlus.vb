' Turns one edited cell of the splice-program grid into a device command string and passes it to
' sendCommand. The edited row's first-column text picks the parameter, row 0 of the edited column
' supplies a program number, and the proposed cell text becomes the value field. Numeric entries
' are scaled and written with at least four digits, offset entries have 100 added, and choice
' entries go through SplicePlogramPlus_StrToCode. A few parameters use fixed literal prefixes with
' no program number, and the TEMPLATE row and any unmatched row send nothing.
Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "定数"

#End Region

#Region "スプライスプログラムのコマンド送信処理"
    ''' <summary>
    ''' Meant to run from a CellValidating handler: e.FormattedValue is the text the user is
    ''' committing, not yet the cell's Value, so the command carries the new value. e.Cancel is
    ''' never set here, so this method itself does not block the edit.
    ''' </summary>
    Private Sub spliceProgramCommandSendProcessPlus(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        ' The parameter name comes from column 0 of the edited row, so that cell must hold a
        ' value, since calling ToString on Nothing throws.
        Dim name As String = dgv(0, e.RowIndex).Value.ToString
        ' Every case that reaches sendCommand assigns cmd, so this empty starting value is never
        ' sent.
        Dim cmd As String = ""

        Select Case name
            Case TEMPLATE
                '未使用
                Exit Sub
            Case ALIGN_METHOD
                ' Choice cells are converted by SplicePlogramPlus_StrToCode, and the result is
                ' appended as returned, without the four-digit padding used for numbers.
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                ' The layout is SPLICE_CMD_SET, then the program number from row 0 of this column
                ' left-padded with zeros to three characters, then a two-digit parameter id, then
                ' the value. For example, "7" becomes "007", while a longer number such as "1234"
                ' is kept whole.
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "13" & code
            Case AUTO_POWER
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "58" & code
            Case ARC_TIME
                ' Parsing uses the current culture and throws on non-numeric text. The value is
                ' sent scaled by 100, so "1.5" gives 150 and the field "0150". Convert.ToInt32
                ' rounds halves to even, so "0.125" gives 12.5 and then 12.
                Dim uIntVal As Integer = Convert.ToInt32((Convert.ToDouble(e.FormattedValue) * 100))
                ' D4 only sets a minimum width, so a scaled value of 10000 would produce five
                ' digits.
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "14" & String.Format("{0:D4}", uIntVal)
            Case PREFUSION_TIME
                Dim uIntVal As Integer = Convert.ToInt32((Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "15" & String.Format("{0:D4}", uIntVal)
            Case GAP
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "16" & String.Format("{0:D4}", uIntVal)
            Case OVERLAP
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "17" & String.Format("{0:D4}", uIntVal)
            Case ARC_POWER
                ' Offset parameters strip the word "Standard" and let Val read the leading number,
                ' ignoring any trailing text. That number plus 100 is sent, so "Standard" alone
                ' gives 100 ("0100"), "Standard+5" gives 105, and "-10" gives 90 ("0090").
                Dim replaceValue As String = e.FormattedValue.ToString().Replace("Standard", "")
                Dim intVal As Integer = Convert.ToInt32(Val(replaceValue) + 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "54" & String.Format("{0:D4}", intVal)
            Case GAPSET_POSITION
                Dim replaceValue As String = e.FormattedValue.ToString().Replace("Standard", "")
                Dim intVal As Integer = Convert.ToInt32(Val(replaceValue) + 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "55" & String.Format("{0:D4}", intVal)
            Case CLEANING_ARC_TIME
                Dim intVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "26" & String.Format("{0:D4}", intVal)
            Case REARC_TIME
                Dim intVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "62" & String.Format("{0:D4}", intVal)
            Case SPLICE_METHOD
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "28" & code
            Case FOCUS_L
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "63" & String.Format("{0:D4}", uIntVal)
            Case FOCUS_R
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "64" & String.Format("{0:D4}", uIntVal)
            Case FIBER_DETECTION
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "52" & code
            Case CLEAVE_ANGLE_LIMIT
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "30" & String.Format("{0:D4}", uIntVal)
            Case CORE_ANGLE_LIMIT
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "61" & String.Format("{0:D4}", uIntVal)
            Case EST_LOSS_LIMIT
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "29" & String.Format("{0:D4}", uIntVal)
            Case FIBER_PULLING
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "59" & code
            Case FIBER_PULLING_START
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "19" & String.Format("{0:D4}", uIntVal)
            Case FIBER_PULLING_LENGTH
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "18" & String.Format("{0:D4}", uIntVal)
            Case LOSS_ESTIMATION_MODE
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "32" & code
            Case MFD_L
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "65" & String.Format("{0:D4}", uIntVal)
            Case MFD_R
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "66" & String.Format("{0:D4}", uIntVal)
            Case WAVELENGTH
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "05" & code
            Case MINIMUM_LOSS
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "06" & String.Format("{0:D4}", uIntVal)
            Case EST_LOSS_COEF
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "67" & String.Format("{0:D4}", uIntVal)
            Case MFD_MISMATCH_COEF
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "09" & String.Format("{0:D4}", uIntVal)
            Case TARGET_LOSS
                ' Only this parameter is scaled by 10 instead of 100, so "0.3" gives 3 and the
                ' field "0003".
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 10)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "50" & String.Format("{0:D4}", uIntVal)
            Case ATTN_COEF
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "51" & String.Format("{0:D4}", uIntVal)
            Case NAME_NAME
                ' Names use SPLICE_NAME_SET instead of SPLICE_CMD_SET and have no parameter id.
                ' The entered text is appended unchanged, with no padding or length limit applied
                ' here.
                cmd = SPLICE_NAME_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & e.FormattedValue.ToString
            Case SECOND_ARC
                Dim code As String = Me.SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "75" & code
            Case SECOND_ARC_TIME
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "69" & String.Format("{0:D4}", uIntVal)
            Case SECOND_ARC_TIME_ON
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "70" & String.Format("{0:D4}", uIntVal)
            Case SECOND_ARC_TIME_OFF
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "71" & String.Format("{0:D4}", uIntVal)
            Case SECOND_ARC_POWER
                Dim replaceValue As String = e.FormattedValue.ToString().Replace("Standard", "")
                Dim intVal As Integer = Convert.ToInt32(Val(replaceValue) + 100)
                cmd = SPLICE_CMD_SET & dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "68" & String.Format("{0:D4}", intVal)
            Case SECOND_ARC_WAITING_TIME
                ' Unlike the other numeric rows, this value is not scaled: "3" is sent as "0003",
                ' and "2.5" rounds half to even to 2.
                Dim intVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue))
                ' This row and the ADD_ARC rows below use fixed literal prefixes in place of
                ' SPLICE_CMD_SET plus a program number, so the same command results whichever
                ' program column was edited.
                cmd = "SP10403" & String.Format("{0:D4}", intVal)
            Case ADD_ARC_TIME
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                ' The value uses the same scaling by 100 as the per-program rows, but with the
                ' fixed prefix.
                cmd = "SP10400" & String.Format("{0:D4}", uIntVal)
            Case ADD_ARC_TIME_ON
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = "SP10398" & String.Format("{0:D4}", uIntVal)
            Case ADD_ARC_TIME_OFF
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100)
                cmd = "SP10399" & String.Format("{0:D4}", uIntVal)
            Case ADD_ARC_POWER
                Dim replaceValue As String = e.FormattedValue.ToString().Replace("Standard", "")
                Dim intVal As Integer = Convert.ToInt32(Val(replaceValue) + 100)
                cmd = "SP10401" & String.Format("{0:D4}", intVal)
            Case ADD_ARC_WAITING_TIME
                ' The text is only rounded to a whole number, with no scaling.
                Dim uIntVal As Integer = Convert.ToInt32(Convert.ToDouble(e.FormattedValue))
                cmd = "SP10020" & String.Format("{0:D4}", uIntVal)
            ' Any row name not listed above leaves without sending anything.
            Case Else
                Exit Sub
        End Select

        ' The command is sent while the cell is still validating, before the grid stores the new
        ' value.
        sendCommand(cmd)
    End Sub
#End Region


End Class
