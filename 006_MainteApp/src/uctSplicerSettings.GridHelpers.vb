Partial Public Class uctSplicerSettings
    Inherits uctBase

    ''' <summary>The opening titles of this page take OPENING_TITLE_MAX_PLUS characters in the tooltip.</summary>
    Protected Overrides ReadOnly Property openingTitleMaxPlus As Integer
        Get
            Return OPENING_TITLE_MAX_PLUS
        End Get
    End Property

    ''' <summary>
    ''' Empties the three grids before a reload; dispSpliceProgramCsv only appends columns and rows.
    ''' Runs on the worker, so it re-invokes itself on the UI thread.
    ''' </summary>
    Private Sub clearDataGridView()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf clearDataGridView))
        Else
            For Each dgv As DataGridView In New DataGridView() {dgvSpliceProgram, dgvHeaterProgram, dgvFunction}
                dgv.Rows.Clear()
                dgv.Columns.Clear()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Heater CSV rows whose unit is Degree C: the splicer gives the temperatures in Fahrenheit, so
    ''' every number from the minimum column on is shown converted to Celsius.
    ''' heaterProgramCommandSendProcess converts an edited value back.
    ''' </summary>
    Private Function convertDegreeDisplay(ByVal fields As String()) As String()
        If fields.Length > 1 AndAlso fields(1) = DEGREE_C Then
            For i As Integer = 2 To fields.Length - 1
                If IsNumeric(fields(i)) Then
                    fields(i) = ConvertCelsius(Convert.ToDouble(fields(i))).ToString
                End If
            Next
        End If
        Return fields
    End Function

    ''' <summary>
    ''' The 2nd. Arc time, time ON/OFF and power rows of a program column can be edited only while its
    ''' 2nd. Arc switch is ON (and that switch itself is editable). sSecondArc is the value just
    ''' entered in the switch; "" reads the switch from the grid. addCol above 0 limits this to one
    ''' column.
    ''' </summary>
    Private Sub setDataReadOnlyPlus_2ndArc_AddArc(ByVal dgv As DataGridView, ByVal addCol As Integer, ByVal sSecondArc As String)
        Dim secondArcRow As Integer = -1
        For Each dgvR As DataGridViewRow In dgv.Rows
            If dgvR.Cells(0).Value.ToString = SECOND_ARC Then secondArcRow = dgvR.Index
        Next
        If secondArcRow < 0 Then Return

        For Each col As DataGridViewColumn In dgv.Columns
            If col.Index <= SP_MAX_VALUE_COL_NUM OrElse (addCol > 0 AndAlso col.Index <> addCol) Then Continue For
            Dim sSwitch As String = sSecondArc
            If sSwitch = "" Then sSwitch = dgv(col.Index, secondArcRow).Value.ToString
            Dim isEditable As Boolean = (sSwitch = ONOFF_ON) AndAlso Not dgv(col.Index, secondArcRow).ReadOnly

            For Each dgvR As DataGridViewRow In dgv.Rows
                Select Case dgvR.Cells(0).Value.ToString
                    Case SECOND_ARC_TIME, SECOND_ARC_TIME_ON, SECOND_ARC_TIME_OFF, SECOND_ARC_POWER
                        dgv(col.Index, dgvR.Index).ReadOnly = Not isEditable
                        If isEditable Then
                            dgv(col.Index, dgvR.Index).Style.ForeColor = Color.Black
                            dgv(col.Index, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & dgvR.Cells(SP_MIN_VALUE_COL_NUM).Value.ToString & " " &
                                                                     My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & dgvR.Cells(SP_MAX_VALUE_COL_NUM).Value.ToString
                        Else
                            dgv(col.Index, dgvR.Index).Style.ForeColor = Color.Gray
                            dgv(col.Index, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Checks an edited splice program cell of the single-core and multi-core splicers: times, gap
    ''' and overlap are numbers within the row's minimum (column 2) and maximum (column 3); arc power
    ''' and arc center are "Standard+n" / "Standard-n" with a whole n within the same offsets; the
    ''' splice ID name has at most SPLICE_ID_NAME_MAX characters. Other rows are not checked.
    ''' </summary>
    Private Sub spliceProgramValidatingProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        Dim key As String = dgv.Item(0, e.RowIndex).Value.ToString
        Select Case key
            Case FUSION_TIME, PREFUSION_TIME, ARC_GAP, OVER_LAP
                If Not IsNumeric(e.FormattedValue.ToString) OrElse
                    Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(dgv.Item(SP_MIN_VALUE_COL_NUM, e.RowIndex).Value) OrElse
                    Convert.ToDouble(dgv.Item(SP_MAX_VALUE_COL_NUM, e.RowIndex).Value) < Convert.ToDouble(e.FormattedValue) Then
                    e.Cancel = True
                End If
            Case ARC_POWER, ARC_CENTER
                Dim sValue As String = e.FormattedValue.ToString
                Dim sOffset As String = sValue.Replace(STANDARD, "")
                If Not (sValue.StartsWith(STANDARD & "+") OrElse sValue.StartsWith(STANDARD & "-")) OrElse Not IsNumeric(sOffset) OrElse
                    IsDecimal(Val(sOffset)) OrElse
                    Val(sOffset) < Val(dgv.Item(SP_MIN_VALUE_COL_NUM, e.RowIndex).Value.ToString.Replace(STANDARD, "")) OrElse
                    Val(dgv.Item(SP_MAX_VALUE_COL_NUM, e.RowIndex).Value.ToString.Replace(STANDARD, "")) < Val(sOffset) Then
                    e.Cancel = True
                End If
            Case SPLICE_ID_NAME
                If SPLICE_ID_NAME_MAX < e.FormattedValue.ToString.Length Then
                    e.Cancel = True
                End If
        End Select
    End Sub

End Class
