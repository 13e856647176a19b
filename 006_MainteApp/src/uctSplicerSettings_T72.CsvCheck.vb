' Checks a settings CSV, held as an array of lines, against the grid that shows the same settings
' on the connected fusion splicer, then lists the cells where they differ. The header check reads
' the Format, S/N, Ver and Info lines. It picks the grid and display sizes for that format and
' rejects a mismatched splicer or options. The detail check uses those sizes to match or pad the
' line count, then checks the column count and row names, and may extend or trim the line array in
' place. The diff search then walks visible grid cells against the lines from index 6 on. The
' three run in that order, each relying on the checks and outputs of the one before, and every
' failure is logged and raised as clsMainteAppException carrying a numeric code.
Imports remote_service
Imports com_service
Imports common.clsLogWriter
Imports common.modUtil
Imports common

Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

#Region "Const"
    ''' <summary>
    ''' Heater unit text compared with the grid's unit cell and the CSV's second field to decide
    ''' whether a temperature must be converted before comparing.
    ''' </summary>
    Private Const DEGREE_F As String = "Degree F"
    ''' <summary>
    ''' Ver threshold: a CSV whose Ver value is 1.26 or higher must carry at least four Info fields,
    ''' field 2 for the arc test dialog option and field 3 for the pass/fail option.
    ''' </summary>
    Private Const VER_T72C_BT_AND_PASSFAIL_OK As Double = 1.26
#End Region
#Region "Private Members"
    ''' <summary>
    ''' Passed to checkParam with Info field 1 when the format is SplicePrograms.
    ''' </summary>
    Private is2ndArcDisp As Boolean 'added 20151020
    ''' <summary>
    ''' Display's arc test dialog option, checked against Info field 2 through checkParam; through
    ''' isSw it also decides whether the grid has the extra last Arc Test Dialog row.
    ''' </summary>
    Private arcTestDialogSetting As Integer
    ''' <summary>
    ''' Display's pass/fail option, checked against Info field 3 through checkParam; through isSw it
    ''' decides whether the grid carries the pass/fail rows.
    ''' </summary>
    Private passFailDispSw As Integer
#End Region

#Region "Copy/Paste"
    ''' <summary>CSVファイルのヘッダーチェック</summary>
    ''' <param name="dgv">[I/O]チェックするデータグリッドビュークラス</param>
    ''' <param name="dgv_disp_row_cnt">[I/O]dgvにおける表示行数</param>
    ''' <param name="dgv_disp_column_cnt">[I/O]dgvにおける表示列数</param>
    ''' <param name="csvAry">[I/O]チェックするCSVデータ</param>
    ''' <param name="val_format">[I/O]CSVにおけるFromatの値</param>
    ''' <param name="val_sn">[I/O]CSVにおけるS/Nの値</param>
    ''' <param name="val_ver">[I/O]CSVにおけるverの値</param>
    ''' <param name="val_info">[I/O]CSVにおけるinfoの値</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub settingCopy_CheckCsvHedder(ByRef dgv As DataGridView, ByRef dgv_disp_row_cnt As Integer, ByRef dgv_disp_column_cnt As Integer, _
                                           ByRef csvAry() As String, ByRef val_format As String, ByRef val_sn As String, ByRef val_ver As String, ByRef val_info As String)

        Dim val_info_ary() As String = Nothing
        ' All four header lines must exist before indexes 0 to 3 are read; a shorter array fails
        ' with code 1.
        If csvAry.Length < 4 Then
            pbLogWriter.writeWarning("ERR=" & 1 & "-1," & csvAry.Length)
            Throw New clsMainteAppException(CStr(1))
        End If

        ' Each header line must begin with its key, and its value is everything after the first
        ' comma, trimmed. With no comma, IndexOf gives -1, so startPos is 0, the length test fails
        ' and the value stays as passed in; e.g. "Ver, 1.30" gives startPos 4 > 3 and val_ver
        ' "1.30".
        Try
            Dim startPos As Integer = -1
            If csvAry(0).StartsWith("Format") Then
                startPos = csvAry(0).IndexOf(",") + 1
                If startPos > Len("Format") Then
                    val_format = csvAry(0).Substring(startPos).Trim
                End If
            End If

            If csvAry(1).StartsWith("S/N") Then
                startPos = csvAry(1).IndexOf(",") + 1
                If startPos > Len("S/N") Then
                    val_sn = csvAry(1).Substring(startPos).Trim
                End If
            End If

            If csvAry(2).StartsWith("Ver") Then
                startPos = csvAry(2).IndexOf(",") + 1
                If startPos > Len("Ver") Then
                    val_ver = csvAry(2).Substring(startPos).Trim
                End If
            End If

            If csvAry(3).StartsWith("Info") Then
                startPos = csvAry(3).IndexOf(",") + 1
                If startPos > Len("Info") Then
                    val_info = csvAry(3).Substring(startPos).Trim
                End If
            End If

            ' All four values are required; any empty one fails with code 1 and the raw lines are
            ' logged.
            If val_format = "" OrElse val_sn = "" OrElse val_ver = "" OrElse val_info = "" Then
                pbLogWriter.writeWarning("ERR=" & 1 & "-2," & _
                                         csvAry(0) & " " & _
                                         csvAry(1) & " " & _
                                         csvAry(2) & " " & _
                                         csvAry(3))
                Throw New clsMainteAppException(CStr(1))
            End If

        Catch ex As clsMainteAppException
            ' Coded failures pass through unchanged; any other error, such as a null line, is
            ' logged and reported as code 1.
            Throw ex
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw New clsMainteAppException(CStr(1))
        End Try

        ' Info is itself comma separated, e.g. "1,0,2,1" gives four fields: field 0 must be "1",
        ' and fields 1 to 3 are option values checked below.
        val_info_ary = Split(val_info, ",")

        If val_info_ary.Length < 2 Then
            pbLogWriter.writeWarning("ERR=" & 1 & "-3," & val_info)
            Throw New clsMainteAppException(CStr(1))
        End If
        ' Program formats are refused here with code 14, so only settings formats reach the checks
        ' below.
        If val_format = "SplicePrograms" OrElse val_format = "HeaterPrograms" Then
            pbLogWriter.writeWarning("ERR=" & 14 & "," & val_format)
            Throw New clsMainteAppException(CStr(14))
        End If
        ' settingCopy_GetGridInfo fills dgv and both display counts through ByRef for this format,
        ' and False is code 2; these outputs feed settingCopy_CheckCsvDetail.
        If Not settingCopy_GetGridInfo(val_format, dgv, dgv_disp_row_cnt, dgv_disp_column_cnt) Then
            pbLogWriter.writeWarning("ERR=" & 2 & "," & val_format)
            Throw New clsMainteAppException(CStr(2))
        End If

        ' The first two characters of S/N must equal the connected splicer's type, code 3.
        Dim splicerType As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
        If val_sn.Substring(0, 2) <> splicerType Then
            pbLogWriter.writeWarning("ERR=" & 3 & "," & val_sn & "," & splicerType)
            Throw New clsMainteAppException(CStr(3))
        End If

        If val_info_ary(0) <> "1" Then
            pbLogWriter.writeWarning("ERR=" & 4 & "," & val_info)
            Throw New clsMainteAppException(CStr(4))
        End If

        If val_format = "SplicePrograms" AndAlso checkParam(is2ndArcDisp, val_info_ary(1)) = False Then
            pbLogWriter.writeWarning("ERR=" & 5 & "," & val_info & "," & is2ndArcDisp)
            Throw New clsMainteAppException(CStr(5))
        End If

        ' For Ver 1.26 and up, fewer than four Info fields is code 15. Otherwise the option field
        ' for the format goes through checkParam with the display's setting: code 6 for
        ' FunctionSettings, code 7 for OperationSettings. Below 1.26 neither option is checked.
        If CDbl(val_ver) >= VER_T72C_BT_AND_PASSFAIL_OK AndAlso val_info_ary.Length < 4 Then
            pbLogWriter.writeWarning("ERR=" & 15 & "," & val_ver)
            Throw New clsMainteAppException(CStr(15))
        End If
        If CDbl(val_ver) >= VER_T72C_BT_AND_PASSFAIL_OK AndAlso val_info_ary.Length >= 4 Then
            If val_format = "FunctionSettings" AndAlso checkParam(arcTestDialogSetting, val_info_ary(2)) = False Then
                pbLogWriter.writeWarning("ERR=" & 6 & "," & val_info & "," & arcTestDialogSetting)
                Throw New clsMainteAppException(CStr(6))
            End If
            If val_format = "OperationSettings" AndAlso checkParam(passFailDispSw, val_info_ary(3)) = False Then
                pbLogWriter.writeWarning("ERR=" & 7 & "," & val_info & "," & passFailDispSw)
                Throw New clsMainteAppException(CStr(7))
            End If
        End If

        ' Success is only logged; results reach the caller through the ByRef arguments.
        pbLogWriter.writeDebug("settingCopy_CheckCsvHedder(OK)dgv=" & dgv.Name & ",dgv_disp_row_cnt=" & dgv_disp_row_cnt & ",dgv_disp_column_cnt=" & dgv_disp_column_cnt & _
                               ",val_format=" & val_format & ",val_sn=" & val_sn & ",val_ver=" & val_ver & ",val_info=" & val_info)
    End Sub

    ''' <summary>CSVファイルの詳細チェック</summary>
    ''' <param name="dgv">[I/O]チェックするデータグリッドビュークラス</param>
    ''' <param name="val_format">[I/O]CSVにおけるFromatの値</param>
    ''' <param name="dgv_disp_row_cnt">[I/O]dgvにおける表示行数</param>
    ''' <param name="dgv_disp_column_cnt">[I/O]dgvにおける表示列数</param>
    ''' <param name="csvAry">[I/O]チェックするCSVデータ</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub settingCopy_CheckCsvDetail(ByVal dgv As DataGridView, ByVal val_format As String, ByVal dgv_disp_row_cnt As Integer, ByVal dgv_disp_column_cnt As Integer, ByRef csvAry() As String)
        ' Count of lines after the first five, compared with the grid's display row count; e.g. 30
        ' lines gives 25.
        Dim csvDettail_ver As Integer = csvAry.Length - 5
        Dim tempAry() As String
        Dim val_info_ary() As String = Nothing
        Dim val_info As String
        Dim startPos As Integer = -1

        startPos = csvAry(3).IndexOf(",") + 1
        val_info_ary = Split(csvAry(3).Substring(startPos).Trim, ",")

        startPos = csvAry(2).IndexOf(",") + 1
        val_info = csvAry(2).Substring(startPos).Trim
        If val_format = "FunctionSettings" Then
            Dim csvArc As Integer = -1
            ' Below Ver 1.26 csvArc stays -1, which isSw treats as off; otherwise Info field 2 is
            ' converted to Integer.
            If CDbl(val_info) >= VER_T72C_BT_AND_PASSFAIL_OK Then
                csvArc = val_info_ary(2)
            End If
            ' Accepted counts: equal; one more when the CSV has the arc test dialog row and the
            ' display does not; one fewer in the reverse case. E.g. a 25-row grid, with the CSV
            ' having the row and the display lacking it, matches csvDettail_ver 26.
            If csvDettail_ver = dgv_disp_row_cnt OrElse _
               isSw(csvArc) And isSw(arcTestDialogSetting) = False And csvDettail_ver = dgv_disp_row_cnt + 1 OrElse _
               isSw(csvArc) = False And isSw(arcTestDialogSetting) = True And csvDettail_ver + 1 = dgv_disp_row_cnt Then
                ' Ver Match OK !!!
                If dgv(1, 9).Value.ToString = "OFF" Then
                    changeSound(True)  'Sound OFF -> ON
                End If
                If isSw(csvArc) = True And isSw(arcTestDialogSetting) = False Then
                    ' Upper bound Length-2 shortens the array by one, dropping the last line,
                    ' which is taken to be the arc test dialog row.
                    ReDim Preserve csvAry(csvAry.Length - 2)
                End If
                If isSw(csvArc) = False And isSw(arcTestDialogSetting) = True Then
                    ' Upper bound Length grows the array by one, and the new last line fills the
                    ' missing arc test dialog row with ----.
                    ReDim Preserve csvAry(csvAry.Length)
                    csvAry(csvAry.Length - 1) = "Arc Test Dialog Settings,----"
                End If
            ElseIf csvDettail_ver + 7 = dgv_disp_row_cnt OrElse _
               isSw(csvArc) And isSw(arcTestDialogSetting) = False And csvDettail_ver + 7 = dgv_disp_row_cnt + 1 OrElse _
               isSw(csvArc) = False And isSw(arcTestDialogSetting) = True And csvDettail_ver + 7 + 1 = dgv_disp_row_cnt Then
                ' Ver Match OK !!!
                tempAry = csvAry
                ' Second accepted layout: the CSV lacks seven sound detail rows, with the same
                ' three count cases shifted by 7. The array is rebuilt seven longer, and seven
                ' ---- lines are inserted in grid order right after the line starting with SOUND.
                ' E.g. 20 detail lines become 27, matching a 27-row grid.
                ReDim csvAry(tempAry.Length + 7 - 1)
                Dim idx As Integer = 0
                For Each tempSTR As String In tempAry
                    csvAry(idx) = tempSTR
                    idx += 1
                    If tempSTR.StartsWith(SOUND) Then
                        csvAry(idx) = "Volume,----"
                        idx += 1
                        csvAry(idx) = "Touch Sound,----"
                        idx += 1
                        csvAry(idx) = "Error Sound,----"
                        idx += 1
                        csvAry(idx) = "Splice Sound,----"
                        idx += 1
                        csvAry(idx) = "Heater Sound,----"
                        idx += 1
                        csvAry(idx) = "Shutter Sound,----"
                        idx += 1
                        csvAry(idx) = "Startup Sound,----"
                        idx += 1
                    End If
                Next
                If dgv(1, 9).Value.ToString = "OFF" Then
                    changeSound(True)  'Sound OFF -> ON
                End If
                ' The arc test dialog row is then dropped or added as in the first branch, now on
                ' the rebuilt array.
                If isSw(csvArc) = True And isSw(arcTestDialogSetting) = False Then
                    ReDim Preserve csvAry(csvAry.Length - 2)
                End If
                If isSw(csvArc) = False And isSw(arcTestDialogSetting) = True Then
                    ReDim Preserve csvAry(csvAry.Length)
                    csvAry(csvAry.Length - 1) = "Arc Test Dialog Settings,----"
                End If
            Else
                ' Any other line count is code 8.
                pbLogWriter.writeWarning("ERR=" & 8 & "," & csvDettail_ver & "," & dgv_disp_row_cnt)
                Throw New clsMainteAppException(CStr(8))
            End If
        ElseIf val_format = "OperationSettings" Then
            ' Set as csvArc is: -1 below Ver 1.26, otherwise Info field 3.
            Dim csvPassFail As Integer = -1
            If CDbl(val_info) >= VER_T72C_BT_AND_PASSFAIL_OK Then
                csvPassFail = val_info_ary(3)
            End If
            Dim passFailCsvSw As Integer = 0
            If isSw(csvPassFail) Then
                If csvAry(20) = "Pass/Fail Function,ON" Then
                    passFailCsvSw = 1
                End If
            End If
            ' Accepted counts against display rows n: equal; n-2 when the CSV option is present
            ' but OFF and the display has it; n+3 when it is present and ON and the display lacks
            ' it; n+1 when it is present and OFF and the display lacks it; n-3 when the CSV lacks
            ' it and the display has it. E.g. n=30 with present-ON and display without matches 33.
            If csvDettail_ver = dgv_disp_row_cnt OrElse _
               (isSw(csvPassFail) And passFailCsvSw = 0 And isSw(passFailDispSw) = True And csvDettail_ver = dgv_disp_row_cnt - 2) OrElse _
               (isSw(csvPassFail) And passFailCsvSw = 1 And isSw(passFailDispSw) = False And csvDettail_ver = dgv_disp_row_cnt + 3) OrElse _
               (isSw(csvPassFail) And passFailCsvSw = 0 And isSw(passFailDispSw) = False And csvDettail_ver = dgv_disp_row_cnt + 1) OrElse _
               (isSw(csvPassFail) = False And isSw(passFailDispSw) = True And csvDettail_ver + 3 = dgv_disp_row_cnt) Then
                ' When the display has the option and grid cell (1,14) reads OFF,
                ' changePassFail(True) is called first.
                If isSw(passFailDispSw) Then
                    If dgv(1, 14).Value.ToString = "OFF" Then
                        changePassFail(True)
                    End If
                End If
                If isSw(csvPassFail) = True And passFailCsvSw = 0 And isSw(passFailDispSw) = True Then
                    ' Each adjustment acts on the tail of the array, taking the pass/fail rows to
                    ' be last. It adds two ---- lines, drops three (upper bound Length-4), drops
                    ' one, or adds three ---- lines, matching the count cases above in order.
                    ReDim Preserve csvAry(csvAry.Length + 2 - 1)
                    csvAry(csvAry.Length - 2) = "Estimated Loss Limit,----"
                    csvAry(csvAry.Length - 1) = "Show Estimated Loss,----"
                End If
                If isSw(csvPassFail) = True And passFailCsvSw = 1 And isSw(passFailDispSw) = False Then
                    ReDim Preserve csvAry(csvAry.Length - 4)
                End If
                If isSw(csvPassFail) = True And passFailCsvSw = 0 And isSw(passFailDispSw) = False Then
                    ReDim Preserve csvAry(csvAry.Length - 2)
                End If
                If isSw(csvPassFail) = False And isSw(passFailDispSw) = True Then
                    ReDim Preserve csvAry(csvAry.Length + 3 - 1)
                    csvAry(csvAry.Length - 3) = "Pass/Fail Function,----"
                    csvAry(csvAry.Length - 2) = "Estimated Loss Limit,----"
                    csvAry(csvAry.Length - 1) = "Show Estimated Loss,----"
                End If
            End If
        Else
            ' Other formats need an exact row count, code 8.
            If csvDettail_ver <> dgv_disp_row_cnt Then
                pbLogWriter.writeWarning("ERR=" & 8 & "," & csvDettail_ver & "," & dgv_disp_row_cnt)
                Throw New clsMainteAppException(CStr(8))
            End If
        End If

        Dim val_settingInfo_ary() As String = Split(csvAry(5), ",")
        If val_settingInfo_ary.Length <> dgv_disp_column_cnt Then
            pbLogWriter.writeWarning("ERR=" & 9 & "," & val_settingInfo_ary.Length & "," & dgv_disp_column_cnt)
            Throw New clsMainteAppException(CStr(9))
        End If

        If val_format = "SplicePrograms" OrElse val_format = "HeaterPrograms" Then
            Try
                Dim val_heatStgPrg_ary() As String
                val_heatStgPrg_ary = Split(csvAry(6), ",")
                Dim csvIdx As Integer = 0
                For clm As Integer = 0 To dgv.ColumnCount - 1
                    If dgv.Columns(clm).Visible = False Then
                        Continue For
                    End If
                    Dim strNam As String = dgv(clm, 0).Value.ToString
                    If strNam <> val_heatStgPrg_ary(csvIdx) Then
                        pbLogWriter.writeWarning("ERR=" & 10 & _
                                                 ", DGV=" & strNam & " idx=" & clm & _
                                                 ", CSV=" & val_heatStgPrg_ary(csvIdx) & " idx=" & csvIdx)
                        Throw New clsMainteAppException(CStr(10))
                    End If
                    csvIdx += 1
                Next
            Catch ex As clsMainteAppException
                Throw ex
            Catch ex As Exception
                pbLogWriter.writeError(ex)
                Throw New clsMainteAppException(CStr(10))
            End Try
        End If

        Try
            Dim aryIdx As Integer = 0
            For Each col As DataGridViewRow In dgv.Rows
                If col.Visible = False Then
                    Continue For
                End If
                Dim strSorce As String = col.Cells(0).Value.ToString
                Dim strDest As String = csvAry(6 + aryIdx).Substring(0, csvAry(6 + aryIdx).IndexOf(",")).Replace("""", "")
                If strSorce <> strDest Then
                    pbLogWriter.writeWarning("ERR=" & 11 & _
                                             ", DGV=" & strSorce & _
                                             ", CSV=" & strDest & _
                                             " idx=" & aryIdx)
                    Throw New clsMainteAppException(CStr(11))
                End If
                aryIdx += 1
            Next
        Catch ex As clsMainteAppException
            Throw ex
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw New clsMainteAppException(CStr(11))
        End Try

        pbLogWriter.writeDebug("settingCopy_CheckCsvDetail(OK)dgv=" & dgv.Name & ",dgv_disp_row_cnt=" & dgv_disp_row_cnt & ",dgv_disp_column_cnt=" & dgv_disp_column_cnt & _
                                ",val_format=" & val_format)
    End Sub

    'added 20151020 -->
    ''' <summary>arcTestDialogにある値があるかどうか。</summary>
    ''' <remarks></remarks>
    Private Function isSw(ByVal param As Integer) As Boolean
        ' 1 and 2 count as present; anything else, including the -1 used for an older Ver, counts
        ' as absent.
        Select Case param
            Case 1, 2
                Return True
            Case Else
                Return False
        End Select
    End Function
    'added 20151020 <--

    ''' <summary>copy操作における比較処理</summary>
    ''' <param name="dgv">[I/O]チェックするデータグリッドビュークラス</param>
    ''' <param name="val_format">[I/O]CSVにおけるFromatの値</param>
    ''' <param name="csvAry">[I/O]チェックするCSVデータ</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub settingCopy_SearchDiffCell(ByVal dgv As DataGridView, ByVal val_format As String, ByVal csvAry() As String)
        Dim csv_row As Integer = 0
        For dgv_row As Integer = 0 To dgv.RowCount - 1
            If dgv.Rows(dgv_row).Visible = False Then
                Continue For
            End If

            Dim dgv_heatUnit As String = ""
            ' For heater programs the unit comes from grid column 1 and from CSV field 1 of the
            ' same row.
            If val_format = "HeaterPrograms" Then
                dgv_heatUnit = dgv.Rows(dgv_row).Cells(1).Value.ToString
            End If

            Dim tmpCsvAry() As String = Split(csvAry(6 + csv_row), ",")
            Dim csv_heatUnit As String = ""
            If val_format = "HeaterPrograms" Then
                csv_heatUnit = tmpCsvAry(1)
            End If

            Dim csv_column As Integer = 0
            ' csv_column advances for every visible column, including read-only and skipped ones,
            ' so fields stay aligned with visible columns; hidden columns use no field.
            For dgv_column As Integer = 0 To dgv.ColumnCount - 1
                If dgv.Columns(dgv_column).Visible = False Then
                    Continue For
                End If
                If dgv(dgv_column, dgv_row).ReadOnly Then
                    csv_column += 1
                    Continue For
                End If
                Dim dgv_val As String = ""
                If dgv(dgv_column, dgv_row).Value IsNot Nothing Then
                    dgv_val = dgv(dgv_column, dgv_row).Value.ToString
                End If
                Dim csv_val As String = tmpCsvAry(csv_column)
                ' Fields equal to NOT_USE_STR are skipped rather than reported as differences.
                If csv_val = NOT_USE_STR Then
                    csv_column += 1
                    Continue For
                End If

                If val_format = "HeaterPrograms" Then
                    ' Only numeric CSV values are converted to the grid's unit; e.g. a CSV in
                    ' Degree F with a grid in DEGREE_C sends the CSV text through ConvertCelsius
                    ' before comparing.
                    If dgv_heatUnit = DEGREE_C AndAlso csv_heatUnit = DEGREE_F Then
                        If IsNumeric(csv_val) Then
                            csv_val = ConvertCelsius(csv_val)
                        End If
                    ElseIf dgv_heatUnit = DEGREE_F AndAlso csv_heatUnit = DEGREE_C Then
                        If IsNumeric(csv_val) Then
                            csv_val = ConvertFahrenheit(csv_val)
                        End If
                    End If
                End If

                ' Comparison is on text, so equal numbers written differently count as a
                ' difference; each one goes to settignCopyControl with the grid row and column.
                If dgv_val <> csv_val Then
                    settignCopyControl.addDiffInfo(dgv_row, dgv_column, dgv_val, csv_val)
                    pbLogWriter.writeDebug("settingCopy_SearchDiffCell()" & dgv(0, dgv_row).Value.ToString & ",dgv_val=" & dgv_val & ",csv_val=" & csv_val & ",idx_dgv_row=" & dgv_row & ",idx_dgv_clm=" & dgv_column & ",idx_csv_row=" & csv_row & ",idx_csv_clm=" & csv_column)
                End If

                ' For splice programs, an ON value in the FiberPulling or SecondArc row unlocks
                ' the dependent rows in the same column, so the read-only test above lets them be
                ' compared when the loop reaches them.
                If val_format = "SplicePrograms" Then
                    Select Case dgv_row
                        Case tmplateList.FiberPulling
                            If csv_val = ONOFF_ON Then
                                dgv(dgv_column, tmplateList.FiberPullingStart).ReadOnly = False
                                dgv(dgv_column, tmplateList.FiberPullingLength).ReadOnly = False
                                dgv(dgv_column, tmplateList.FiberPullingSpeed).ReadOnly = False
                            End If
                        Case tmplateList.SecondArc
                            If csv_val = ONOFF_ON Then
                                dgv(dgv_column, tmplateList.SecondArcTime).ReadOnly = False
                                dgv(dgv_column, tmplateList.SecondArcTimeOn).ReadOnly = False
                                dgv(dgv_column, tmplateList.SecondArcTimeOff).ReadOnly = False
                                dgv(dgv_column, tmplateList.SecondArcPower).ReadOnly = False
                                dgv(dgv_column, tmplateList.SecondArcWaitingTime).ReadOnly = False
                            End If
                    End Select
                End If

                csv_column += 1
            Next
            csv_row += 1
        Next
        pbLogWriter.writeDebug("settingCopy_SearchDiffCell(OK)dgv=" & dgv.Name & ",val_format=" & val_format)
    End Sub
#End Region

End Class
