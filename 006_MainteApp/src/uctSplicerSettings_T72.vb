' Loads a fusion splicer settings CSV into four grids (splice program, heater program, operation
' settings, function) and then applies display and editing rules to them.
' updateFusionSplicerSettings runs on the UI thread, hides the grids and calls
' dispSpliceProgramCsv to build columns and rows section by section. It then applies visibility,
' read-only, data type, format, combo box and tooltip lists, choosing them by manager login and by
' the firmware support flag on frm. While parsing, dispSpliceProgramCsv can query the connected
' splicer through isEstLossLimitDisp and spliceProgramSetAttnRow. Later steps address rows by
' fixed indexes and read cell read-only states set by earlier steps, so the order of rows and of
' calls matters.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

    ''' <summary>
    ''' Rebuilds and formats all four grids from the CSV at filePath. When param is 2, the grid on
    ''' the selected tab is also scrolled to its last column.
    ''' </summary>
    Private Sub updateFusionSplicerSettings(ByVal filePath As String, ByVal param As Integer)
        ' When called from another thread, calls itself again on the UI thread through Invoke with
        ' the same arguments, and waits for it to finish.
        If (Me.InvokeRequired) Then
            Dim d As New updateFusionSplicerSettings_Delegate(AddressOf updateFusionSplicerSettings)
            Me.Invoke(d, filePath, param)
        Else
            ' The grids stay hidden and auto sizing stays off during the bulk changes below, so
            ' columns are not resized and redrawn for every cell; both are turned back on at the
            ' end.
            dgvSpliceProgram.Visible = False
            dgvHeaterProgram.Visible = False
            dgvFunction.Visible = False
            dgvOperationSettings.Visible = False
            setDataGridAutoSizeSetOFF(dgvSpliceProgram)
            setDataGridAutoSizeSetOFF(dgvHeaterProgram)
            setDataGridAutoSizeSetOFF(dgvOperationSettings)
            setDataGridAutoSizeSetOFF(dgvFunction)

            ' Each grid gets its columns here from its section's header row, so the Columns(0)
            ' accesses below need that section to be present in the file. If this call throws, the
            ' grids are not made visible again.
            dispSpliceProgramCsv(filePath)
            dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgvHeaterProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            ' Freezing column 0 keeps the item name column in place while the program columns
            ' scroll horizontally.
            dgvSpliceProgram.Columns(0).Frozen = True
            dgvHeaterProgram.Columns(0).Frozen = True
            dgvOperationSettings.Columns(0).Frozen = True
            dgvFunction.Columns(0).Frozen = True

            setColumnVisible(dgvSpliceProgram, invisibleColumnListSpliceProgram)
            setColumnVisible(dgvHeaterProgram, invisibleColumnListHeaterProgram)
            setColumnVisible(dgvOperationSettings, invisibleColumnListOperationSettings)
            setColumnVisible(dgvFunction, invisibleColumnListFunction)
            ' Row visibility lists differ between manager and user login; the other visibility and
            ' read-only lists below are chosen the same way wherever both versions exist.
            If isMgrLogin Then
                setRowVisible(dgvSpliceProgram, invisibleRowListSpliceProgramMgr)
                setRowVisible(dgvHeaterProgram, invisibleRowListHeaterProgramMgr)
                setRowVisible(dgvOperationSettings, invisibleRowListOperationSettingsMgr)
                setRowVisible(dgvFunction, invisibleRowListFunctionMgr)
            Else
                setRowVisible(dgvSpliceProgram, invisibleRowListSpliceProgramUsr)
                setRowVisible(dgvHeaterProgram, invisibleRowListHeaterProgramUsr)
                setRowVisible(dgvOperationSettings, invisibleRowListOperationSettingsUsr)
                setRowVisible(dgvFunction, invisibleRowListFunctionUsr)
            End If
            ' Rows belonging to the second arc are hidden in the splice program grid unless
            ' is2ndArcDisp is set.
            If Not is2ndArcDisp Then
                setRowVisible(dgvSpliceProgram, invisibleRowListSpliceProgram2nd)
            End If
            setRowReadOnly(dgvSpliceProgram, readOnlyRowListSpliceProgram)
            ' Heater program read-only rows depend on both the firmware support flag and the
            ' login. The same four-way choice picks the heater tooltip list below, so tooltips
            ' match the locked rows.
            If frm.isSupportFsmaVer250t72Cz2C Then
                If isMgrLogin Then
                    setRowReadOnly(dgvHeaterProgram, readOnlyRowListHeaterProgramMgr_AfterVer2_50)
                Else
                    setRowReadOnly(dgvHeaterProgram, readOnlyRowListHeaterProgramUsr_AfterVer2_50)
                End If
            Else
                If isMgrLogin Then
                    setRowReadOnly(dgvHeaterProgram, readOnlyRowListHeaterProgramMgr)
                Else
                    setRowReadOnly(dgvHeaterProgram, readOnlyRowListHeaterProgramUsr)
                End If
            End If

            setRowReadOnly(dgvOperationSettings, readOnlyRowListOperationSettings)
            setRowReadOnly(dgvFunction, readOnlyRowListFunction)

            setColumnReadOnly(dgvSpliceProgram, readOnlyColumnListSpliceProgram)
            setColumnReadOnly(dgvHeaterProgram, readOnlyColumnListHeaterProgram)
            setColumnReadOnly(dgvOperationSettings, readOnlyColumnListOperationSettings)
            setColumnReadOnly(dgvFunction, readOnlyColumnListFunction)

            ' The -1 argument is the addCol default; in setRowComboBox any value of 0 or less
            ' means all columns.
            setDataReadOnlySpDetail(dgvSpliceProgram, -1)
            setRowDataType(dgvSpliceProgram, dataTypeRowListSpliceProgram, -1)
            setRowDataType(dgvHeaterProgram, dataTypeRowListHeaterProgram, -1)
            setRowDataType(dgvOperationSettings, dataTypeRowListOperationSettings, -1)
            ' Must run after setRowReadOnly, because it reads the ReadOnly state of the preheating
            ' temperature cells.
            setCellTagHpDetail(dgvHeaterProgram)
            setRowFotmat(dgvSpliceProgram, formatRowListSpliceProgram, -1)
            setRowFotmat(dgvHeaterProgram, formatRowListHeaterProgram, -1)
            setRowFotmat(dgvOperationSettings, formatRowListOperationSettings, -1)
            ' setRowComboBox only converts visible, editable cells, so it has to follow the column
            ' and row visibility and read-only steps above.
            setRowComboBox(dgvSpliceProgram, comboBoxRowListSpliceProgram, -1)
            setRowComboBox(dgvHeaterProgram, comboBoxRowListHeaterProgram, -1)
            setRowComboBox(dgvOperationSettings, comboBoxRowListOperationSettings, -1)
            setRowComboBox(dgvFunction, comboBoxRowListFunction, -1)

            ' For a user login, when the connected splicer reports
            ' splice_heat_cond_no_user_edit_sw, the whole splice and heater grids are locked and
            ' grayed, whatever the per-row lists allowed.
            If Not isMgrLogin AndAlso settingInfoAccessHelper.getConnectedFusionSplicerAddInfo.splice_heat_cond_no_user_edit_sw Then
                dgvSpliceProgram.DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
                dgvSpliceProgram.ReadOnly = True
                setRowToolTipText(dgvSpliceProgram, readOnlyRowListSpliceProgram)

                dgvHeaterProgram.DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
                dgvHeaterProgram.ReadOnly = True
            End If

            If frm.isSupportFsmaVer250t72Cz2C Then
                If isMgrLogin Then
                    setHpRowToolTipText(dgvHeaterProgram, readOnlyRowListHeaterProgramMgr_AfterVer2_50)
                Else
                    setHpRowToolTipText(dgvHeaterProgram, readOnlyRowListHeaterProgramUsr_AfterVer2_50)
                End If
            Else
                If isMgrLogin Then
                    setHpRowToolTipText(dgvHeaterProgram, readOnlyRowListHeaterProgramMgr)
                Else
                    setHpRowToolTipText(dgvHeaterProgram, readOnlyRowListHeaterProgramUsr)
                End If
            End If

            setRowToolTipText(dgvOperationSettings, readOnlyRowListOperationSettings)
            setRowToolTipText(dgvFunction, readOnlyRowListFunction)

            setColumnToolTipText(dgvSpliceProgram, readOnlyColumnListSpliceProgram)
            setColumnToolTipText(dgvHeaterProgram, readOnlyColumnListHeaterProgram)
            setColumnToolTipText(dgvOperationSettings, readOnlyColumnListOperationSettings)
            setColumnToolTipText(dgvFunction, readOnlyColumnListFunction)

            dgvSpliceProgram.ImeMode = ImeMode.Disable
            dgvHeaterProgram.ImeMode = ImeMode.Disable
            dgvOperationSettings.ImeMode = ImeMode.Disable
            dgvFunction.ImeMode = ImeMode.Disable

            setNotSortable(dgvSpliceProgram)
            setNotSortable(dgvHeaterProgram)
            setNotSortable(dgvOperationSettings)
            setNotSortable(dgvFunction)
            setHeaderStyle(dgvSpliceProgram)
            setHeaderStyle(dgvHeaterProgram)
            setHeaderStyle(dgvOperationSettings)
            setHeaderStyle(dgvFunction)
            setDataGridAutoSizeSetON(dgvSpliceProgram)
            setDataGridAutoSizeSetON(dgvHeaterProgram)
            setDataGridAutoSizeSetON(dgvOperationSettings)
            setDataGridAutoSizeSetON(dgvFunction)

            ' Any other param value leaves the scroll position as the rebuild left it. Only the
            ' grid on the currently selected tab is scrolled.
            If param = 2 Then
                If tabSplicerSettings.SelectedIndex = tabSplicerSettings.TabPages.IndexOfKey("tbpSpliceProgram") Then
                    dgvSpliceProgram.FirstDisplayedScrollingColumnIndex = dgvSpliceProgram.Columns.Count - 1
                ElseIf tabSplicerSettings.SelectedIndex = tabSplicerSettings.TabPages.IndexOfKey("tbpHeaterProgram") Then
                    dgvHeaterProgram.FirstDisplayedScrollingColumnIndex = dgvHeaterProgram.Columns.Count - 1
                End If
            End If

            dgvSpliceProgram.Visible = True
            dgvHeaterProgram.Visible = True
            dgvOperationSettings.Visible = True
            dgvFunction.Visible = True

        End If
    End Sub


    ''' <summary>
    ''' Makes the grid read-only and grays the text of every cell except those in column 0, so item
    ''' names keep their normal color.
    ''' </summary>
    Private Sub setDataGridViewReadOnly(ByVal dgv As DataGridView)

        dgv.ReadOnly = True

        'ReadOnlyにした場合Cellの色が濃くなるため、文字色で制御するよう変更
        For Each r As DataGridViewRow In dgv.Rows
            For Each c As DataGridViewColumn In dgv.Columns
                If c.Index <> 0 Then
                    dgv.Item(c.Index, r.Index).Style.ForeColor = System.Drawing.Color.Gray
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Parses the CSV into the grids. The missing-file exception is thrown before the Try, so it is
    ''' not written to the log.
    ''' </summary>
    Private Sub dispSpliceProgramCsv(ByVal filePath As String)
        If Not IO.File.Exists(filePath) Then
            Throw New ApplicationException
        End If

        ' Flags collected while reading rows; they are acted on only after the whole file has been
        ' parsed.
        Dim wTemp As Boolean = False
        Dim pfTemp As Boolean = False
        Dim wAlreadyBTSetting As Boolean = False
        Try

            ' Numbers generated column names as col1, col2 and so on within each section's header
            ' row.
            Dim iLineCounter As Integer = 1
            ' Reads comma-delimited fields in Shift-JIS encoding. TextFieldParser handles quoted
            ' fields and closes the file when the Using block ends.
            Using parser As New TextFieldParser(filePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
                parser.Delimiters = New String() {","}

                Dim spliceProgram As Boolean = False
                Dim heaterProgram As Boolean = False
                Dim operationSettings As Boolean = False
                Dim functionSettings As Boolean = False
                Dim lineCounter As Integer = 0
                While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields

                    ' A row whose first field is a section name switches the active section and
                    ' resets lineCounter to 0, so that same row then becomes the section's header
                    ' row. Rows before the first section name match no section and are skipped.
                    ' Security Settings or "Recent" stops reading, so anything after them is
                    ' ignored.
                    If fields(0) = SPLICE_PROGRAM Then
                        spliceProgram = True
                        heaterProgram = False
                        operationSettings = False
                        functionSettings = False
                        lineCounter = 0
                    ElseIf fields(0) = HEATER_PROGRAM Then
                        spliceProgram = False
                        heaterProgram = True
                        operationSettings = False
                        functionSettings = False
                        lineCounter = 0
                    ElseIf fields(0) = OPERATION_SETTINGS Then
                        spliceProgram = False
                        heaterProgram = False
                        operationSettings = True
                        functionSettings = False
                        lineCounter = 0
                    ElseIf fields(0) = FUNCTION_SETTINGS Then
                        spliceProgram = False
                        heaterProgram = False
                        operationSettings = False
                        functionSettings = True
                        lineCounter = 0
                    ElseIf fields(0) = SECURITY_SETTINGS Then
                        spliceProgram = False
                        heaterProgram = False
                        operationSettings = False
                        functionSettings = False
                        Exit While
                    ElseIf fields(0) = "Recent" Then
                        spliceProgram = False
                        heaterProgram = False
                        functionSettings = False
                        operationSettings = False
                        Exit While
                    End If

                    If spliceProgram Then
                        iLineCounter = 1
                        ' The header row defines the columns. For example, a header with six
                        ' fields gives columns col1 to col6, and data rows are added against that
                        ' column count.
                        If lineCounter = 0 Then
                            '1行目のみカラムを設定する
                            For Each fieldString As String In fields
                                dgvSpliceProgram.Columns.Add("col" & iLineCounter.ToString, fieldString)
                                iLineCounter += 1
                            Next
                        Else
                            ' On the Program Number row, only fields from index 4 onward are
                            ' numbers and are shown plus one, so "0" becomes "1" and "12" becomes
                            ' "13". Fields 0 to 3 are kept as they are. A non-numeric field there
                            ' makes Convert.ToInt32 throw, which the Catch below logs and
                            ' rethrows.
                            If fields(0) = "Program Number" Then
                                For i As Integer = 0 To fields.Length - 1
                                    If i > 3 Then
                                        fields(i) = (Convert.ToInt32(fields(i)) + 1).ToString
                                    End If
                                Next
                            End If
                            ' Wavelength values from index 4 onward get the "um" unit appended,
                            ' for example "1310" becomes "1310um".
                            If fields(0) = WAVELENGTH Then
                                For i As Integer = 0 To fields.Length - 1
                                    If i > 3 Then
                                        fields(i) = fields(i) & "um"
                                    End If
                                Next
                            End If
                            dgvSpliceProgram.Rows.Add(fields)
                            ' Unless frm.is72CPlus is set, two placeholder rows follow the AIAS
                            ' row, with DUMMY in column 0 and "---" elsewhere. Every later row
                            ' moves down by two, and the fixed row indexes used later (21, 27 to
                            ' 29, 35) count these rows.
                            If fields(0) = "AIAS" AndAlso Not frm.is72CPlus Then
                                ' AIASは2点追加
                                For i As Integer = 0 To fields.Length - 1
                                    If i = 0 Then
                                        fields(i) = DUMMY
                                    Else
                                        fields(i) = "---"
                                    End If
                                Next
                                dgvSpliceProgram.Rows.Add(fields)
                                dgvSpliceProgram.Rows.Add(fields)
                            End If
                        End If
                        lineCounter += 1
                    ElseIf heaterProgram Then
                        iLineCounter = 1
                        If lineCounter = 0 Then
                            '1行目のみカラムを設定する
                            For Each fieldString As String In fields
                                dgvHeaterProgram.Columns.Add("col" & iLineCounter.ToString, fieldString)
                                iLineCounter += 1
                            Next
                        Else
                            ' Heater program numbers get the same plus-one display shift from
                            ' field index 4 onward.
                            If fields(0) = "Program Number" Then
                                For i As Integer = 0 To fields.Length - 1
                                    If i > 3 Then
                                        fields(i) = (Convert.ToInt32(fields(i)) + 1).ToString
                                    End If
                                Next
                            End If
                            dgvHeaterProgram.Rows.Add(fields)
                        End If
                        lineCounter += 1
                    ElseIf operationSettings Then
                        iLineCounter = 1
                        If lineCounter = 0 Then
                            '1行目のみカラムを設定する
                            For Each fieldString As String In fields
                                dgvOperationSettings.Columns.Add("col" & iLineCounter.ToString, fieldString)
                                iLineCounter += 1
                            Next
                        Else
                            ' Records whether Pass/Fail Function is ON; changePassFail runs after
                            ' parsing only when it is not.
                            If (fields(0) = "Pass/Fail Function" AndAlso fields(1) = ONOFF_ON) Then
                                pfTemp = True
                            End If
                            dgvOperationSettings.Rows.Add(fields)
                        End If
                        lineCounter += 1
                    ElseIf functionSettings Then
                        iLineCounter = 1
                        If lineCounter = 0 Then
                            '1行目のみカラムを設定する
                            iLineCounter = 1
                            For Each fieldString As String In fields
                                dgvFunction.Columns.Add("col" & iLineCounter.ToString, fieldString)
                                iLineCounter += 1
                            Next
                        Else
                            ' Celsius temperature units and Sound set to ON are recorded here for
                            ' the calls made after parsing.
                            If (fields(0) = TEMPERATURE_UNIT AndAlso fields(1) = TEMP_UNIT_C) Then
                                wTemp = True
                            End If
                            If (fields(0) = SOUND AndAlso fields(1) = ONOFF_ON) Then
                                wAlreadyBTSetting = True
                            End If
                            dgvFunction.Rows.Add(fields)
                        End If
                        lineCounter += 1
                    End If
                End While
            End Using

            ' Without the firmware support flag, three empty rows are inserted at indexes 27, 28
            ' and 29, and spliceProgramSetAttnRow fills them. Rows that were at 27 or beyond move
            ' down by three. The grid needs at least 27 rows for the first insert.
            If frm.isSupportFsmaVer250t72Cz2C Then
            Else
                dgvSpliceProgram.Rows.Insert(27)
                dgvSpliceProgram.Rows.Insert(28)
                dgvSpliceProgram.Rows.Insert(29)

                'Target等表示を設定
                spliceProgramSetAttnRow()

            End If
            ' Each helper is called only in one flag state, so its argument is always the same
            ' value: True for changeDegreeDisplay and False for changeSound and changePassFail.
            If wTemp Then
                changeDegreeDisplay(wTemp)
            End If
            If Not wAlreadyBTSetting Then
                changeSound(wAlreadyBTSetting)
            End If
            If Not pfTemp Then
                changePassFail(pfTemp)
            End If

            ' 推定損失精算の設定が有効ではない場合、データを非表示
            If Not isEstLossLimitDisp() Then dgvSpliceProgram.Rows(35).Visible = False

        Catch ex As Exception
            ' Any parse, conversion or device query failure is logged and passed on to the caller.
            pbLogWriter.writeError(ex)
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' A False result makes dispSpliceProgramCsv hide row 35. That happens only when the firmware
    ''' version is at least VER_T72C_BT_AND_PASSFAIL_OK and the device reports "0001" for the
    ''' pass/fail switch parameter. Every other case returns True.
    ''' </summary>
    Private Function isEstLossLimitDisp() As Boolean
        ' アプリがFSMA_VER2.50(T72C_BT_AND_PASSFAIL_OK)未満 → 表示(False)
        If (settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion >= VER_T72C_BT_AND_PASSFAIL_OK) Then
            ' アプリがFSMA_VER2.50以上の場合

            Dim serialComHelper As New clsComServiceHelper
            Dim fs As com_service.clsCmdResInfo = Nothing

            ' The request is FUNCTION_CMD_GET followed by the parameter number formatted by FMT4.
            ' The four characters at offset 11 of the reply are compared, so a reply shorter than
            ' 15 characters makes Substring throw.
            fs = sendCommand(FUNCTION_CMD_GET & FMT4(T72_OP_PARAM.OP_PASS_FAIL_SW))
            checkSerialComResult(fs)

            ' 0001 → 表示(False)、それ以外 → 非表示(True)
            If fs.resText.Substring(11, 4) = "0001" Then
                Return False
            Else
                Return True
            End If
        Else
            ' アプリがFSMA_VER2.50未満の場合
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fills the three rows inserted at 27 to 29. Columns 0 to 3 get fixed text, in order: item
    ''' name, unit, lower limit and upper limit. Each column from index 4 onward is one program.
    ''' </summary>
    Private Sub spliceProgramSetAttnRow()
        Dim cmdString As String = ""
        For Each col As DataGridViewColumn In dgvSpliceProgram.Columns
            Select Case col.Index
                Case Is = 0
                    cmdString = TARGET_LOSS
                Case Is = 1
                    cmdString = "dB"
                Case Is = 2
                    cmdString = "0.0"
                Case Is = 3
                    cmdString = "15.0"
                Case Else
                    ' Row 21 holds each program's align method. Only programs using
                    ' ALIGN_METHOD_ATTN get a value from the device; the rest show NOT_USE_STR.
                    Dim alignMethodStr As String = dgvSpliceProgram(col.Index, 21).Value.ToString

                    If alignMethodStr <> ALIGN_METHOD_ATTN Then
                        cmdString = NOT_USE_STR
                    Else
                        ' The program number is taken from row 0 as displayed. The device query is
                        ' SPLICE_CMD_GET, then the program number formatted by FMT3, then
                        ' parameter 81 formatted by FMT2.
                        Dim prgNo As Integer = CInt(dgvSpliceProgram(col.Index, 0).Value.ToString)

                        cmdString = getCommandValue(SPLICE_CMD_GET & FMT3(prgNo) & FMT2(81))
                        ' The raw integer is in tenths: "35" becomes 3.5 and is shown as "3.5". A
                        ' non-numeric reply makes CInt throw.
                        cmdString = Format((CInt(cmdString) / 10), "#0.0")
                    End If
            End Select
            dgvSpliceProgram(col.Index, 27).Value = cmdString
        Next

        ' The fiber core offset row shows limits 0.0 to 33.9 um, but every program column gets
        ' NOT_USE_STR with no device query.
        For Each col As DataGridViewColumn In dgvSpliceProgram.Columns
            Select Case col.Index
                Case Is = 0
                    cmdString = FIBER_CORE_OFFSET_FOR_ATTN
                Case Is = 1
                    cmdString = "um"
                Case Is = 2
                    cmdString = "0.0"
                Case Is = 3
                    cmdString = "33.9"
                Case Else
                    cmdString = NOT_USE_STR
            End Select
            dgvSpliceProgram(col.Index, 28).Value = cmdString
        Next

        For Each col As DataGridViewColumn In dgvSpliceProgram.Columns
            Select Case col.Index
                Case Is = 0
                    cmdString = ATTN_COEF
                Case Is = 1
                    cmdString = NOT_USE_STR
                Case Is = 2
                    cmdString = "0.20"
                Case Is = 3
                    cmdString = "5.00"
                Case Else
                    Dim alignMethodStr As String = dgvSpliceProgram(col.Index, 21).Value.ToString
                    If alignMethodStr <> ALIGN_METHOD_ATTN Then
                        cmdString = NOT_USE_STR
                    Else
                        Dim prgNo As Integer = CInt(dgvSpliceProgram(col.Index, 0).Value.ToString)

                        ' Parameter 82 is in hundredths: "125" becomes 1.25 and is shown as
                        ' "1.25".
                        cmdString = getCommandValue(SPLICE_CMD_GET & FMT3(prgNo) & FMT2(82))
                        cmdString = Format((CInt(cmdString) / 100), "#0.00")
                    End If
            End Select
            dgvSpliceProgram(col.Index, 29).Value = cmdString
        Next
    End Sub

    ''' <summary>
    ''' Replaces the cells of listed rows with combo box cells. The key is the row's column 0 text,
    ''' and the dictionary value is the item list. A key whose entry is Nothing is skipped, and if
    ''' addCol is above 0, only that column is converted.
    ''' </summary>
    Private Sub setRowComboBox(ByVal dgv As DataGridView, ByVal comboBoxList As Dictionary(Of String, String()), Optional ByVal addCol As Integer = -1)
        '2014/3/13 Mod Start UseCase T72 v2.5 under
        ' 事例：FusionSplicerに接続->DBから光コネクタの読込(demo128)->CLB->再度接続した場合でかつ
        '      LOADする前にT72の電源を切った場合、CLBデータは存在するため新たに動作設定が作成
        '      されるがcomboBoxListは存在しない(LOADしないため)Dictionary.Itemにcomboboxのitemsを追
        '      加できないため、例外が発生する(dataGridViewのデフォルトをComboboxとしている対応の巻き戻し)
        'case:connected -> db connectorlist read -> already clb -> connect again  and did not power on prior edit with
        'this case is T72 v2.5 under
        'Use of Clb Data in this timing. it is not exist comboBoxList because of not load process. It cannot be
        'additionally add Items by Dictionaly to comboBoxList.If so,It will be raise a exception.
        For Each row As DataGridViewRow In dgv.Rows
            If comboBoxList.ContainsKey(row.Cells(0).Value.ToString) Then
                If comboBoxList(row.Cells(0).Value.ToString) Is Nothing Then
                    Continue For
                End If
                For Each col As DataGridViewColumn In dgv.Columns
                    ' Columns other than addCol are passed over when a single column is requested.
                    ' Hidden cells and read-only cells are never converted.
                    If addCol > 0 AndAlso col.Index <> addCol Then
                    ElseIf col.Visible AndAlso dgv.Item(col.Index, row.Index).ReadOnly = False Then

                        Dim cellCombo As New DataGridViewComboBoxCell
                        cellCombo.Items.AddRange(comboBoxList(row.Cells(0).Value.ToString))
                        ' With DisplayStyle Nothing, no drop-down button is drawn, so the cell
                        ' looks like plain text until it is edited.
                        cellCombo.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

                        ' For the fiber detection row, when the program number in row 0 of that
                        ' column has condition type AUTO_FULL, the list is replaced with the
                        ' ON/OFF items.
                        If dgv.Item(0, row.Index).Value.ToString = FIBER_DETECTION AndAlso getSpCondType(CInt(dgv.Item(col.Index, 0).Value.ToString)) = SP_COND_TYPE.AUTO_FULL Then
                            cellCombo.Items.Clear()
                            cellCombo.Items.AddRange(comboBoxDisplayONOFF)
                        End If

                        '2015/01/28 ADD START 使用ケース確認
                        Dim setVal As Object = dgv.Item(col.Index, row.Index).Value
                        If setVal Is Nothing Then
                            pbLogWriter.writeDebug("setRowComboBox skip row=" & row.Index & " col=" & col.Index)
                            Continue For
                        End If
                        '2015/01/28 ADD END

                        replaceCell(dgv, col.Index, row.Index, cellCombo)

                        'Clb復元時の正しい値設定
                        'In case can't set to combobox, combobox doesn't show correct value
                        If cellCombo.Items.Contains(setVal) Then
                            dgv.Item(col.Index, row.Index).Value = setVal
                        End If

                    End If
                Next
            End If
            '2014/3/13 Mod End UseCase T72 v2.5 under
        Next
    End Sub




    ''' <summary>
    ''' Scans each column from the bottom row up. Once an editable preheating temperature cell has
    ''' been passed, any heat ID name or "Abbreviated name" cell above it whose trimmed value ends
    ''' in "Quick" gets Tag "Quick". The flag resets for each column, so a name row below the
    ''' preheating row is never tagged.
    ''' </summary>
    Private Sub setCellTagHpDetail(ByVal dgv As DataGridView)
        ' Quick設定であるか等の情報をTagプロパティに設定しておく
        For Each col4 As DataGridViewColumn In dgv.Columns
            Dim blnIsPreheatSettingTarget As Boolean = False
            For r As Integer = dgv.Rows.Count - 1 To 0 Step -1
                Select Case dgv.Item(0, r).Value.ToString
                    Case HEAT_ID_NAME, "Abbreviated name"
                        ' Quick追加
                        If blnIsPreheatSettingTarget Then
                            If dgv.Item(col4.Index, r).Value.ToString.Trim.EndsWith("Quick") Then
                                dgv.Item(col4.Index, r).Tag = "Quick"
                            End If
                        End If
                    Case PREHEATING_TEMPERATURE
                        ' プレヒートなし時は設定されていることがあるが、設定対象と判別する
                        If Not dgv.Item(col4.Index, r).ReadOnly Then
                            blnIsPreheatSettingTarget = True
                        End If
                End Select
            Next
        Next
    End Sub

End Class
