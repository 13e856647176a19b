Imports common

''' <summary>
''' Grid and command helpers shared by the splicer settings pages (uctSplicerSettings,
''' uctSplicerSettings_T72, uctSplicerSettings_Z2C) and the setting copy control.
''' </summary>
Partial Class uctBase

    ''' <summary>Row names the tooltip helpers below look for.</summary>
    Private Const OPENING_TITLE1 As String = "Opening Title1"
    Private Const OPENING_TITLE2 As String = "Opening Title2"
    Private Const SLEEVE_ID_NAME As String = "Sleeve ID Name"
    Private Const HEAT_ID_NAME As String = "Heat ID Name"
    Private Const SLEEVE_ID_NAME_MAX As Integer = 23
    ''' <summary>Text of a cell whose item does not apply.</summary>
    Private Const NOT_USE_STR As String = "----"

    ''' <summary>Length shown in the opening title tooltips; a page with another limit overrides it.</summary>
    Protected Overridable ReadOnly Property openingTitleMaxPlus As Integer
        Get
            Return 21
        End Get
    End Property

    ''' <summary>
    ''' Rows are matched by the name in column 0. A listed row gets the lock tooltip on every cell,
    ''' including the name cell. Other rows get a range or length tooltip.
    ''' </summary>
    Protected Sub setHpRowToolTipText(dgv As DataGridView, readOnlyList As String())
        For Each dgvR As DataGridViewRow In dgv.Rows
            If readOnlyList.Contains(dgvR.Cells(0).Value.ToString) Then
                For Each dgvC As DataGridViewCell In dgvR.Cells
                    dgvC.ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                Next
            Else
                For Each dgvC As DataGridViewCell In dgvR.Cells
                    ' Cells 2 and 3 are read below.
                    If dgvR.Cells.Count < 3 Then Continue For
                    If dgvR.Cells(2).Value.ToString <> "---" Or dgvR.Cells(3).Value.ToString <> "---" Then
                        dgvC.ToolTipText =
                                 My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & dgvR.Cells(2).Value.ToString _
                                 & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & dgvR.Cells(3).Value.ToString
                    ElseIf dgvR.Cells(0).Value.ToString = SLEEVE_ID_NAME Then
                        dgvC.ToolTipText =
                                 " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & SLEEVE_ID_NAME_MAX.ToString _
                                 & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                    ElseIf dgvR.Cells(0).Value.ToString = "Abbreviated name" Then
                        dgvC.ToolTipText =
                                 " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & 13.ToString _
                                 & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                    ElseIf dgvR.Cells(0).Value.ToString = "Note" Then
                        dgvC.ToolTipText =
                                 " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & 21.ToString _
                                 & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                    ElseIf dgvR.Cells(0).Value.ToString = HEAT_ID_NAME Then
                        dgvC.ToolTipText =
                                 " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & 20.ToString _
                                 & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                    End If
                Next
            End If
        Next
    End Sub
    Protected Sub setRowToolTipText(dgv As DataGridView, readOnlyList As String())
        For Each dgvR As DataGridViewRow In dgv.Rows
            If readOnlyList.Contains(dgvR.Cells(0).Value.ToString) Then
                For Each dgvC As DataGridViewCell In dgvR.Cells
                    dgvC.ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                Next
            Else
                For Each dgvC As DataGridViewCell In dgvR.Cells
                    ' Both opening title rows allow 21 characters. Rows that match nothing keep
                    ' their tooltips.
                    If dgvR.Cells(0).Value.ToString = OPENING_TITLE1 Or dgvR.Cells(0).Value.ToString = OPENING_TITLE2 Then
                        dgvC.ToolTipText =
                                 " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & openingTitleMaxPlus.ToString _
                                 & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Matches by header text. Only tooltips are set here; ReadOnly is not changed.
    ''' </summary>
    Protected Sub setColumnToolTipText(dgv As DataGridView, readOnlyList As String())
        For Each dgvC As DataGridViewColumn In dgv.Columns
            If readOnlyList.Contains(dgvC.HeaderText) Then
                For Each dgvR As DataGridViewRow In dgv.Rows
                    dgvR.Cells(dgvC.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' The key is a column header and the value lists row names. Only cells at those intersections
    ''' get the lock tooltip.
    ''' </summary>
    Protected Sub setDataToolTipText(dgv As DataGridView, readOnlyList As Dictionary(Of String, String()))
        For Each dgvC As DataGridViewColumn In dgv.Columns
            If readOnlyList.ContainsKey(dgvC.HeaderText) Then
                Dim cols As String() = readOnlyList(dgvC.HeaderText)
                For Each dgvR As DataGridViewRow In dgv.Rows
                    If cols.Contains(dgvR.Cells(0).Value.ToString) Then
                        dgv.Item(dgvC.Index, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                    End If
                Next

            End If
        Next

    End Sub
    ''' <summary>
    ''' Despite the parameter name, listed columns are hidden. Unlisted columns keep their current
    ''' visibility.
    ''' </summary>
    Protected Sub setColumnVisible(dgv As DataGridView, visibleList As String())
        For Each dgvC As DataGridViewColumn In dgv.Columns
            If visibleList.Contains(dgvC.HeaderText) Then
                dgvC.Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Listed rows are hidden. Unlisted rows are not made visible again.
    ''' </summary>
    Protected Sub setRowVisible(dgv As DataGridView, visibleList As String())
        For Each dgvR As DataGridViewRow In dgv.Rows
            If visibleList.Contains(dgvR.Cells(0).Value.ToString) Then
                dgvR.Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' The key is the row name in column 0. A Nothing format skips the row and leaves its current
    ''' format.
    ''' </summary>
    Protected Sub setRowFotmat(dgv As DataGridView, formatList As Dictionary(Of String, String), Optional addCol As Integer = -1)
        For Each dgvR As DataGridViewRow In dgv.Rows
            If formatList.ContainsKey(dgvR.Cells(0).Value.ToString) Then
                If formatList(dgvR.Cells(0).Value.ToString) Is Nothing Then Continue For
                ' The row default is set even when addCol limits the cell updates below. A cell's
                ' own Style.Format takes precedence over the row default.
                dgvR.DefaultCellStyle.Format = formatList(dgvR.Cells(0).Value.ToString)
                For Each dgvC As DataGridViewCell In dgvR.Cells
                    ' With addCol > 0 only that column's cell gets its own format. Other cells use
                    ' the row default set above.
                    If addCol > 0 AndAlso dgvC.ColumnIndex <> addCol Then
                    Else
                        dgvC.Style.Format = formatList(dgvR.Cells(0).Value.ToString)
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' 編集されたセルか（CellValidating）。Mono は IsCurrentCellDirty を立てないので、表示中の値と異なる入力も編集とする
    ''' </summary>
    Protected Shared Function isCellEdited(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs) As Boolean
        Return e.RowIndex <> dgv.NewRowIndex AndAlso (dgv.IsCurrentCellDirty OrElse CStr(e.FormattedValue) <> CStr(dgv(e.ColumnIndex, e.RowIndex).FormattedValue))
    End Function

    ''' <summary>
    ''' Puts a new cell in place of the cell at (column, row). Mono inserts a cell set by index instead of
    ''' replacing it, so the old cell, pushed one place right, is dropped.
    ''' </summary>
    Protected Shared Sub replaceCell(ByVal dgv As DataGridView, ByVal column As Integer, ByVal row As Integer, ByVal cell As DataGridViewCell)
        dgv(column, row) = cell
        If dgv.Rows(row).Cells.Count > dgv.Columns.Count Then dgv.Rows(row).Cells.RemoveAt(column + 1)
    End Sub

    ''' <summary>
    ''' COMMAND送信
    ''' </summary>
    ''' <param name="sCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function sendCommand(ByVal sCommand As String) As com_service.clsCmdResInfo
        ' com_serviceへのアクセスヘルパーを取得する
        Dim objComHelper As New clsComServiceHelper

        ' COM処理実行
        Dim retModel As com_service.clsCmdResInfo = objComHelper.doCommand(sCommand, Nothing, Nothing, Nothing, Nothing, "0")

        '----------------------------------------------------------------------------------------------------------
        ' シリアル通信結果を判定
        '----------------------------------------------------------------------------------------------------------
        checkSerialComResult(retModel)

        '----------------------------------------------------------------------------------------------------------
        ' COM処理結果をチェック
        '----------------------------------------------------------------------------------------------------------
        checkCommandResult(sCommand, retModel)

        Return retModel
    End Function
    ''' <summary>
    ''' COMMAND処理結果をチェック
    ''' エラーだったらメッセージ出力して例外スロー
    ''' </summary>
    ''' <param name="sCommand"></param>
    ''' <param name="retModel"></param>
    ''' <remarks></remarks>
    Protected Sub checkCommandResult(ByVal sCommand As String, ByVal retModel As com_service.clsCmdResInfo)
        Dim sCmdId As String = ""
        ' The command ID is 3 characters for "SP…" and "BM1…" commands and 4 characters otherwise.
        ' "SP" is tested first. Commands must be at least 2 characters long, and at least 4 unless
        ' they start with "SP" or "BM1", or Substring throws.
        If (sCommand.Substring(0, 2) = "SP") Then
            sCmdId = sCommand.Substring(0, 3)
        ElseIf (sCommand.Substring(0, 3) = "BM1") Then
            sCmdId = sCommand.Substring(0, 3)
        Else
            sCmdId = sCommand.Substring(0, 4)
        End If

        Dim resText As String = retModel.resText
        ' Cr, LFを削除
        resText = resText.Replace(vbCr, "").Replace(vbLf, "")

        ' Success means that, after removing every CR and LF, the reply starts with the ID
        ' followed by "E0:". For example, a command "SP1…" must be answered with "SP1E0:…". Any
        ' other reply is logged with the command and raised as an error.
        If resText.StartsWith(sCmdId + "E0:") Then
            ' 正常の場合何もしない
        Else
            pbLogWriter.writeDebug("checkCommandResult() COMMAND[" + sCommand + "] RESULT[" + resText + "]")
            Throw New clsMainteAppException(My.Resources.SPLICERSETTINGS_MSG_ERR_SETTINGS)
        End If
    End Sub
    ''' <summary>
    ''' Also resets SelectionMode to RowHeaderSelect, which callers may override afterwards.
    ''' </summary>
    Protected Sub setDataGridAutoSizeSetOFF(ByVal dgv As DataGridView)
        dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        dgv.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        dgv.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
    End Sub
    Protected Sub setDataGridAutoSizeSetON(ByVal dgv As DataGridView)
        dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

        dgv.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
    End Sub

    ''' <summary>
    ''' Sends a read command and returns the value after the first "=" of its reply, without CR/LF.
    ''' For example "SP00039" answered by "SP0E0:0039=0001" gives "0001".
    ''' </summary>
    Protected Function getCommandValue(ByVal sCommand As String) As String
        Dim resText As String = sendCommand(sCommand).resText.Replace(vbCr, "").Replace(vbLf, "")
        Return resText.Substring(resText.IndexOf("=") + 1)
    End Function

    ''' <summary>
    ''' A temperature entered in the copy dialog as the 4-digit command value. The splicer takes
    ''' Fahrenheit, so a Celsius entry (isDegC) is converted first.
    ''' </summary>
    Protected Function getCommandTempValue(ByVal sTemp As String, ByVal isDegC As Boolean) As String
        If isDegC Then
            Return creatCommandCode(ConvertFahrenheit(Convert.ToDouble(sTemp)).ToString, 4)
        End If
        Return creatCommandCode(sTemp, 4)
    End Function

    ''' <summary>
    ''' A number as a command value of the given width, zero padded: ("150", 4) gives "0150". A
    ''' decimal entry is rounded to the nearest whole number.
    ''' </summary>
    Protected Function creatCommandCode(ByVal sValue As String, ByVal nDigits As Integer) As String
        Return String.Format("{0:D" & nDigits.ToString & "}", Convert.ToInt32(Convert.ToDouble(sValue)))
    End Function

    ''' <summary>
    ''' Program numbers of a program number row, keyed by their text, with the index of the column
    ''' holding each. Columns 0 to 3 (name, unit, minimum, maximum) are not programs.
    ''' </summary>
    Protected Function getProgramNumberList(ByVal row As DataGridViewRow) As Dictionary(Of String, Integer)
        Dim programNumberList As New Dictionary(Of String, Integer)
        For Each cell As DataGridViewCell In row.Cells
            If cell.ColumnIndex > 3 AndAlso cell.Value IsNot Nothing Then
                programNumberList(cell.Value.ToString) = cell.ColumnIndex
            End If
        Next
        Return programNumberList
    End Function

    ''' <summary>
    ''' Gives the cells of the listed rows (name in column 0) the listed value type, converting
    ''' numeric text so that the row formats apply. With addCol above 0 only that column is changed.
    ''' </summary>
    Protected Sub setRowDataType(ByVal dgv As DataGridView, ByVal dataTypeList As Dictionary(Of String, Type), Optional ByVal addCol As Integer = -1)
        For Each dgvR As DataGridViewRow In dgv.Rows
            If Not dataTypeList.ContainsKey(dgvR.Cells(0).Value.ToString) Then Continue For
            Dim valueType As Type = dataTypeList(dgvR.Cells(0).Value.ToString)
            For Each dgvC As DataGridViewCell In dgvR.Cells
                If dgvC.ColumnIndex = 0 OrElse (addCol > 0 AndAlso dgvC.ColumnIndex <> addCol) Then Continue For
                ' Text such as "---" keeps its type and is shown as it is.
                If dgvC.Value IsNot Nothing AndAlso IsNumeric(dgvC.Value) Then
                    dgvC.ValueType = valueType
                    dgvC.Value = Convert.ChangeType(dgvC.Value, valueType)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The item name column and the program number row are drawn like headers.
    ''' </summary>
    Protected Sub setHeaderStyle(ByVal dgv As DataGridView)
        If dgv.Columns.Count > 0 Then
            dgv.Columns(0).DefaultCellStyle.BackColor = dgv.ColumnHeadersDefaultCellStyle.BackColor
        End If
        If dgv.Rows.Count > 0 Then
            dgv.Rows(0).DefaultCellStyle.BackColor = dgv.ColumnHeadersDefaultCellStyle.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Logs an exception caught in a grid or menu handler and shows it: the message of a
    ''' clsMainteAppException, the general error text otherwise.
    ''' </summary>
    Protected Sub checkException(ByVal ex As Exception)
        pbLogWriter.writeError(ex)
        If TypeOf ex Is clsMainteAppException Then
            showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Else
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid of a 72C-family settings tab as a setting copy CSV (Shift-JIS): the Format,
    ''' S/N, Ver and Info lines, a blank line, the visible column headers, then one line per
    ''' visible row with its visible cells. This is the layout settingCopy_CsvRead reads back.
    ''' grids are the splice, heater, operation and function grids in that order.
    ''' </summary>
    Protected Sub saveSettingCsv(ByVal tabName As String, ByVal grids As DataGridView(), ByVal info As String)
        Dim idx As Integer = Array.IndexOf(New String() {SPST_SP_TAB, SPST_HT_TAB, SPST_OP_TAB, SPST_FN_TAB}, tabName)
        If idx < 0 Then Return
        Dim format As String = New String() {SPST_SP_NAME, SPST_HT_NAME, SPST_OP_NAME, SPST_FN_NAME}(idx)
        Dim dgv As DataGridView = grids(idx)

        ' Day-first names for English, year-first otherwise, as the CSV output of the other pages.
        Dim dateFormat As String = If(settingInfoAccessHelper.getFixedMainteAppInfo.language = "en", "ddMMyyyyHHmmss", "yyyyMMddHHmmss")
        Using sfd As New SaveFileDialog()
            sfd.FileName = format & "_" & DateTime.Now.ToString(dateFormat) & ".csv"
            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            sfd.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"
            sfd.RestoreDirectory = True
            If sfd.ShowDialog() <> DialogResult.OK Then Return

            Dim splicer As clsSettingInfo.clsConnectedFusionSplicerInfo = settingInfoAccessHelper.getConnectedFusionSplicerInfo
            Using sw As New IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                sw.WriteLine(SPST_CSV_HD_FORMAT & "," & format)
                sw.WriteLine(SPST_CSV_HD_SN & "," & splicer.serialNo)
                sw.WriteLine(SPST_CSV_HD_VER & "," & splicer.firmwareVersion)
                sw.WriteLine(SPST_CSV_HD_INFO & "," & info)
                sw.WriteLine("")
                Dim headers As New List(Of String)
                For Each col As DataGridViewColumn In dgv.Columns
                    If col.Visible Then headers.Add(col.HeaderText)
                Next
                sw.WriteLine(String.Join(",", headers))
                For Each row As DataGridViewRow In dgv.Rows
                    If Not row.Visible Then Continue For
                    Dim values As New List(Of String)
                    For Each col As DataGridViewColumn In dgv.Columns
                        If col.Visible Then values.Add(If(row.Cells(col.Index).Value Is Nothing, "", row.Cells(col.Index).Value.ToString))
                    Next
                    sw.WriteLine(String.Join(",", values))
                Next
            End Using
        End Using
    End Sub

    'frm_FusionSettingInfoにも同一関数あり
    'If modified this code. Must modify frm_FusionSettingInfo
    'There is same code in frm_FusionSettingInfo. 
    Protected Sub setNotSortable(ByVal dgv As DataGridView)
        ' Sorting would reorder rows, and the code relies on fixed indexes (0, 21, 27–29, 35).
        For Each col As DataGridViewColumn In dgv.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub
    Protected Sub setRowReadOnly(ByVal dgv As DataGridView, ByVal readOnlyList As String())
        For Each row As DataGridViewRow In dgv.Rows
            ' Every row whose label matches is locked, duplicates included. A gray font is used
            ' instead of the default read-only style.
            If readOnlyList.Contains(row.Cells(0).Value.ToString) Then
                row.DefaultCellStyle.ForeColor = Color.Gray
                row.ReadOnly = True
            End If
        Next
    End Sub
    Protected Sub setColumnReadOnly(ByVal dgv As DataGridView, ByVal readOnlyList As String())
        For Each col As DataGridViewColumn In dgv.Columns
            ' Columns are matched by header text. For the remaining columns, every cell of a
            ' visible column needs a non-Nothing value, because ToString is called on it.
            If readOnlyList.Contains(col.HeaderText) Then
                col.DefaultCellStyle.ForeColor = Color.Gray
                col.ReadOnly = True
            Else
                'この列の中で特定の行がReadonlyの場合は無効表示とする
                If col.Visible Then
                    For Each row As DataGridViewRow In dgv.Rows
                        Dim str As String = dgv.Item(col.Index, row.Index).Value.ToString
                        If str = "---" Or str = NOT_USE_STR Then
                            dgv.Item(col.Index, row.Index).ReadOnly = True
                            dgv.Item(col.Index, row.Index).Style.ForeColor = System.Drawing.Color.Gray
                            'No use setting
                            dgv.Item(col.Index, row.Index).Value = NOT_USE_STR
                        End If
                    Next
                End If
            End If
        Next
    End Sub

End Class
