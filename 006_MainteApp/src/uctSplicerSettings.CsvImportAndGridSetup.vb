' Loads a Shift-JIS CSV of splicer settings into three grids (splice program, heater program and
' function settings) and then shapes those grids for editing. The CSV is read as one stream in
' which marker rows switch the current section; each marker row becomes its section's column
' headers, and the rows after it become data rows. Labels and values are rewritten per model on
' the way in, and on the 71C+ two extra splice rows are filled by querying the connected splicer.
' The helper methods act on rows already in a grid, locating them by the label in column 0 or by
' column header text, and turn cells into combo boxes, disable sorting or gray out read-only rows,
' columns and cells.
Imports System.ComponentModel
Imports com_service
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Imports MainteApp.combo_load
Imports MainteApp.fusionSplicerSettingReadWriteHelper
Imports MainteApp.fusionSplicerCommonConfirmHelper


Partial Public Class uctSplicerSettings
    Inherits uctBase


    ''' <summary>
    ''' Rebuilds all three grids from the file at filePath. Rows are placed by section, and the 71C+
    ''' extras are appended once reading ends. A missing file raises an ApplicationException with no
    ''' message. Parse errors (non-numeric values, short replies) propagate to the caller.
    ''' </summary>
    Private Sub dispSpliceProgramCsv(ByVal filePath As String)

        ' 存在チェック
        If Not System.IO.File.Exists(filePath) Then

            Throw New ApplicationException()

        End If

        ' 温度単位調査用
        Dim intRow As Integer = 0
        Dim intFunctionRowNo As Integer = 0
        Dim intHeaterRowNo As Integer = 0

        ' Becomes True only when the function section reports the CSV Celsius code for
        ' TEMPERATURE_UNIT, and triggers changeDegreeDisplay after the grids are filled.
        Dim changeDegree As Boolean = False

        Dim strFuncFileds As String

        For Each sVal As String In IO.File.ReadAllLines(filePath)

            strFuncFileds = sVal

            If strFuncFileds.StartsWith(HEATER_PROGRAM) Then
                intHeaterRowNo = intRow
            ElseIf strFuncFileds.StartsWith(FUNCTION_SETTING) Then
                intFunctionRowNo = intRow
            End If

            intRow += 1

        Next

        Try

            Dim intCnt As Integer = 1

            ' TextFieldParser reads the file with Shift-JIS decoding and handles quoting. The
            ' Using block below disposes it even when a row throws.
            Dim tfp As New TextFieldParser(filePath, System.Text.Encoding.GetEncoding("Shift-JIS"))

            Dim style As DataGridViewCellStyle
            Dim fontSample As System.Drawing.Font

            Using (tfp)

                ' Bold style for the label cell in column 0 of each data row, shared by all three
                ' grids.
                style = New DataGridViewCellStyle
                fontSample = New Font(dgvSpliceProgram.Font, FontStyle.Bold)
                style.Font = fontSample

                'デリミタに"," を指定
                tfp.Delimiters = New String() {","}


                ' Clearing both columns and rows means a reload replaces any grid built from an
                ' earlier file instead of appending to it.
                dgvSpliceProgram.Columns.Clear()
                dgvSpliceProgram.Rows.Clear()
                dgvHeaterProgram.Columns.Clear()
                dgvHeaterProgram.Rows.Clear()
                dgvFunction.Columns.Clear()
                dgvFunction.Rows.Clear()

                dgvSpliceProgram.ImeMode = ImeMode.Disable
                dgvHeaterProgram.ImeMode = ImeMode.Disable
                dgvFunction.ImeMode = ImeMode.Disable

                ' At most one of these flags is True at a time. intFusionCnt counts lines within
                ' the current section: 0 means the next line handled is the header, and n means
                ' the nth data row.
                Dim isSpliceCsv As Boolean = False
                Dim isHeatCsv As Boolean = False
                Dim isFuncCsv As Boolean = False
                Dim intFusionCnt As Integer = 0


                While Not tfp.EndOfData

                    ' fields(0) is the row label or section marker that every later test keys on.
                    Dim fields As String() = tfp.ReadFields()

                    ' A marker line only resets state here. Because intFusionCnt becomes 0, the
                    ' same line then falls into its section's header branch, so the marker text
                    ' becomes the header of column 0.
                    If fields(0) = SPLICE_PROGRAM Then
                        isSpliceCsv = True
                        isHeatCsv = False
                        isFuncCsv = False
                        intFusionCnt = 0
                    ElseIf fields(0) = HEATER_PROGRAM Then
                        isSpliceCsv = False
                        isHeatCsv = True
                        isFuncCsv = False
                        intFusionCnt = 0
                    ElseIf fields(0) = FUNCTION_SETTING Then
                        isSpliceCsv = False
                        isHeatCsv = False
                        isFuncCsv = True
                        intFusionCnt = 0
                    ElseIf ((frm.is71CPlus OrElse frm.isZ1CPlus) And fields(0) = AUTO) Then
                        isSpliceCsv = False
                        isHeatCsv = False
                        isFuncCsv = False
                        intFusionCnt = 0
                    ElseIf ((frm.is71CPlus OrElse frm.isZ1CPlus) And fields(0) = RECENT) Then
                        isSpliceCsv = False
                        isHeatCsv = False
                        isFuncCsv = False
                        intFusionCnt = 0
                    End If

                    ' Rows that use the older post-splice-action label are renamed, so the rest of
                    ' the code only has to match POST_SPLICE_ACTION.
                    If fields(0) = POST_SPLICE_ACTION_BFR Then
                        fields(0) = POST_SPLICE_ACTION
                    End If

                    ' Z1C+ files use their own labels; renaming them to the common names lets the
                    ' shared row handling and the Z1C+ ordering below match them.
                    If frm.isZ1CPlus Then
                        Select Case fields(0)
                            Case NAME_NAME
                                fields(0) = SPLICE_ID_NAME
                            Case ARC_TIME
                                fields(0) = FUSION_TIME
                            Case GAP
                                fields(0) = ARC_GAP
                            Case OVERLAP
                                fields(0) = OVER_LAP
                            Case GAPSET_POSITION
                                fields(0) = ARC_CENTER
                            Case Else

                        End Select
                    End If

                    If isSpliceCsv Then
                        ' 放電プログラム

                        intCnt = 1

                        ' Header line: one column per field, named col1, col2 and so on, with the
                        ' field text as header and a fixed width of 150.
                        If intFusionCnt = 0 Then

                            For Each strLine As String In fields
                                dgvSpliceProgram.Columns.Add("col" & intCnt.ToString(), strLine)
                                dgvSpliceProgram.Columns("col" & intCnt.ToString()).Width = 150
                                intCnt += 1

                            Next

                        Else
                            ' 1,2-0にしている行（A1=1,2,3→A1=2,3,4にする)
                            If fields(0) = PROGRAM_NUMBER Then
                                ' Program-number values start at index 4. On a non-multi-core
                                ' splicer each one is shifted up by one ("0" becomes "1"); on a
                                ' multi-core splicer it is only normalized ("05" becomes "5").
                                ' Non-numeric text throws a FormatException.
                                For intLoop As Integer = 0 To fields.Length - 1
                                    ' 4番目以降の場合
                                    If intLoop > 3 Then
                                        If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                                            fields(intLoop) = Convert.ToInt32(fields(intLoop)).ToString
                                        Else
                                            fields(intLoop) = (Convert.ToInt32(fields(intLoop)) + 1).ToString
                                        End If

                                    End If

                                Next

                            End If


                            ' On the 71C+, wavelength values from index 4 get a "um" suffix for
                            ' display, so "1310" shows as "1310um".
                            If frm.is71CPlus And fields(0) = WAVELENGTH Then

                                For intLoop As Integer = 0 To fields.Length - 1
                                    ' 4番目以降の場合
                                    If intLoop > 3 Then
                                        fields(intLoop) = fields(intLoop) & "um"
                                    End If

                                Next

                            End If

                            Select Case fields(0)

                                Case ADD_ARC_TIME, ADD_ARC_TIME_ON, ADD_ARC_TIME_OFF
                                    ' 3列目以降に関しては小数点付加
                                    '0-99秒 0.00-0.99秒 ＣＳＶでは３(99)
                                    '100-999秒 1.00-9.99秒 ＣＳＶでは２-４(199-999)
                                    '１０００－秒 10.00秒- ＣＳＶでは１(1000-)

                                    For intLoop As Integer = 0 To fields.Length - 1
                                        ' 3番目以降の場合
                                        If intLoop > 1 Then
                                            ' Values from index 2 are stored in hundredths of a
                                            ' second. For example "150" becomes 150 / 100 and is
                                            ' formatted as "1.50", and "1000" becomes "10.00".
                                            fields(intLoop) = Format(CInt(fields(intLoop)) / 100, "0.00")
                                        End If

                                    Next

                                Case Else
                            End Select


                            ' Z1C+ rows are reordered by inserting each row at a fixed position
                            ' instead of appending it. For example, FUSION_TIME always goes to
                            ' index 1 and pushes later rows down. Insert needs rowIndex to be no
                            ' greater than the current row count, so the fixed indices rely on the
                            ' order in which rows appear in the file.
                            If frm.isZ1CPlus Then

                                Dim rowIndex As Integer

                                rowIndex = intFusionCnt - 1
                                Select Case fields(0)

                                    Case PROGRAM_NUMBER
                                        rowIndex = 0

                                    Case FUSION_TIME
                                        rowIndex = 1

                                    Case PREFUSION_TIME
                                        rowIndex = 2

                                    Case ARC_GAP
                                        rowIndex = 3

                                    Case OVER_LAP
                                        rowIndex = 4

                                    Case ARC_POWER
                                        rowIndex = 5

                                    Case ARC_CENTER
                                        rowIndex = 6

                                    Case ALIGN_METHOD
                                        rowIndex = intFusionCnt - 3

                                    Case SPLICE_ID_NAME
                                        rowIndex = intFusionCnt - 1

                                    Case Else
                                        rowIndex = intFusionCnt - 1

                                End Select

                                ' The bold style goes on the cell at rowIndex, which is where this
                                ' row now sits after the insert.
                                dgvSpliceProgram.Rows.Insert(rowIndex, fields)
                                dgvSpliceProgram(0, rowIndex).Style = style

                            Else

                                ' Other models append in file order. Because the header line
                                ' counted as 0, the new row's index is intFusionCnt - 1.
                                dgvSpliceProgram.Rows.Add(fields)
                                dgvSpliceProgram(0, intFusionCnt - 1).Style = style

                            End If

                        End If

                        ' The counter also advances after the header line, so the first data row
                        ' sees intFusionCnt = 1.
                        intFusionCnt += 1

                    ElseIf isHeatCsv Then
                        'ヒーター条件をcsv出力

                        intCnt = 1

                        ' Heater headers are built the same way as the splice-program headers.
                        If intFusionCnt = 0 Then

                            For Each strLine As String In fields
                                dgvHeaterProgram.Columns.Add("col" & intCnt.ToString(), strLine)
                                dgvHeaterProgram.Columns("col" & intCnt.ToString()).Width = 150
                                intCnt += 1

                            Next

                        Else
                            '温度単位変換（℃のみの場合）
                            fields = convertDegreeDisplay(fields)


                            ' 1,2-0にしている行（A1=1,2,3→A1=2,3,4にする)
                            If fields(0) = PROGRAM_NUMBER Then
                                ' Same program-number shift as in the splice section: +1 from
                                ' index 4 on non-multi-core splicers, normalization only on
                                ' multi-core.
                                For intLoop As Integer = 0 To fields.Length - 1
                                    ' 4番目以降の場合
                                    If intLoop > 3 Then
                                        If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                                            fields(intLoop) = Convert.ToInt32(fields(intLoop)).ToString
                                        Else
                                            fields(intLoop) = (Convert.ToInt32(fields(intLoop)) + 1).ToString
                                        End If

                                    End If

                                Next

                            End If

                            ' Appended in file order; the header line took count 0, so the row
                            ' index is intFusionCnt - 1.
                            dgvHeaterProgram.Rows.Add(fields)
                            dgvHeaterProgram(0, intFusionCnt - 1).Style = style

                        End If

                        intFusionCnt += 1

                    ElseIf isFuncCsv Then
                        ' 機能設定をcsv出力

                        If intFusionCnt = 0 Then

                            ' Function-setting headers come from the marker line in the same way
                            ' as the other sections.
                            intCnt = 1

                            For Each strLine As String In fields
                                dgvFunction.Columns.Add("col" & intCnt.ToString(), strLine)
                                dgvFunction.Columns("col" & intCnt.ToString()).Width = 150
                                intCnt += 1

                            Next

                        Else
                            ' Only a Celsius code in column 1 sets the flag. Fahrenheit leaves
                            ' changeDegree False, so changeDegreeDisplay is not called.
                            If fields(0) = TEMPERATURE_UNIT AndAlso fields(1) = TEMP_UNIT_CSV_C Then
                                changeDegree = True

                            ''2-4だとAdditional Arc＝ONになるので（単心の場合）
                            ElseIf fields(0) = ADDITIONAL_ARC AndAlso Not isMultiCore AndAlso Not frm.is71CPlus AndAlso Not frm.isZ1CPlus Then
                                ' On single-core splicers other than 71C+ and Z1C+, the file's
                                ' value is overridden by the splicer's own setting: "0001" from
                                ' getCommandValue for SP00039 shows ON, and any other reply shows
                                ' OFF.
                                If getCommandValue("SP00039") = "0001" Then
                                    fields(1) = ONOFF_ON
                                Else
                                    fields(1) = ONOFF_OFF
                                End If

                            ElseIf fields(0) = ADDITIONAL_ARC_INPUT AndAlso Not isMultiCore AndAlso Not frm.is71CPlus AndAlso Not frm.isZ1CPlus Then

                                ' Same override for the additional-arc input row, read from
                                ' SP00043.
                                If getCommandValue("SP00043") = "0001" Then
                                    fields(1) = ONOFF_ON
                                Else
                                    fields(1) = ONOFF_OFF
                                End If

                            End If

                            ' Z1C+ function rows are placed by fixed insert positions. Some labels
                            ' share a target (SLEEP and DISPLAY_MONITOR both use 1, AUTO_POWER_OFF
                            ' and HEATER_AUTO_START both use 2, TEMPERATURE_UNIT and
                            ' DATE_YYYYMMDDHHMM both use 6), so whichever of a pair is read later
                            ' ends up above the other.
                            If frm.isZ1CPlus Then

                                Dim rowIndex As Integer

                                rowIndex = intFusionCnt - 1
                                Select Case fields(0)

                                    Case ARC_PAUSE
                                        rowIndex = 0

                                    Case SLEEP
                                        rowIndex = 1

                                    Case AUTO_POWER_OFF
                                        rowIndex = 2

                                    Case DISPLAY_MONITOR
                                        rowIndex = 1

                                    Case AUTO_START
                                        rowIndex = intFusionCnt - 1

                                    Case LANGUAGE
                                        rowIndex = 5

                                    Case TEMPERATURE_UNIT
                                        rowIndex = 6

                                    Case HEATER_AUTO_START
                                        rowIndex = 2

                                    Case LIGHT_FOR_V_GROOVE
                                        rowIndex = 8

                                    Case DATE_YYYYMMDDHHMM
                                        rowIndex = 6

                                    Case FIBER_INSERT_SCREEN
                                        rowIndex = 9

                                    Case PRE_FUSION_SCREEN
                                        rowIndex = 10

                                    Case ARC_SCREEN
                                        rowIndex = 11

                                    Case POST_FUSION_SCREEN
                                        rowIndex = 12

                                    Case EST_LOSS_SCREEN
                                        rowIndex = 13

                                    Case BUZZER_KEY
                                        rowIndex = 14

                                    Case BUZZER_STOP
                                        rowIndex = 15

                                    Case BUZZER_ERROR
                                        rowIndex = 16

                                    Case BRIGHT
                                        rowIndex = intFusionCnt - 1

                                    Case AUDIO_VOLUME
                                        rowIndex = intFusionCnt - 1

                                    Case POST_SPLICE_ACTION
                                        rowIndex = 21

                                    Case ADDITIONAL_ARC
                                        rowIndex = intFusionCnt - 1

                                    Case ADDITIONAL_ARC_INPUT
                                        rowIndex = intFusionCnt - 1

                                    Case Else
                                        rowIndex = intFusionCnt - 1

                                End Select

                                dgvFunction.Rows.Insert(rowIndex, fields)
                                dgvFunction(0, rowIndex).Style = style

                            Else

                                ' Non-Z1C+ rows are appended; the row index is intFusionCnt - 1,
                                ' as in the other sections.
                                dgvFunction.Rows.Add(fields)
                                dgvFunction(0, intFusionCnt - 1).Style = style

                            End If

                        End If

                        intFusionCnt += 1

                    End If

                End While


                ' V99仕様
                If frm.is71CPlus Then

                    ' 71C+ only: two rows are appended after the file rows, target loss and then
                    ' attenuation coefficient. Columns 0 to 3 hold the label, unit, minimum and
                    ' maximum, and each later column is one program.
                    Dim strValue As String = ""

                    dgvSpliceProgram.Rows.Add()

                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        Select Case col.Index
                            Case 0
                                strValue = TARGET_LOSS

                            Case 1
                                strValue = "dB"

                            Case 2
                                strValue = "000.0"

                            Case 3
                                strValue = "015.0"

                            Case Else
                                Dim strChkKind As String

                                ' Grid row 3 is read as the alignment-method row and grid row 0 as
                                ' the program number. This relies on the 71C+ file listing those
                                ' rows in that order, because 71C+ rows are appended in file
                                ' order.
                                strChkKind = dgvSpliceProgram(col.Index, 3).Value.ToString

                                If Not strChkKind = ALIGN_METHOD_ATTN Then

                                    strValue = NOT_USE_STR

                                Else

                                    ' Only programs using ATTN alignment query the splicer; every
                                    ' other program column shows NOT_USE_STR.
                                    Dim intCh As Integer = CInt(dgvSpliceProgram(col.Index, 0).Value.ToString)
                                    Dim res As com_service.clsCmdResInfo = Nothing
                                    Dim getCmd As String


                                    ' The command is SPLICE_CMD_GET, then the channel padded to
                                    ' three digits, then "50". For example, channel 7 gives
                                    ' SPLICE_CMD_GET & "007" & "50".
                                    getCmd = SPLICE_CMD_GET & Format(intCh, "000") & "50"
                                    res = comServiceHelper.doCommand(getCmd, Nothing, Nothing, Nothing, Nothing, "0")
                                    ' checkSerialComResult runs before res.resText is read.
                                    checkSerialComResult(res)

                                    ' 応答例
                                    ' set: "SC01C050 maxAllowLoss = 0088" - "SC01E0:maxAllowLoss = 0088" actual

                                    If res.resText.StartsWith("SC01E0:") Then

                                        ' From a reply such as "SC01E0:maxAllowLoss = 0088", the
                                        ' text after "=" is trimmed and its first four characters
                                        ' ("0088") are kept. A reply with fewer than four
                                        ' characters there makes Substring throw.
                                        strValue = res.resText.Substring(res.resText.IndexOf("=") + 1).TrimStart().Substring(0, 4)
                                        ' Stored in tenths of a dB: 88 / 10 is formatted "#0.0"
                                        ' and shows as "8.8".
                                        strValue = Format(CInt(strValue) / 10, "#0.0")

                                    Else
                                        strValue = NOT_USE_STR

                                    End If

                                End If

                        End Select

                        ' The row just added is always the last row, so Rows.Count - 1 addresses
                        ' it.
                        dgvSpliceProgram(col.Index, dgvSpliceProgram.Rows.Count - 1).Value = strValue

                    Next

                    dgvSpliceProgram(0, dgvSpliceProgram.Rows.Count - 1).Style = style


                    dgvSpliceProgram.Rows.Add()

                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        Select Case col.Index
                            Case 0
                                strValue = ATTN_COEF

                            Case 1
                                strValue = NOT_USE_STR

                            Case 2
                                strValue = "00.20"

                            Case 3
                                strValue = "05.00"

                            Case Else

                                Dim strChkKind As String

                                strChkKind = dgvSpliceProgram(col.Index, 3).Value.ToString

                                If Not strChkKind = ALIGN_METHOD_ATTN Then

                                    strValue = NOT_USE_STR

                                Else

                                    Dim intCh As Integer = CInt(dgvSpliceProgram(col.Index, 0).Value.ToString)
                                    Dim res As clsCmdResInfo = Nothing
                                    Dim getCmd As String


                                    ' Same query pattern as the target-loss row, but with suffix
                                    ' "51", which returns the attenuation coefficient.
                                    getCmd = SPLICE_CMD_GET & Format(intCh, "000") & "51"
                                    res = comServiceHelper.doCommand(getCmd, Nothing, Nothing, Nothing, Nothing, "0")
                                    checkSerialComResult(res)

                                    ' 応答例
                                    ' set: "SC01C051 attnCoef = 0025" - "SC01E0:attnCoef = 0025" actual

                                    If res.resText.StartsWith("SC01E0:") Then

                                        ' 解釈、画面・CSV表示用に変換
                                        strValue = res.resText.Substring(res.resText.IndexOf("=") + 1).TrimStart().Substring(0, 4)
                                        ' Stored in hundredths: "0025" gives 25 / 100, which is
                                        ' formatted "#0.00" and shows as "0.25".
                                        strValue = Format(CInt(strValue) / 100, "#0.00")

                                    Else

                                        strValue = NOT_USE_STR

                                    End If

                                End If

                        End Select

                        dgvSpliceProgram(col.Index, dgvSpliceProgram.Rows.Count - 1).Value = strValue

                    Next

                    dgvSpliceProgram(0, dgvSpliceProgram.Rows.Count - 1).Style = style

                End If

                ' Freezing column 0 keeps the row labels in view during horizontal scrolling. A
                ' grid that received no header line has no column 0, and this line then throws.
                dgvSpliceProgram.Columns(0).Frozen = True
                dgvHeaterProgram.Columns(0).Frozen = True
                dgvFunction.Columns(0).Frozen = True

            End Using

            ' Called only after all grids are filled, and only when the file declared Celsius.
            If changeDegree Then changeDegreeDisplay(changeDegree)

        Catch ex As Exception
            ' Rethrows with the original stack; the caller handles every failure.
            Throw

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' DataGridViewに選択肢を設定する
    ''' </summary>
    ''' <param name="dgv">対象のDataGridView</param>
    ''' <param name="comboBoxList">追加するリスト</param>
    ''' <param name="addCol">コンボボックスとするカラム番号</param>
    ''' <remarks></remarks>
    Private Sub setRowComboBox(ByVal dgv As DataGridView, ByVal comboBoxList As Dictionary(Of String, String()), Optional ByVal addCol As Integer = -1)

        ' Only rows whose column-0 label is a key in comboBoxList are changed, and each such row
        ' gets the option list stored under its label. Every row must have a non-Nothing label, or
        ' ToString throws.
        For Each row As DataGridViewRow In dgv.Rows

            If comboBoxList.ContainsKey(row.Cells(0).Value.ToString) Then

                ' With addCol greater than 0, only that column is converted. The default of -1, or
                ' 0, converts every visible, editable cell in the row, including the label column.
                For Each col As DataGridViewColumn In dgv.Columns

                    ' 決まったカラムの場合１で入れる（単心の場合は０でもOK）
                    If addCol > 0 AndAlso col.Index <> addCol Then

                    ElseIf col.Visible AndAlso Not dgv(col.Index, row.Index).ReadOnly Then

                        Dim combo As New DataGridViewComboBoxCell

                        combo.Items.AddRange(comboBoxList(row.Cells(0).Value.ToString))

                        ' On the 71C+ with a manager login, a FIBER_DETECTION cell in a program
                        ' column (index above 3) whose row-0 value in that column is 1 gets the
                        ' ON/OFF list instead of its usual options. CInt throws if that row-0
                        ' value is not numeric.
                        If frm.is71CPlus AndAlso isMgrLogin AndAlso col.Index > 3 Then
                            ' 網掛け状態の場合
                            If dgv(0, row.Index).Value.ToString = FIBER_DETECTION AndAlso CInt(dgv(col.Index, 0).Value.ToString) = 1 Then
                                combo.Items.Clear()
                                combo.Items.AddRange(comboBoxDisplayONOFF)
                            End If
                        End If

                        '矢印の削除
                        combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

                        ' The value is taken before replaceCell swaps in the combo cell, so it can
                        ' be written back afterwards.
                        Dim cellVal As Object = dgv(col.Index, row.Index).Value

                        ' 値の無いコンボボックス追加を避ける
                        If cellVal Is Nothing Then

                            ' Cells with no value are left as plain cells; only a debug line
                            ' records the skip.
                            pbLogWriter.writeDebug("setRowComboBox skip row=" & row.Index & " col=" & col.Index)

                        Else
                            ' 空のコンボボックスを表示
                            replaceCell(dgv, col.Index, row.Index, combo)

                            ' A value that is already one of the options is restored as is.
                            ' Otherwise the known CSV codes are mapped to display text: the
                            ' automatic code becomes "Automatic", and the Celsius and Fahrenheit
                            ' codes become their unit labels. Any other value is not written back.
                            If Not cellVal Is Nothing AndAlso combo.Items.Contains(cellVal) Then

                                dgv(col.Index, row.Index).Value = cellVal

                            ElseIf cellVal.ToString = DISPLAY_MONIOTOR_CSV_AUTO Then

                                dgv(col.Index, row.Index).Value = "Automatic"

                            ElseIf cellVal.ToString = TEMP_UNIT_CSV_C Then

                                dgv(col.Index, row.Index).Value = TEMP_UNIT_C


                            ElseIf cellVal.ToString = TEMP_UNIT_CSV_F Then

                                dgv(col.Index, row.Index).Value = TEMP_UNIT_F

                            End If

                        End If

                    End If

                Next

            End If

        Next

    End Sub


    ''' <summary>
    ''' ソートを不可とする
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks></remarks>
    Private Sub setNotSortable(ByVal dgv As DataGridView)

        ' Turns off header-click sorting on every column, so rows keep the positions the loader
        ' gave them.
        For Each column As DataGridViewColumn In dgv.Columns

            column.SortMode = DataGridViewColumnSortMode.NotSortable

        Next

    End Sub


    ''' <summary>
    ''' 読み取り専用にする
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="readOnlyList"></param>
    ''' <remarks></remarks>
    Private Sub setRowReadOnly(ByVal dgv As DataGridView, ByVal readOnlyList As String())
        ' Rows are matched by their column-0 label. A match is grayed and the whole row becomes
        ' read-only.
        For Each row As DataGridViewRow In dgv.Rows
            If readOnlyList.Contains(row.Cells(0).Value.ToString) Then
                row.DefaultCellStyle.ForeColor = Color.Gray
                row.ReadOnly = True
            End If
        Next
    End Sub


    ''' <summary>
    ''' 読み取り専用にする
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="readOnlyList"></param>
    ''' <remarks></remarks>
    Private Sub setColumnReadOnly(ByVal dgv As DataGridView, ByVal readOnlyList As String())

        For Each column As DataGridViewColumn In dgv.Columns

            ' Columns are matched by HeaderText, which for these grids is the field text from the
            ' section's header line.
            If readOnlyList.Contains(column.HeaderText) Then

                column.DefaultCellStyle.ForeColor = Color.Gray

                column.ReadOnly = True

            End If

        Next

    End Sub


    ''' <summary>
    ''' 読み取り専用にする
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="readOnlyList"></param>
    ''' <remarks></remarks>
    Private Sub setDataReadOnly(ByVal dgv As DataGridView, ByVal readOnlyList As Dictionary(Of String, String()))

        ' Keys are column header texts and values are lists of row labels. Only the cells where
        ' both match are grayed and made read-only, while the rest of that column stays editable.
        For Each column As DataGridViewColumn In dgv.Columns

            If readOnlyList.ContainsKey(column.HeaderText) Then

                Dim strList As String() = readOnlyList(column.HeaderText)

                For Each row As DataGridViewRow In dgv.Rows

                    ' As in setRowReadOnly, every row needs a non-Nothing label in column 0.
                    If strList.Contains(row.Cells(0).Value.ToString) Then

                        dgv(column.Index, row.Index).ReadOnly = True
                        dgv(column.Index, row.Index).Style.ForeColor = Color.Gray

                    End If


                Next

            End If

        Next


    End Sub

End Class
