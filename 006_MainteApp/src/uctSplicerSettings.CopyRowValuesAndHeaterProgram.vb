' Holds the copy, validation, command and display steps for the splice-program and heater-program
' grids, keyed throughout by the row label in column 0. heaterProgramCopyProcess fills the heater
' copy dialog from the selected column. When the dialog returns OK, it sends the commands built by
' getCommandValueList, calls setCopyDataRowValue to write the copied values into a grid column,
' and then reapplies row data types, formats and tooltips. heaterProgramValidatingProcess and
' heaterProgramCommandSendProcess both take a cell-validating event: the first cancels bad input,
' and the second builds and sends one device command for the edited value. changeDegreeDisplay
' rewrites the heater temperature rows in Celsius.
Imports common

Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "CONST"

#End Region

    '#############################################################
    ' クラス変数
    '#############################################################
#Region "クラス変数"
#End Region

    ''' <summary>
    ''' Writes the copied program into dgvSpliceProgram, reusing the column of an already registered
    ''' program number or adding a new one, and finally scrolls so the last column is shown. Columns
    ''' are addressed by the name "col" plus a number, so programNumberList must hold values one
    ''' below that suffix: an entry of 4 targets "col5". Every row must have a label in column 0,
    ''' because the label is read with ToString.
    ''' </summary>
    Private Sub setCopyDataRowValue(ByVal copyDataInfo As frmAddSpliceProgram.clsCopyDataInfo, ByVal programNumberList As Dictionary(Of String, Integer), ByVal sCopyHeaderName As String)

        '列を追加してコピーデータの値をセットする
        Dim curColNum As Integer = 0
        Dim sHeaderName As String
        Dim Row As DataGridViewRow

        ' A known program number overwrites its existing column instead of adding a duplicate
        ' column.
        If programNumberList.ContainsKey(copyDataInfo.sProgramNumberVal) Then
            curColNum = programNumberList(copyDataInfo.sProgramNumberVal) + 1
        Else
            ' The new column takes the name "col" plus (column count + 1), so a grid with 6
            ' columns gets "col7".
            curColNum = Me.dgvSpliceProgram.Columns.Count + 1
            ' The header comes from the last column: "Data 5" becomes "5", then "Data 6". If the
            ' text left after removing "Data " is not numeric, the stripped text is used unchanged
            ' as the header.
            sHeaderName = Me.dgvSpliceProgram.Columns(Me.dgvSpliceProgram.Columns.Count - 1).HeaderText
            sHeaderName = sHeaderName.Replace("Data ", "")
            If IsNumeric(sHeaderName) Then
                sHeaderName = "Data " + (Convert.ToInt32(sHeaderName) + 1).ToString
            End If
            ' In full-column selection mode, DataGridView rejects a column whose sort mode is
            ' Automatic, which is the default for an added column. Selection is therefore cleared
            ' and the mode switched to cell selection before Add, and the column is then made
            ' NotSortable. The mode is not restored here.
            Me.dgvSpliceProgram.ClearSelection()
            Me.dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            Me.dgvSpliceProgram.Columns.Add(("col" + curColNum.ToString), sHeaderName)
            Me.dgvSpliceProgram.Columns("col" + curColNum.ToString).Width = 150
            Me.dgvSpliceProgram.Columns("col" + curColNum.ToString).SortMode = DataGridViewColumnSortMode.NotSortable
        End If

        ' Some rows take their value from copyDataInfo, and the others are copied from the column
        ' named sCopyHeaderName in the same row. Labels that match none of the cases leave the new
        ' cell empty.
        For Each Row In Me.dgvSpliceProgram.Rows
            If Row.Cells(0).Value.ToString = PROGRAM_NUMBER Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sProgramNumberVal
            ElseIf Row.Cells(0).Value.ToString = FUSION_TIME Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sFusionTimeVal
            ElseIf Row.Cells(0).Value.ToString = PREFUSION_TIME Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sPrefusionTimeVal
            ElseIf Row.Cells(0).Value.ToString = ARC_GAP Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sArcGapVal
            ElseIf Row.Cells(0).Value.ToString = OVER_LAP Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sOverLapVal
            ElseIf Row.Cells(0).Value.ToString = ARC_POWER Then
                ' Arc power is shown relative to "Standard". A value of "2.0" parses to 2 and
                ' becomes "Standard+2". A negative value keeps its own minus sign and the raw
                ' text, so "-3" becomes "Standard-3". Convert.ToInt32 rounds halves to even, so
                ' "2.5" shows as "Standard+2".
                If 0 <= Convert.ToInt32(CDbl(copyDataInfo.sArcPowerVal)) Then
                    Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = "Standard" + "+" + Convert.ToInt32(CDbl(copyDataInfo.sArcPowerVal)).ToString
                Else
                    Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = "Standard" + copyDataInfo.sArcPowerVal
                End If
            ElseIf Row.Cells(0).Value.ToString = STAYING_TIME Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            ElseIf Row.Cells(0).Value.ToString = FIBER_PULLING Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            ElseIf Row.Cells(0).Value.ToString = ARC_CENTER Then
                ' Same formatting as arc power: "1" gives "Standard+1" and "-1" gives
                ' "Standard-1".
                If 0 <= Convert.ToInt32(CDbl(copyDataInfo.sArcCenterVal)) Then
                    Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = "Standard" + "+" + Convert.ToInt32(CDbl(copyDataInfo.sArcCenterVal)).ToString
                Else
                    Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = "Standard" + copyDataInfo.sArcCenterVal
                End If
            ElseIf Row.Cells(0).Value.ToString = SPLICE_SELECT Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            ElseIf Row.Cells(0).Value.ToString = ALIGN_METHOD Then
                ' A new combo box cell replaces the plain cell before its value is set, so the
                ' align-method value is held by a cell whose item list comes from the
                ' model-specific row list. DisplayStyle Nothing hides the drop-down button.
                Dim ci As DataGridViewComboBoxCell
                ci = New DataGridViewComboBoxCell
                'Z1C Plus用
                If frm.isZ1CPlus Then
                    ci.Items.AddRange(Me.comboBoxRowListSpliceProgramZ1CPlus(ALIGN_METHOD))
                Else
                    ci.Items.AddRange(Me.comboBoxRowListSpliceProgram(ALIGN_METHOD))
                End If
                ci.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index) = ci
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sAlignMethodVal
            ElseIf Row.Cells(0).Value.ToString = EST_LOSS_LIMIT Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            ElseIf Row.Cells(0).Value.ToString = CLV_ANGLE_LIMIT Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            ElseIf Row.Cells(0).Value.ToString = HDCM Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            ElseIf Row.Cells(0).Value.ToString = SPLICE_ID_NAME Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = copyDataInfo.sSpliceIDNameVal
            ElseIf Row.Cells(0).Value.ToString = FIBER_DETECTION Then
                Me.dgvSpliceProgram("col" + curColNum.ToString, Row.Index).Value = Me.dgvSpliceProgram(sCopyHeaderName, Row.Index).Value
            End If
        Next

        'スクロールバーの位置を調整
        Me.dgvSpliceProgram.FirstDisplayedScrollingColumnIndex = Me.dgvSpliceProgram.Columns.Count - 1
    End Sub

    ''' <summary>
    ''' Cancels the edit when the new text breaks the rule for its row, which keeps the cell in edit
    ''' mode. Rows not listed here accept any input.
    ''' </summary>
    Private Sub heaterProgramValidatingProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        Dim name As String = dgv.Item(0, e.RowIndex).Value.ToString

        ' Numeric rows must parse and lie inside the inclusive range held in the min and max
        ' columns of the same row. With min 100 and max 200, an entry of 200 is kept, while 201 or
        ' "abc" is cancelled.
        If (name = PROGRAM_NUMBER) OrElse
            (name = HEAT_UP_TEMP_A) OrElse
            (name = HEATING_DURATION_A) OrElse
            (name = HEAT_UP_TEMP_B) OrElse
            (name = HEATING_DURATION_B) OrElse
            (name = FINISH_TEMP) Then
            If Not IsNumeric(e.FormattedValue.ToString) Then
                e.Cancel = True
            ElseIf Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(dgv.Item(HP_MIN_VALUE_COL_NUM, e.RowIndex).Value) OrElse _
                Convert.ToDouble(dgv.Item(HP_MAX_VALUE_COL_NUM, e.RowIndex).Value) < Convert.ToDouble(e.FormattedValue) Then
                e.Cancel = True
            End If
        ElseIf name = SLEEVE_ID_NAME Then
            ' Name rows are limited only by length. The heater name limit depends on isMultiCore.
            If SLEEVE_ID_NAME_MAX < e.FormattedValue.ToString.Length Then
                e.Cancel = True
            End If
        ElseIf name = HEATER_ID_NAME Then
            If isMultiCore Then
                If HEATER_ID_NAME_MAX_MULTI < e.FormattedValue.ToString.Length Then
                    e.Cancel = True
                End If
            Else
                If HEATER_ID_NAME_MAX < e.FormattedValue.ToString.Length Then
                    e.Cancel = True
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds one command from the edited value and sends it. The command is a set prefix, then the
    ''' program number taken from row 0 of the edited column and padded to three digits ("5" becomes
    ''' "005"), then a field code, then the value. Name rows append the raw text in place of the
    ''' four-place coded value.
    ''' </summary>
    Private Sub heaterProgramCommandSendProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        Dim name As String = dgv.Item(0, e.RowIndex).Value.ToString
        Dim strCmd As String = ""
        Dim strVal As String = e.FormattedValue.ToString

        ' Only the temperature rows are converted. Durations are always sent from the typed value.
        If (name = HEAT_UP_TEMP_A) OrElse
            (name = HEAT_UP_TEMP_B) OrElse
            (name = FINISH_TEMP) Then
            ' When the unit cell in column 1 shows Celsius, the typed temperature is converted
            ' with ConvertFahrenheit before encoding, so the device side receives the Fahrenheit
            ' figure.
            If dgv.Rows(e.RowIndex).Cells(1).Value.ToString = DEGREE_C Then
                Dim dCTemp As Double = Convert.ToDouble(e.FormattedValue)
                strVal = ConvertFahrenheit(dCTemp).ToString
            End If
        End If

        If name = HEAT_UP_TEMP_A Then
            strCmd = HEATER_CMD_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + "070" + creatCommandCode(strVal, 4)

        ElseIf name = HEATING_DURATION_A Then
            strCmd = HEATER_CMD_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + "080" + creatCommandCode(e.FormattedValue.ToString, 4)

        ElseIf name = HEAT_UP_TEMP_B Then
            strCmd = HEATER_CMD_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + "071" + creatCommandCode(strVal, 4)

        ElseIf name = HEATING_DURATION_B Then
            strCmd = HEATER_CMD_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + "081" + creatCommandCode(e.FormattedValue.ToString, 4)

        ElseIf name = FINISH_TEMP Then
            strCmd = HEATER_CMD_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + "240" + creatCommandCode(strVal, 4)

        ElseIf name = SLEEVE_ID_NAME Then
            strCmd = SLEEVE_NAME_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + e.FormattedValue.ToString

        ElseIf name = HEATER_ID_NAME Then
            strCmd = HEATER_NAME_SET + (dgv.Item(e.ColumnIndex, 0).Value.ToString).PadLeft(3, "0"c) + e.FormattedValue.ToString

        End If
        sendCommand(strCmd)
    End Sub

    ''' <summary>
    ''' Collects the values and limits of the selected heater column into the copy dialog, shows it,
    ''' and on OK applies the result. Every selected cell in an editable column is visited, and each
    ''' visit overwrites the same dialog fields. With several cells selected, the last visited
    ''' column therefore supplies the copied values and sHeaderName.
    ''' </summary>
    Private Sub heaterProgramCopyProcess(ByVal dgv As DataGridView)
        '--------------------------------------------------------
        'コピー処理
        '--------------------------------------------------------
        Dim sTargetHeaderName As String = ""
        Dim sHeaderName As String = ""
        Dim nTargetProgramNumber As Integer = 0
        Dim Cell As DataGridViewCell
        Dim Row As DataGridViewRow
        Dim isDegreeC As Boolean = True

        'コピーダイアログへ渡すデータ取得
        Dim copyDialog As New frmAddHeaterProgram(Me)
        Dim programNumberList As New Dictionary(Of String, Integer)

        ' セレクトセルの数だけループ
        For Each Cell In dgv.SelectedCells
            '読み取り専用列は操作を無効にする
            If Not dgv.Columns(Cell.ColumnIndex).ReadOnly Then
                'セレクトセルのカラムヘッダー名を取得
                sHeaderName = dgv.Columns(Cell.ColumnIndex).Name
                '行数分ループ
                For Each Row In dgv.Rows
                    ' Each row label fills its own group of dialog fields. The max and min come
                    ' from the limit columns of that row, and the current value comes from the
                    ' selected column.
                    Select Case Row.Cells(0).Value.ToString
                        Case PROGRAM_NUMBER
                            '登録済みのプログラム番号をリストとして取得
                            programNumberList = getProgramNumberList(Row)
                            copyDialog.copyDataInfo.programNumberList = programNumberList
                            ' The highest allowed program number is taken from the max column of
                            ' the program number row.
                            copyDialog.copyDataInfo.nProgramNumberMax = Convert.ToDecimal(dgv.Item(HP_MAX_VALUE_COL_NUM, Row.Index).Value)
                            ' The program number shown in the selected column becomes the copy
                            ' source. A non-empty value later allows the dialog to open.
                            sTargetHeaderName = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                            '最終列のプログラム番号を取得
                            nTargetProgramNumber = Convert.ToInt32(dgv(dgv.Columns.Count - 1, Row.Index).Value)
                            If isMultiCore Then
                                copyDialog.copyDataInfo.nProgramNumberMin = HEATER_USER_PGNUM_MULTI
                                ' The suggested number is the last column's program number plus
                                ' one, but it is never below the user minimum. If the minimum were
                                ' 10 and the last column held 7, the number is set to 9 and the
                                ' suggestion becomes 10.
                                If nTargetProgramNumber < HEATER_USER_PGNUM_MULTI Then
                                    nTargetProgramNumber = HEATER_USER_PGNUM_MULTI - 1
                                End If
                            Else
                                copyDialog.copyDataInfo.nProgramNumberMin = HEATER_USER_PGNUM
                                If nTargetProgramNumber < HEATER_USER_PGNUM Then
                                    nTargetProgramNumber = HEATER_USER_PGNUM - 1
                                End If
                            End If
                            copyDialog.copyDataInfo.sProgramNumberVal = (nTargetProgramNumber + 1).ToString()
                            ' The dialog title joins the copy caption, the title constant and the
                            ' value in row 0 of the selected column.
                            copyDialog.copyDataInfo.sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY + COPY_FORM_TITLE + dgv(Cell.ColumnIndex, 0).Value.ToString
                        Case HEAT_UP_TEMP_A
                            ' Only the heat-up A unit cell decides isDegreeC. That flag is later
                            ' applied to all copied temperatures when the command list is built.
                            If dgv.Rows(Row.Index).Cells(1).Value.ToString = DEGREE_C Then
                                isDegreeC = True
                            Else
                                isDegreeC = False
                            End If

                            copyDialog.copyDataInfo.nHeatUpTempAMax = Convert.ToDecimal(dgv.Item(HP_MAX_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.nHeatUpTempAMin = Convert.ToDecimal(dgv.Item(HP_MIN_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.sHeatUpTempAVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case HEATING_DURATION_A
                            copyDialog.copyDataInfo.nHeatingDurationAMax = Convert.ToDecimal(dgv.Item(HP_MAX_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.nHeatingDurationAMin = Convert.ToDecimal(dgv.Item(HP_MIN_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.sHeatingDurationAVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case HEAT_UP_TEMP_B
                            copyDialog.copyDataInfo.nHeatUpTempBMax = Convert.ToDecimal(dgv.Item(HP_MAX_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.nHeatUpTempBMin = Convert.ToDecimal(dgv.Item(HP_MIN_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.sHeatUpTempBVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case HEATING_DURATION_B
                            copyDialog.copyDataInfo.nHeatingDurationBMax = Convert.ToDecimal(dgv.Item(HP_MAX_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.nHeatingDurationBMin = Convert.ToDecimal(dgv.Item(HP_MIN_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.sHeatingDurationBVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case FINISH_TEMP
                            copyDialog.copyDataInfo.nFinishTempMax = Convert.ToDecimal(dgv.Item(HP_MAX_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.nFinishTempMin = Convert.ToDecimal(dgv.Item(HP_MIN_VALUE_COL_NUM, Row.Index).Value)
                            copyDialog.copyDataInfo.sFinishTempVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case SLEEVE_ID_NAME
                            copyDialog.copyDataInfo.nSleeveIDNameMax = SLEEVE_ID_NAME_MAX
                            copyDialog.copyDataInfo.sSleeveIDNameVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case HEATER_ID_NAME
                            If isMultiCore Then
                                copyDialog.copyDataInfo.nHeaterIDNameMax = HEATER_ID_NAME_MAX_MULTI
                            Else
                                copyDialog.copyDataInfo.nHeaterIDNameMax = HEATER_ID_NAME_MAX
                            End If
                            copyDialog.copyDataInfo.sHeaterIDNameVal = dgv(Cell.ColumnIndex, Row.Index).Value.ToString()
                        Case Else
                            '処理不要
                    End Select
                Next
            End If
        Next

        'コピー処理
        If sTargetHeaderName <> "" Then
            ' The dialog opens only when a program number was read from an editable selected
            ' column.
            Dim result As DialogResult = copyDialog.ShowDialog(Me)
            If result = DialogResult.OK Then
                'コマンドリストの生成
                Dim commandList As IList = getCommandValueList(copyDialog.copyDataInfo, sTargetHeaderName, isDegreeC)
                'コマンド送信
                For Each sComand As String In commandList
                    ' Commands are sent before the grid is changed. After that,
                    ' setCopyDataRowValue adds or updates the column, and the data types, formats
                    ' and tooltips are set again so the new column gets them too.
                    sendCommand(sComand)
                Next
                'コピーデータ値のセット
                setCopyDataRowValue(copyDialog.copyDataInfo, programNumberList, sHeaderName)
                'データタイプの再設定
                Me.setRowDataType(dgv, Me.dataTypeRowListHeaterProgram)

                'データフォーマットの再設定
                Me.setRowFotmat(dgv, Me.formatRowListHeaterProgram)

                'ツールチップの再設定
                setRowToolTipText(dgv, Me.readOnlyRowListHeaterProgram)
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes. It is disposed here on
        ' every path, including when the dialog never opened.
        copyDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Switches every heat-up and finish temperature row to Celsius. The row's unit cell is set to
    ''' DEGREE_C, and each cell from column 2 onward is passed through ConvertCelsius and stored as
    ''' integer text. The degreeFlg argument is not read.
    ''' </summary>
    Private Sub changeDegreeDisplay(degreeFlg As Boolean)
        '温度表示を摂氏に変更
        Dim i, j As Integer
        Dim temp As Double
        Dim ctemp As Integer

        For i = 0 To Me.dgvHeaterProgram.Rows.Count - 1
            ' Rows are matched by label prefix, so both the A and B heat-up rows are included
            ' along with the finish row.
            If Me.dgvHeaterProgram.Rows(i).Cells(0).Value.ToString.StartsWith("Heat up Temp") Or _
                Me.dgvHeaterProgram.Rows(i).Cells(0).Value.ToString.StartsWith("Finish Temp") Then

                Me.dgvHeaterProgram.Rows(i).Cells(1).Value = DEGREE_C
                For j = 2 To Me.dgvHeaterProgram.Columns.Count - 1
                    ' Columns 0 and 1 hold the label and the unit. Each later cell must convert to
                    ' a Double.
                    temp = Convert.ToDouble(Me.dgvHeaterProgram.Rows(i).Cells(j).Value)
                    ctemp = 0
                    ctemp = ConvertCelsius(temp)
                    Me.dgvHeaterProgram.Rows(i).Cells(j).Value = ctemp.ToString
                Next
            End If
        Next
    End Sub

End Class
