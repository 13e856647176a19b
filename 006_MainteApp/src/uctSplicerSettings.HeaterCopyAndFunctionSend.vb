' Builds device setting commands as strings and sends them. For a heater program copy,
' getCommandValueList reads each parameter of the source program through getCommandValue and pairs
' it with a set-command for the target number, while temperatures, durations and names come from
' the copy dialog's data; setCopyDataRowValue then writes the same values into a grid column.
' Validation limits opening-title length, and functionCommandSendProcess turns an edited function
' row into a coded command and sends it at once. The frm.is71CPlus and frm.isZ1CPlus flags decide
' which parameters and rows apply.
Option Explicit On
Option Strict On

Partial Public Class uctSplicerSettings
    Inherits uctBase


    ''' <summary>
    ''' プログラムコピーの行取得
    ''' </summary>
    ''' <param name="copyDataInfo"></param>
    ''' <param name="sCopyProgramNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getCommandValueList(copyDataInfo As frmAddHeaterProgram.clsCopyDataInfo, sCopyProgramNumber As String, isDegC As Boolean) As List(Of String)
        '大オプション181
        Dim sendCmdDic As New List(Of String)
        ' Both program numbers are left-padded to three digits so the program field in every
        ' command has a fixed width; for example "5" becomes "005", so parameter "040" of source
        ' program 12 is read with HEATER_CMD_GET & "012040". A number of three or more digits is
        ' left as is.
        Dim _sProgramNumberVal As String = copyDataInfo.sProgramNumberVal.PadLeft(3, "0"c)
        Dim _sCopyProgramNumber As String = sCopyProgramNumber.PadLeft(3, "0"c)
        'No2
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "040" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "040"))
        'No3
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
            ' The condition reads as is71CPlus OrElse (isZ1CPlus = True), since = binds tighter
            ' than OrElse, so it holds when either flag is set; parameter "050" is copied only
            ' then.
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "050" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "050"))
        End If
        'No4
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "060" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "060"))
        'No5
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "061" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "061"))
        'No6
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "070" & getCommandTempValue(copyDataInfo.sHeatUpTempAVal, isDegC))
        'No7
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "071" & getCommandTempValue(copyDataInfo.sHeatUpTempBVal, isDegC))
        'No8
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "080" & clsSpliceProgramPlusInfo.changeFormatPlusMinus(Convert.ToInt32(copyDataInfo.sHeatingDurationAVal)))
        'No9
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "081" & clsSpliceProgramPlusInfo.changeFormatPlusMinus(Convert.ToInt32(copyDataInfo.sHeatingDurationBVal)))
        'No10
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
        Else
            ' The empty Then branch inverts the test: "090" and "091" are copied only when neither
            ' flag is set, the opposite of "050".
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "090" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "090"))
        End If
        'No11
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
        Else
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "091" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "091"))
        End If
        'No11
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "100" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "100"))
        'No12
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "101" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "101"))
        'No13
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "110" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "110"))
        'No14
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "111" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "111"))
        'No15
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "120" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "120"))
        'No16
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "121" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "121"))
        'No17
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "130" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "130"))
        'No18
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "131" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "131"))
        'No19
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "140" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "140"))
        'No20
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "141" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "141"))
        'No21
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "150" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "150"))
        'No22
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "151" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "151"))
        'No23
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "160" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "160"))
        'No25
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "161" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "161"))
        'No26
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "170" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "170"))
        'No26
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "171" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "171"))
        'No27
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "180" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "180"))
        'No28
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "181" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "181"))
        ' Parameters "190" to "211", in three pairs here and below, are sent only when neither
        ' flag is set; the same inverted test is repeated for each pair.
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
        Else
            'No29
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "190" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "190"))
            'No29
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "191" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "191"))
        End If
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
        Else
            'No30
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "200" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "200"))
            'No31
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "201" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "201"))
        End If
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
        Else
            'No32
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "210" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "210"))
            'No33
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "211" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "211"))
        End If
        'No34
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "220" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "220"))
        'No35
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "221" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "221"))
        ' "230" and "231" go the other way and are copied only when one of the two flags is set.
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
            'No36
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "230" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "230"))
            'No37
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "231" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "231"))
        End If
        'No38
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "240" & getCommandTempValue(copyDataInfo.sFinishTempVal, isDegC))
        'No39
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "250" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "250"))
        'No40
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "260" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "260"))
        'No41
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "270" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "270"))
        'No42
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "280" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "280"))
        'No43
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "290" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "290"))
        'No44
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "300" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "300"))
        'No45
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "310" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "310"))
        'No46
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "320" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "320"))
        'No47
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "330" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "330"))
        ' "340" is copied only when neither flag is set.
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
        Else
            'No48
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "340" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "340"))
        End If
        'No49
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "350" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "350"))
        ' "360" to "400" are copied only when a flag is set, so together with the branches above
        ' the list length depends on the flags.
        If frm.is71CPlus OrElse frm.isZ1CPlus = True Then
            'No50
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "360" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "360"))
            'No51
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "370" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "370"))
            'No52
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "380" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "380"))
            'No53
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "390" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "390"))
            'No54
            sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "400" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "400"))
        End If
        'No55
        sendCommand(SLEEVE_NAME_SET & _sProgramNumberVal & copyDataInfo.sSleeveIDNameVal)
        'No56
        sendCommand(HEATER_NAME_SET & _sProgramNumberVal & copyDataInfo.sHeaterIDNameVal)
        'No1
        sendCmdDic.Add(HEATER_CMD_SET & _sProgramNumberVal & "010" & getCommandValue(HEATER_CMD_GET & _sCopyProgramNumber & "010"))

        ' The sleeve and heater names were sent directly with sendCommand during the build, ahead
        ' of anything the caller does with this list, and "010" is appended last, after every
        ' other parameter. Each entry is HEATER_CMD_SET, the three-digit target number, the
        ' three-digit parameter and its value.
        Return sendCmdDic
    End Function

    ''' <summary>
    ''' プログラムコピーの行設定
    ''' </summary>
    ''' <param name="copyDataInfo"></param>
    ''' <param name="programNumberList"></param>
    ''' <remarks></remarks>
    Private Sub setCopyDataRowValue(copyDataInfo As frmAddHeaterProgram.clsCopyDataInfo, programNumberList As Dictionary(Of String, Integer), sCopyHeaderName As String)
        ' colIndex is the numeric suffix of the grid column name "colN" that receives the copied
        ' program.
        Dim colIndex As Integer = 0
        If (programNumberList.ContainsKey(copyDataInfo.sProgramNumberVal)) Then
            ' A program number already in the dictionary reuses its column: the stored value plus
            ' one gives the suffix, e.g. a stored 3 targets "col4".
            colIndex = programNumberList(copyDataInfo.sProgramNumberVal) + 1
        Else
            'BM90の削除によりプログラム情報が取得できなくなった場合
            colIndex = dgvHeaterProgram.Columns.Count + 1
            ' Otherwise a new column "col" & (Count + 1) is appended, and its header continues the
            ' numbering of the last column: "Data 7" is stripped to "7" and becomes "Data 8".
            Dim headerText As String = dgvHeaterProgram.Columns(dgvHeaterProgram.Columns.Count - 1).HeaderText
            headerText = headerText.Replace("Data ", "")
            ' If the last header is not "Data " followed by a number, the stripped text is reused
            ' unchanged, e.g. "Program" stays "Program".
            If IsNumeric(headerText) Then
                headerText = "Data " + (Convert.ToInt32(headerText) + 1).ToString
            End If
            dgvHeaterProgram.ClearSelection()
            ' Columns.Add creates a text column whose SortMode is Automatic, which DataGridView
            ' rejects while SelectionMode is FullColumnSelect; switching to cell selection first
            ' lets the add succeed, and the new column is made NotSortable right after.
            dgvHeaterProgram.SelectionMode = DataGridViewSelectionMode.CellSelect  'セルの選択モードをセル単位にする
            dgvHeaterProgram.Columns.Add("col" + colIndex.ToString(), headerText)
            dgvHeaterProgram.Columns("col" + colIndex.ToString()).Width = 150
            dgvHeaterProgram.Columns("col" + colIndex.ToString()).SortMode = DataGridViewColumnSortMode.NotSortable
        End If
        ' Rows are identified by the label text in column 0; each matching row gets its value in
        ' the target column, and rows whose label matches no branch keep what the column already
        ' held, which is empty for a new column.
        For Each row As DataGridViewRow In dgvHeaterProgram.Rows
            If (row.Cells(0).Value.ToString = PROGRAM_NUMBER) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sProgramNumberVal
            ElseIf (row.Cells(0).Value.ToString = HEAT_UP_TEMP_A) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sHeatUpTempAVal
            ElseIf (row.Cells(0).Value.ToString = HEATING_DURATION_A) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sHeatingDurationAVal
            ElseIf (row.Cells(0).Value.ToString = HEAT_UP_TEMP_B) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sHeatUpTempBVal
            ElseIf (row.Cells(0).Value.ToString = HEATING_DURATION_B) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sHeatingDurationBVal
            ElseIf (row.Cells(0).Value.ToString = HEAT_UP_TEMP_C) Then
                ' The C temperature and duration are not part of copyDataInfo, so they are taken
                ' from the same row of the source column named by sCopyHeaderName.
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = dgvHeaterProgram(sCopyHeaderName, row.Index).Value
            ElseIf (row.Cells(0).Value.ToString = HEATING_DURATION_C) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = dgvHeaterProgram(sCopyHeaderName, row.Index).Value
            ElseIf (row.Cells(0).Value.ToString = FINISH_TEMP) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sFinishTempVal
            ElseIf (row.Cells(0).Value.ToString = SLEEVE_ID_NAME) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sSleeveIDNameVal
            ElseIf (row.Cells(0).Value.ToString = HEATER_ID_NAME) Then
                dgvHeaterProgram("col" + colIndex.ToString(), row.Index).Value = copyDataInfo.sHeaterIDNameVal
            End If
        Next
        ' Scrolls so the last column is the first one displayed, even when an existing column was
        ' reused for the copy.
        dgvHeaterProgram.FirstDisplayedScrollingColumnIndex = dgvHeaterProgram.Columns.Count - 1
    End Sub

    ''' <summary>
    ''' (フュージョン用)入力された各セルの値が入力規定以内かをチェックする
    ''' </summary>
    ''' <param name="dgv">チェック対象のdatagridView</param>
    ''' <param name="e">DataGridViewCellCancelEventArgs</param>
    ''' <remarks></remarks>
    Private Sub functionValidatingProcessPlus(dgv As DataGridView, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        ' The edited row's column-0 label selects the check; only the two opening-title rows are
        ' limited, and every other row passes.
        Select Case dgv(0, e.RowIndex).Value.ToString
            Case OPENING_TITLE1, OPENING_TITLE2
                '21文字以下に制限
                If e.FormattedValue.ToString.Length > 21 - 8 Then
                    ' The limit is 21 - 8 = 13 characters: a 13-character title is accepted, while
                    ' a 14-character one cancels the edit and keeps the cell in edit mode.
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' (フュージョン用)入力された値をコマンドに変換し、送信する
    ''' </summary>
    ''' <param name="dgv">チェック対象のdatagridView</param>
    ''' <param name="e">DataGridViewCellCancelEventArgs</param>
    ''' <remarks></remarks>
    Private Sub functionCommandSendProcess(dgv As DataGridView, e As DataGridViewCellValidatingEventArgs)
        ' The row label in column 0 picks the command; if no branch below matches, funcCmd stays
        ' "" and that empty string is still passed to sendCommand.
        Dim sCmd As String = dgv(0, e.RowIndex).Value.ToString
        Dim funcCmd As String = ""
        Dim code As String = ""

        '変更前の値をコマンドに変換
        If sCmd = ARC_PAUSE Then
            ' On/Off rows send On as "0001" and anything else as "0000" after a seven-character
            ' prefix, e.g. ARC_PAUSE set to On gives "SP100010001". e.FormattedValue is the new
            ' value being validated, not yet stored in the cell.
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10001" & code
        ElseIf sCmd = DISPLAY_MONITOR Then
            ' Three-way choice: the back display gives "0001", the literal "Automatic" gives
            ' "0002", and any other text gives "0000".
            If e.FormattedValue.ToString = DISPLAY_MONIOTOR_BACK Then
                code = "0001"
            ElseIf e.FormattedValue.ToString = "Automatic" Then
                code = "0002"
            Else
                code = "0000"
            End If
            funcCmd = "SP10006" & code
        ElseIf sCmd = AUTO_START Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10007" & code
        ElseIf sCmd = TEMPERATURE_UNIT Then
            ' Fahrenheit is sent as "0001"; any other unit text is sent as "0000".
            If e.FormattedValue.ToString = TEMP_UNIT_F Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10009" & code
        ElseIf sCmd = HEATER_AUTO_START Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10010" & code
        ElseIf sCmd = LIGHT_FOR_V_GROOVE Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10011" & code
        ElseIf sCmd = FIBER_INSERT_SCREEN Then
            ' The five screen rows share one mapping, X_BWSIDE_Y to "0001", X_BESIDE_Y to "0002"
            ' and anything else to "0000", and differ only in the prefix, SP10012 to SP10016.
            If e.FormattedValue.ToString = X_BWSIDE_Y Then : code = "0001"
            ElseIf e.FormattedValue.ToString = X_BESIDE_Y Then : code = "0002"
            Else : code = "0000" : End If
            funcCmd = "SP10012" & code
        ElseIf sCmd = PRE_FUSION_SCREEN Then
            If e.FormattedValue.ToString = X_BWSIDE_Y Then : code = "0001"
            ElseIf e.FormattedValue.ToString = X_BESIDE_Y Then : code = "0002"
            Else : code = "0000" : End If
            funcCmd = "SP10013" & code
        ElseIf sCmd = ARC_SCREEN Then
            If e.FormattedValue.ToString = X_BWSIDE_Y Then : code = "0001"
            ElseIf e.FormattedValue.ToString = X_BESIDE_Y Then : code = "0002"
            Else : code = "0000" : End If
            funcCmd = "SP10014" & code
        ElseIf sCmd = POST_FUSION_SCREEN Then
            If e.FormattedValue.ToString = X_BWSIDE_Y Then : code = "0001"
            ElseIf e.FormattedValue.ToString = X_BESIDE_Y Then : code = "0002"
            Else : code = "0000" : End If
            funcCmd = "SP10015" & code
        ElseIf sCmd = EST_LOSS_SCREEN Then
            If e.FormattedValue.ToString = X_BWSIDE_Y Then : code = "0001"
            ElseIf e.FormattedValue.ToString = X_BESIDE_Y Then : code = "0002"
            Else : code = "0000" : End If
            funcCmd = "SP10016" & code
        ElseIf sCmd = BUZZER_KEY Then
            ' The key, stop and error buzzer rows share command SP10027 and one bit mask, so each
            ' branch combines its own new value with the stored values of the other two rows; this
            ' relies on the rows being adjacent in the order key, stop, error.
            Dim iCode As Integer = 0
            If e.FormattedValue.ToString = ONOFF_ON Then
                iCode = &H1
            End If
            ' From the key row, the stop row is one below and the error row two below.
            If dgv(e.ColumnIndex, e.RowIndex + 1).Value.ToString = ONOFF_ON Then
                iCode = iCode + &H2
            End If
            If dgv(e.ColumnIndex, e.RowIndex + 2).Value.ToString = ONOFF_ON Then
                iCode = iCode + &H4
            End If
            ' The mask is written as a four-digit decimal: key On, stop Off, error On gives 1 + 4
            ' = 5 and so "SP100270005"; the largest mask, 7, gives "0007".
            code = String.Format("{0:D4}", iCode)
            funcCmd = "SP10027" & code
        ElseIf sCmd = BUZZER_STOP Then
            ' For the stop row its own bit is 2, with the key row read one row up and the error
            ' row one row down.
            Dim iCode As Integer = 0
            If e.FormattedValue.ToString = ONOFF_ON Then
                iCode = &H2
            End If
            If dgv(e.ColumnIndex, e.RowIndex - 1).Value.ToString = ONOFF_ON Then
                iCode = iCode + &H1
            End If
            If dgv(e.ColumnIndex, e.RowIndex + 1).Value.ToString = ONOFF_ON Then
                iCode = iCode + &H4
            End If
            code = String.Format("{0:D4}", iCode)
            funcCmd = "SP10027" & code
        ElseIf sCmd = BUZZER_ERROR Then
            ' For the error row its own bit is 4, with the key row two rows up and the stop row
            ' one row up.
            Dim iCode As Integer = 0
            If e.FormattedValue.ToString = ONOFF_ON Then
                iCode = &H4
            End If
            If dgv(e.ColumnIndex, e.RowIndex - 2).Value.ToString = ONOFF_ON Then
                iCode = iCode + &H1
            End If
            If dgv(e.ColumnIndex, e.RowIndex - 1).Value.ToString = ONOFF_ON Then
                iCode = iCode + &H2
            End If
            code = String.Format("{0:D4}", iCode)
            funcCmd = "SP10027" & code
        ElseIf sCmd = AUDIO_VOLUME Then
            ' Volume levels 2, 3 and 4 map to "0010", "0011" and "0015"; any other text, including
            ' "1", is sent as "0003".
            If e.FormattedValue.ToString = "2" Then
                code = "0010"
            ElseIf e.FormattedValue.ToString = "3" Then
                code = "0011"
            ElseIf e.FormattedValue.ToString = "4" Then
                code = "0015"
            Else
                code = "0003"
            End If
            funcCmd = "SP10032" & code
        ElseIf sCmd = POST_SPLICE_ACTION Then
            ' Auto-open gives "0001", the none-key choice "0002" and any other text "0000", all
            ' under prefix SP10040.
            If e.FormattedValue.ToString = POST_SPLICE_AUTO_OPEN Then
                code = "0001"
            ElseIf e.FormattedValue.ToString = POST_SPLICE_NONE_KEY Then
                code = "0002"
            Else : code = "0000" : End If
            funcCmd = "SP10040" & code
        ElseIf sCmd = ADDITIONAL_ARC Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10039" & code
        ElseIf sCmd = ADDITIONAL_ARC_INPUT Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10043" & code
            '20150725 自動Conditionチェンジ追加
        ElseIf sCmd = CONDITION_AUTO_CHANGE Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10203" & code
        ElseIf sCmd = CLAMP Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10478" & code
            '20171004 ecoモードの追加
        ElseIf frm.is71CPlus And sCmd = ECO_MODE Then
            If e.FormattedValue.ToString = ONOFF_ON Then : code = "0001" : Else : code = "0000" : End If
            funcCmd = "SP10370" & code
        ElseIf frm.is71CPlus And sCmd = DATE_YYYYMMDDHHMM Then
            ' The date row leaves before any send, so editing it sends nothing and skips
            ' updateData.
            Exit Sub
        ElseIf frm.is71CPlus And sCmd = OPENING_TITLE1 Then
            ' Opening titles are sent as raw text after "BM11" or "BM12" with no code conversion;
            ' the validation above keeps them to 13 characters.
            funcCmd = "BM11" & e.FormattedValue.ToString
        ElseIf frm.is71CPlus And sCmd = OPENING_TITLE2 Then
            funcCmd = "BM12" & e.FormattedValue.ToString
        End If

        sendCommand(funcCmd)
        ' Only a temperature unit change calls updateData, and only after the new unit has been
        ' sent.
        If sCmd = TEMPERATURE_UNIT Then
            updateData()
        End If
    End Sub

    ''' <summary>
    ''' (フュージョン用)文字列をコマンドに変換する
    ''' </summary>
    ''' <param name="Str">変換したい文字列</param>
    ''' <returns>変換したコマンド</returns>
    ''' <remarks></remarks>
    Private Function SplicePlogramPlus_StrToCode(Str As String) As String
        ' Returns "" for any text not listed. Several labels share a code, e.g. ALIGN_METHOD_CORE
        ' and ALIGN_METHOD_ADAPTIVE_CORE both give "0001", as do ONOFF_ON and DISPLAY_ON, so a
        ' code has meaning only together with the parameter it is sent for. If two constants held
        ' the same text, Select Case would take the first one listed.
        Dim Code As String = ""
        Select Case Str
            Case ALIGN_METHOD_CORE
                Code = "0001"
            Case ALIGN_METHOD_DIAMETER
                Code = "0002"
            Case ALIGN_METHOD_AIAS
                Code = "0003"
            Case ALIGN_METHOD_ATTN
                Code = "0004"
            Case ALIGN_METHOD_ADAPTIVE
                Code = "0005"
            Case ALIGN_METHOD_ATTN2
                Code = "0006"
            Case ALIGN_METHOD_ADAPTIVE_CORE
                Code = "0001"
            ' The literal "Automatic" gives "0000", the same code as ONOFF_OFF, DISPLAY_OFF and
            ' "Standard".
            Case "Automatic"
                Code = "0000"
            Case SPLICE_METHOD_MANUAL
                Code = "0001"
            Case SPLICE_METHOD_QUICK
                Code = "0002"
            Case SPLICE_METHOD_AUTOMATIC_ARC
                Code = "0003"
            Case SPLICE_METHOD_MANUAL_ARC
                Code = "0004"
            Case SPLICE_METHOD_QUICK_ARC
                Code = "0005"
            Case ESTIMATING_MODE_HDCM
                Code = "0001"
            Case "Standard"
                Code = "0000"
            Case WAVELENGTH_1310
                Code = "0001"
            Case WAVELENGTH_1550
                Code = "0002"
            Case ONOFF_OFF
                Code = "0000"
            Case ONOFF_ON
                Code = "0001"
                '2015.12.4 VA03時にプログラムのHotWetting機能のON/OFFを変更できる
            Case DISPLAY_OFF
                Code = "0000"
            Case DISPLAY_ON
                Code = "0001"
        End Select
        Return Code
    End Function

    ''' <summary>
    ''' (フュージョン用)数値をコマンドに変換する
    ''' </summary>
    ''' <param name="strNum">変換したい数値</param>
    ''' <returns>変換したコマンド</returns>
    ''' <remarks></remarks>
    Private Function SplicePlogramPlus_NumToCode(strNum As String) As String
        ' Input that IsNumeric rejects returns "".
        Dim Code As String = ""
        If IsNumeric(strNum) Then
            ' The value is scaled by 100 and converted by Convert.ToInt16, which rounds halves to
            ' even: "1.5" gives 150 and so "0150", and "0.25" gives "0025". Inputs of 327.68 and
            ' above exceed Int16 and throw OverflowException, and values from 100 up give five
            ' digits because PadLeft never truncates, e.g. "100" gives "10000".
            Code = Convert.ToInt16(Convert.ToDouble(strNum) * 100).ToString.PadLeft(4, "0"c)
        End If
        Return Code
    End Function

End Class
