' Reads a settings CSV chosen by the user, checks it against the grid shown for the connected
' splicer, and records the editable cells whose CSV value differs from the grid.
' settingCopy_CsvRead opens the file dialog and calls settingCopy_DispDiff. That method runs the
' header check, the detail check, a firmware version comparison and the cell-by-cell diff in that
' order, then passes the differing cells on to input checking, command creation and display. The
' selected grid, its displayed row and column counts and the CSV line array travel ByRef between
' these steps, and the detail check may swap the line array for a padded copy. Header and detail
' failures are raised as clsMainteAppException carrying a numeric code, which settingCopy_DispDiff
' turns into a user message before reloading the data.
Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

#Region "Constants"

#End Region


    ''' <summary>
    ''' 表示用のコア状態から、変換されたコア状態を返します。
    ''' </summary>
    ''' <param name="str">変換前のコア状態 表示用
    ''' </param>
    ''' <returns>変換後のコア状態 格納用
    ''' </returns>
    ''' <remarks></remarks>
    Private Function FmtAlignMethod(ByVal str As String) As String
        ' The value is trimmed first, so surrounding spaces never block the match. The core align
        ' method is replaced by the adaptive-core value only while isCoreDisp is True; otherwise
        ' the trimmed text is returned unchanged.
        Dim ret As String = Trim(str)
        Select Case ret
            Case Z2C_ALIGN_METHOD_CORE
                If Me.isCoreDisp = True Then ret = Z2C_ALIGN_METHOD_ADAPTIVE_CORE
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' 表示用のスプライス補正量から、変換されたスプライス補正量を返します。
    ''' </summary>
    ''' <param name="str">変換前のスプライス補正量  表示用
    ''' </param>
    ''' <returns>変換後のスプライス補正量 格納用
    ''' </returns>
    ''' <remarks></remarks>
    Private Function FmtEstimationMode(ByVal str As String) As String
        ' Trims the text and maps the HDCM estimating mode to the HIGH mode. Any other value,
        ' including an empty one, comes back trimmed but otherwise unchanged.
        Dim ret As String = Trim(str)
        Select Case ret
            Case ESTIMATING_MODE_HDCM
                ret = ESTIMATING_MODE_HIGH
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Writing is delegated entirely to the copy control, which holds the differences collected by
    ''' settingCopy_SearchDiffCell.
    ''' </summary>
    Private Sub settingCopy_CsvWrite()
        Me.settignCopyControl.CsvWrite()
    End Sub

    ''' <summary>
    ''' Lets the user pick a CSV, starting on the desktop with the CSV filter preselected, and runs
    ''' the whole compare through settingCopy_DispDiff. The copy control is switched to its write-OK
    ''' state only when that compare succeeds.
    ''' </summary>
    Private Sub settingCopy_CsvRead()
        ' OpenFileDialogクラスのインスタンスを作成
        Dim ofd As New OpenFileDialog()

        ofd.FileName = ""
        ofd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)

        ofd.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"

        ofd.FilterIndex = 1
        'タイトルを設定する
        ofd.Title = My.Resources.SPLICERSETTINGS_READ_CSV
        'ダイアログ ボックスを閉じる前に現在のディレクトリを復元するようにする
        ofd.RestoreDirectory = True
        Dim fname As String = ""
        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            '選択されたファイル名を取得する
            fname = ofd.FileName
        Else
            ' A cancelled dialog leaves before the Try, so the grids are never hidden and nothing
            ' else is touched.
            Exit Sub
        End If

        Try
            ' All four grids are hidden while the compare updates cell values and read-only flags,
            ' so that partial changes are not shown.
            Me.dgvSpliceProgram.Visible = False
            Me.dgvHeaterProgram.Visible = False
            Me.dgvFunction.Visible = False
            Me.dgvOperationSettings.Visible = False

            ' False covers every abort: a header or detail error, a version mismatch the user
            ' declined, or a CSV with no differences.
            If Me.settingCopy_DispDiff(fname) = False Then
                Exit Sub
            End If

            ' Only reached when differences were found and have already been turned into commands
            ' and shown.
            Me.settignCopyControl.setSettingCopyControlWriteOK()

        Finally
            ' The Finally runs on the Exit Sub above and on any exception, so the grids always
            ' become visible again.
            Me.dgvSpliceProgram.Visible = True
            Me.dgvHeaterProgram.Visible = True
            Me.dgvFunction.Visible = True
            Me.dgvOperationSettings.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the file passed every check, the firmware versions matched or the
    ''' user chose to continue, and at least one difference was found and prepared. Coded check
    ''' failures are reported here and answered with a data reload. Any other exception is rethrown
    ''' to the caller.
    ''' </summary>
    Private Function settingCopy_DispDiff(ByVal path As String) As Boolean
        Dim ret As Boolean = True

        Dim csvAry() As String = Nothing    ' Csvファイル全行データ格納領域
        Dim val_format As String = ""       ' フォーマット文字列
        Dim val_sn As String = ""           ' S/N文字列
        Dim val_ver As String = ""          ' バージョン文字列
        Dim val_info As String = ""         ' 情報行＿文字列
        Dim dgv As DataGridView = Nothing   ' 表示DataGridView
        Dim dgv_disp_row_cnt As Integer = -1    ' 文字種検査のための、表示用DataGridView行数
        Dim dgv_disp_column_cnt As Integer = -1 ' 文字種検査のための、表示用DataGridView列数

        pbLogWriter.writeDebug("settingCopy_DispDiff() path=" & path)

        Try
            ' CSVファイル全行ファイル読み込み
            csvAry = System.IO.File.ReadAllLines(path, System.Text.Encoding.GetEncoding("UTF-8"))

            '   末尾の空行検出
            For idx As Integer = csvAry.Length - 1 To 0 Step -1
                ' Trailing empty lines are cut one at a time from the end, and the loop stops at
                ' the first non-empty line. For example, 30 lines whose last two are empty end up
                ' as 28. A file of nothing but empty lines shrinks to zero length and then fails
                ' the four-line header check.
                If csvAry(idx) = "" Then
                    ReDim Preserve csvAry(idx - 1)
                Else
                    Exit For
                End If
            Next

            ' Csvファイル1行目～4行目の検査
            Call settingCopy_CheckCsvHedder(dgv, dgv_disp_row_cnt, dgv_disp_column_cnt,
                                            csvAry, val_format, val_sn, val_ver, val_info)

            ' Csvファイル5行目以降の検査
            Call settingCopy_CheckCsvDetail(dgv, val_format, dgv_disp_row_cnt, dgv_disp_column_cnt, csvAry)

            ' The connected splicer's firmware version is compared with the CSV's Ver value to
            ' decide whether the copy may go on.
            Dim val_info_fw As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion

            '   ファームのバージョンが不一致なら、続行か処理中止かの選択を促す。
            If val_info_fw.Length > 4 Then
                ' Both strings are cut to their first four characters before the numeric
                ' conversion, so "1.23a" becomes "1.23" and compares as 1.23. A prefix that does
                ' not convert raises an ordinary exception, which the outer Catch rethrows.
                val_info_fw = val_info_fw.Substring(0, 4)
            End If
            If val_ver.Length > 4 Then
                val_ver = val_ver.Substring(0, 4)
            End If

            ' Firmware newer than the CSV asks the user whether to go on. Firmware older than the
            ' CSV always stops. Equal versions go straight on to the diff.
            If CType(val_info_fw, Double) > CType(val_ver, Double) Then
                Dim ret_msgbox As DialogResult = common.modUtil.showOkCancelMsgbox(Me.frm,
                    My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_1,
                                   My.Resources.COMMON_MSG_INFO_CAPTION)
                If ret_msgbox = DialogResult.Cancel Then
                    ' settingCopy_CheckCsvDetail calls changeSound(True) for FunctionSettings when
                    ' grid cell (1, 9) is OFF. Each early return here calls changeSound(False)
                    ' under the same condition to undo it.
                    If val_format = "FunctionSettings" AndAlso dgv(1, 9).Value.ToString() = "OFF" Then
                        Call Me.changeSound(False) '操作パネルのサウンドファンクション=OFFなら USBのサウンドを逆転
                    End If
                    Return False
                End If
            ElseIf CType(val_info_fw, Double) < CType(val_ver, Double) Then
                ' 古いファームから、新しいファームの場合は、中止
                common.modUtil.showInfoMsgbox(My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_2,
                                              My.Resources.COMMON_MSG_INFO_CAPTION)
                If val_format = "FunctionSettings" AndAlso dgv(1, 9).Value.ToString() = "OFF" Then
                    Call Me.changeSound(False) '操作パネルのサウンドファンクション=OFFなら USBのサウンドを逆転
                End If
                Return False
            End If
            ' 実機のデータとCsvより読込んだデータを参照し
            ' 差分のあったセルを検索する。
            ' 無ければここで終了
            Me.settingCopy_SearchDiffCell(dgv, val_format, csvAry)
            ' An empty difference list ends the copy after a message. The sound change is undone
            ' the same way as on the version aborts.
            If Me.settignCopyControl.getDiffInfoCount = 0 Then
                common.modUtil.showInfoMsgbox(My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_NONE_DIFF,
                                               My.Resources.COMMON_MSG_INFO_CAPTION)
                If val_format = "FunctionSettings" AndAlso dgv(1, 9).Value.ToString() = "OFF" Then
                    Call Me.changeSound(False) '操作パネルのサウンドファンクション=OFFなら USBのサウンドを逆転
                End If
                Return False
            End If

            ' 差異のあった値についてCSVファイルの中で現存有効かどうか入力検査
            Call Me.settingCopy_InputCheck(dgv, val_format)

            ' 差異のあったセルに反映されるデータを作成
            Call Me.settingCopy_CreateCommand(dgv, val_format)

            ' Auto-size is turned off while the differing cells are redrawn and turned back on
            ' afterwards, so the bulk update happens with auto-size off.
            Call setDataGridAutoSizeSetOFF(dgv)

            ' 差異のあったセルの主に表示文字列を更新します。
            Call Me.settingCopy_DispDiffCell(dgv)

            Call setDataGridAutoSizeSetON(dgv)

        Catch ex2 As clsMainteAppException
            Dim msg_str As String = ""

            ' The exception text is the numeric code thrown by the check methods, and each group
            ' of codes picks one of three resource messages with "*" replaced by the code. A
            ' non-numeric message leaves msg_str empty.
            If IsNumeric(ex2.Message) Then
                Select Case CType(ex2.Message, Integer)
                    Case 1, 8, 9, 10, 11
                        ' 1:=CSV ヘッダー異常
                        ' 8:=DataGridViewの行数とCSVファイルの行数不一致
                        ' 9:=DataGridViewの列数とCSVファイルの列数不一致
                        ' 10:=DataGridViewとCSVの項目名が不一致
                        ' 11:=DataGridViewの情報名とCSVの情報名が不一致
                        msg_str = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_1.Replace("*", ex2.Message)
                    Case 2, 3, 4, 5, 6, 7, 14
                        ' 2:=DataGridViewの情報がCSVヘッダーに存在しない
                        ' 3:=型不一致
                        ' 4:=情報行 形式不正
                        ' 5:=Splice2ndArc値不正
                        ' 6:=AlignMethod値不正
                        ' 7:=Core値不正
                        ' 14:=対象外のフォーマット
                        msg_str = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_2.Replace("*", ex2.Message)
                    Case 12, 13
                        ' 12:=SpliceProgram項目不整合
                        ' 13:=FunctionSetting項目不整合
                        msg_str = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_3.Replace("*", ex2.Message)
                    ' A numeric code outside the known groups shows the generic undefined-error
                    ' text instead.
                    Case Else
                        msg_str = My.Resources.COMMON_MSG_ERR_UNDEFINED
                End Select
            End If

            ' The file path is logged, the error is shown, and ReUpdateData is called so the grid
            ' is reloaded after any cells changed during the aborted compare.
            pbLogWriter.writeInfomation("File=" & path)
            common.modUtil.showErrMsgbox(Me.frm, msg_str, My.Resources.COMMON_MSG_ERR_CAPTION, ex2, "uctSplicerSetting_Z2C_5")
            Me.ReUpdateData()
            ret = False
        Catch ex As Exception
            ' 復旧不能のシステム例外はここに来る。
            Throw ex
        End Try
        ' Still True here only if the Try finished without an early Return or a handled error.
        Return ret
    End Function

    ''' <summary>
    ''' Checks the first four CSV lines (Format, S/N, Ver, Info) and fills the four header values.
    ''' Through settingCopy_GetGridInfo it also fills the target grid and its displayed row and
    ''' column counts, which the later steps use. Every rejection throws clsMainteAppException with
    ''' a numeric code after a warning log.
    ''' </summary>
    Private Sub settingCopy_CheckCsvHedder(ByRef dgv As DataGridView, _
                                        ByRef dgv_disp_row_cnt As Integer, _
                                        ByRef dgv_disp_column_cnt As Integer, _
                                        ByRef csvAry() As String, _
                                        ByRef val_format As String, _
                                        ByRef val_sn As String, _
                                        ByRef val_ver As String, _
                                        ByRef val_info As String)

        Dim names() As String = Nothing   ' 情報行分割領域

        ' Fewer than four lines cannot hold the header, so this throws code 1 before any line is
        ' indexed.
        If csvAry.Length < 4 Then
            pbLogWriter.writeWarning("ERR=" & 1 & "-1," & csvAry.Length)
            Throw New clsMainteAppException(CStr(1))
        End If

        Dim eq_ptr As Integer

        Try
            eq_ptr = -1
            ' A header value is everything after the first comma on its line, trimmed. For
            ' example, "Format,FunctionSettings" has its comma at index 6, so eq_ptr is 7 and the
            ' value is "FunctionSettings".
            If csvAry(0).StartsWith("Format") Then
                eq_ptr = csvAry(0).IndexOf(",") + 1
                ' When the line has no comma, IndexOf gives -1, eq_ptr becomes 0 and fails this
                ' length test, so the value stays empty and is caught by the empty check below.
                If eq_ptr > Len("Format") Then
                    val_format = csvAry(0).Substring(eq_ptr).Trim()
                End If
            End If

            If csvAry(1).StartsWith("S/N") = True Then
                eq_ptr = csvAry(1).IndexOf(",") + 1
                If eq_ptr > Len("S/N") Then
                    val_sn = csvAry(1).Substring(eq_ptr).Trim()
                End If
            End If
            If csvAry(2).StartsWith("Ver") = True Then
                eq_ptr = csvAry(2).IndexOf(",") + 1
                If eq_ptr > Len("Ver") Then
                    val_ver = csvAry(2).Substring(eq_ptr).Trim()
                End If
            End If
            If csvAry(3).StartsWith("Info") = True Then
                eq_ptr = csvAry(3).IndexOf(",") + 1
                If eq_ptr > Len("Info") Then
                    val_info = csvAry(3).Substring(eq_ptr).Trim()
                End If
            End If

            ' ヘッダー4項目のいずれかが空ならエラー
            If val_format = "" OrElse val_sn = "" OrElse val_ver = "" OrElse val_info = "" Then
                ' A missing key, a missing comma and an empty value all end as one of these four
                ' values being empty, and all of them are reported as code 1.
                pbLogWriter.writeWarning("ERR=" & 1 & "-2," & _
                                         csvAry(0) & " " & _
                                         csvAry(1) & " " & _
                                         csvAry(2) & " " & _
                                         csvAry(3))
                Throw New clsMainteAppException(CStr(1))
            End If
        Catch ex2 As clsMainteAppException
            Throw ex2
        Catch ex As Exception
            ' Any unexpected error while parsing the header is logged and converted to code 1, so
            ' the caller sees it as a header error.
            pbLogWriter.writeError(ex)

            Throw New clsMainteAppException(CStr(1))
        End Try

        ' val_info value(情報行値) ,区切り
        names = Split(val_info, ",")

        ' 情報行分割数
        If names.Length < 4 Then
            ' val_info is the whole remainder of the Info line, so "Info,1,a,b,c" gives four
            ' parts. Fewer than four parts is a header error.
            pbLogWriter.writeWarning("ERR=" & 1 & "-3," & val_info)
            Throw New clsMainteAppException(CStr(1))
        End If


        ' dgv - DataGridView全体(ヘッダー含む)
        ' dgv_disp_row_cnt - DataGridView行数
        ' dgv_disp_column_cnt - DataGridView列数
        '
        ' val_format - Key=Format
        ' val_sn - Key=S/N
        ' val_ver - Key=Ver
        ' val_info - Key=Info
        If val_format = "SplicePrograms" _
            OrElse val_format = "HeaterPrograms" Then
            ' Only formats other than these two may be copied here, and the two named ones are
            ' refused with code 14.
            pbLogWriter.writeWarning("ERR=" & 14 & "," & val_format)
            Throw New clsMainteAppException(CStr(14))
        End If

        ' The format name selects the grid. A format with no matching grid is code 2.
        If Not Me.settingCopy_GetGridInfo(val_format, dgv, dgv_disp_row_cnt, dgv_disp_column_cnt) Then
            pbLogWriter.writeWarning("ERR=" & 2 & "," & val_format)
            Throw New clsMainteAppException(CStr(2))
        End If

        Dim tmp_str As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
        ' The first two characters of the serial must equal the connected splicer's type, or the
        ' file is refused with code 3.
        If val_sn.Substring(0, 2) <> tmp_str Then
            pbLogWriter.writeWarning("ERR=" & 3 & "," & val_sn & "," & tmp_str)
            Throw New clsMainteAppException(CStr(3))
        End If

        ' Only an Info line whose first field is exactly "1" is accepted.
        If names(0) <> "1" Then         ' 情報行の先頭は"1"のみ受け付ける
            pbLogWriter.writeWarning("ERR=" & 4 & "," & val_info)
            Throw New clsMainteAppException(CStr(4))
        End If

        ' SpliceProgramのCSV情報行チェック
        If val_format = "SplicePrograms" Then
            ' 情報行 1,*2ndArc*,AlignMethod,Core,
            If Not checkParam(is2ndArcDisp, names(1)) Then
                pbLogWriter.writeWarning("ERR=" & 5 & "," & _
                          val_info & "," & _
                          is2ndArcDisp)
                Throw New clsMainteAppException(CStr(5))
            End If

            ' 情報行 1,2ndArc,*AlignMethod*,Core,
            If Not checkParam(isAlignMethodDisp, names(2)) Then
                pbLogWriter.writeWarning("ERR=" & 6 & "," & _
                          val_info & "," & _
                          isAlignMethodDisp)
                Throw New clsMainteAppException(CStr(6))
            End If

            ' 情報行 1,2ndArc,AlignMethod,*Core*,
            If Not checkParam(isCoreDisp, names(3)) Then
                pbLogWriter.writeWarning("ERR=" & 7 & "," & _
                          val_info & "," & _
                          isCoreDisp)
                Throw New clsMainteAppException(CStr(7))
            End If
        End If

        ' 以上でCsvファイルの情報行(4行目)は検査が終了

        pbLogWriter.writeDebug( _
                "settingCopy_CheckCsvHedder(OK)" & _
                "dgv=" & dgv.Name & "," & _
                "dgv_disp_row_cnt=" & dgv_disp_row_cnt & "," & _
                "dgv_disp_column_cnt=" & dgv_disp_column_cnt & "," & _
                "val_format=" & val_format & "," & _
                "val_sn=" & val_sn & "," & _
                "val_ver=" & val_ver & "," & _
                "val_info=" & val_info)

    End Sub

    ''' <summary>
    ''' Checks that the CSV body matches the selected grid: the row count, the column count of the
    ''' item-name line (index 5), and the first-cell name of every visible grid row against the CSV
    ''' lines from index 6 onward. csvAry is ByRef because a FunctionSettings file lacking the sound
    ''' rows is replaced here by a padded copy.
    ''' </summary>
    Private Sub settingCopy_CheckCsvDetail(ByVal dgv As DataGridView, _
                                        ByVal val_format As String, _
                                        ByVal dgv_disp_row_cnt As Integer, _
                                        ByVal dgv_disp_column_cnt As Integer, _
                                        ByRef csvAry() As String)

        ' cnv_ptr is the line count minus the five lines before the item-name line. For example, a
        ' 30-line file gives 25, which must equal the grid's displayed row count.
        Dim cnv_ptr As Integer = csvAry.Length - 5
        Dim csvAryNames() As String = Nothing ' 項目名行分割領域
        Dim i, idx_cnt As Integer
        Dim tmp_csv_options() As String
        Dim tmp_opt As String

        '■FunctionSettingsの場合
        '  サウンドに関するパラメータ行(7行)を含まないCSVも、
        '  互換性を取って読込む
        If val_format = "FunctionSettings" Then
            ' A FunctionSettings file with the full row count is used as is. When grid cell (1, 9)
            ' reads OFF, changeSound(True) is called; the caller undoes this on its early exits.
            If cnv_ptr = dgv_disp_row_cnt Then
                If dgv(1, 9).Value.ToString() = "OFF" Then
                    Call Me.changeSound(True)   'USBのサウンドを有効に
                End If

            ElseIf cnv_ptr + 7 = dgv_disp_row_cnt Then
                ' SOUND行の後ろに、未使用のサウンド関連行を7行補う
                Dim org_csvAry() As String = csvAry
                ' A file exactly seven rows short is widened by seven lines. For example, a grid
                ' count of 45 and a 43-line file give cnv_ptr 38, and 38 + 7 matches, so the array
                ' grows to 50 lines.
                ReDim csvAry(org_csvAry.Length + 7 - 1)

                idx_cnt = 0
                For Each str As String In org_csvAry
                    csvAry(idx_cnt) = str
                    idx_cnt += 1
                    ' The seven placeholder rows are inserted right after the line starting with
                    ' SOUND, which keeps every following row aligned with its grid row.
                    If str.StartsWith(SOUND) Then
                        csvAry(idx_cnt) = "Volume,----"
                        idx_cnt += 1
                        csvAry(idx_cnt) = "Touch Sound,----"
                        idx_cnt += 1
                        csvAry(idx_cnt) = "Error Sound,----"
                        idx_cnt += 1
                        csvAry(idx_cnt) = "Splice Sound,----"
                        idx_cnt += 1
                        csvAry(idx_cnt) = "Heater Sound,----"
                        idx_cnt += 1
                        csvAry(idx_cnt) = "Shutter Sound,----"
                        idx_cnt += 1
                        csvAry(idx_cnt) = "Startup Sound,----"
                        idx_cnt += 1

                    End If
                Next

                If dgv(1, 9).Value.ToString() = "OFF" Then
                    Call Me.changeSound(True)   'USBのサウンドを有効に
                End If
            Else
                pbLogWriter.writeWarning("ERR=" & 8 & "," & (cnv_ptr) & "," & dgv_disp_row_cnt)
                Throw New clsMainteAppException(CStr(8))
            End If

        Else
            ' Formats other than FunctionSettings get no padding, and any difference in row count
            ' is code 8.
            If cnv_ptr <> dgv_disp_row_cnt Then
                pbLogWriter.writeWarning("ERR=" & 8 & "," & (cnv_ptr) & "," & dgv_disp_row_cnt)
                Throw New clsMainteAppException(CStr(8))
            End If
        End If

        ' CSV項目名行の項目数と、DataGridViewの列数に
        ' 違いはないか
        csvAryNames = Split(csvAry(5), ",")
        ' The item-name line must have exactly as many comma-separated fields as the grid's
        ' displayed column count.
        If csvAryNames.Length <> dgv_disp_column_cnt Then
            pbLogWriter.writeWarning("ERR=" & 9 & "," & csvAryNames.Length & "," & dgv_disp_column_cnt)
            Throw New clsMainteAppException(CStr(9))
        End If

        ' CSV項目名行の項目名と、DataGridView列ヘッダーの項目名に
        ' 違いはないか
        If val_format = "SplicePrograms" OrElse val_format = "HeaterPrograms" Then
            Try
                tmp_csv_options = Split(csvAry(6), ",")
                idx_cnt = 0
                For i = 0 To dgv.ColumnCount - 1
                    If dgv.Columns(i).Visible = False Then Continue For
                    tmp_opt = dgv(i, 0).Value.ToString()
                    If tmp_opt <> tmp_csv_options(idx_cnt) Then
                        pbLogWriter.writeWarning("ERR=" & 10 & ", " & _
                                                 "DGV=" & tmp_opt & " idx=" & i & ", " & _
                                                 "CSV=" & tmp_csv_options(idx_cnt) & " idx=" & idx_cnt)
                        Throw New clsMainteAppException(CStr(10))
                    End If
                    idx_cnt += 1
                Next
            Catch ex2 As clsMainteAppException
                Throw ex2
            Catch ex As Exception
                pbLogWriter.writeError(ex)
                Throw New clsMainteAppException(CStr(10))
            End Try
        End If

        ' Csvファイル7行目以降の全行を検査し、データの不整合がないか

        Try
            Dim tmp_csv_str As String
            Dim tmp_dgv_str As String

            idx_cnt = 0
            For Each dgvrow As DataGridViewRow In dgv.Rows
                If dgvrow.Visible = False Then Continue For
                tmp_dgv_str = dgvrow.Cells(0).Value.ToString()
                ' The CSV name is the text before the first comma with double quotes removed, so
                ' "\"Name\",ON" gives Name. A line without a comma makes Substring throw, and that
                ' is reported as code 11 below.
                tmp_csv_str = csvAry(6 + idx_cnt).Substring(0, csvAry(6 + idx_cnt).IndexOf(",")).Replace(Chr(34), "")
                If tmp_dgv_str <> tmp_csv_str Then
                    pbLogWriter.writeWarning("ERR=" & 11 & ", " & _
                                             "DGV=" & tmp_dgv_str & ", " & _
                                             "CSV=" & tmp_csv_str & " idx=" & idx_cnt)
                    Throw New clsMainteAppException(CStr(11))
                End If
                idx_cnt += 1
            Next
        Catch ex2 As clsMainteAppException
            Throw ex2
        Catch ex As Exception
            ' Index and conversion errors, such as a CSV shorter than the visible rows, are logged
            ' and reported as a name mismatch, code 11.
            pbLogWriter.writeError(ex)
            Throw New clsMainteAppException(CStr(11))
        End Try

        pbLogWriter.writeDebug( _
                "settingCopy_CheckCsvDetail(OK)" & _
                "dgv=" & dgv.Name & "," & _
                "dgv_disp_row_cnt=" & dgv_disp_row_cnt & "," & _
                "dgv_disp_column_cnt=" & dgv_disp_column_cnt & "," & _
                "val_format=" & val_format)

    End Sub

    ''' <summary>
    ''' Walks the visible grid rows in order, pairing each with the CSV line at 6 plus its
    ''' visible-row index. Each editable cell that differs is recorded in the copy control with its
    ''' grid row, grid column, old value and new value. Comparison is plain string equality after
    ''' trimming nothing, so "1.0" against "1" counts as a difference.
    ''' </summary>
    Private Sub settingCopy_SearchDiffCell(ByVal dgv As DataGridView, ByVal val_format As String, _
                                           ByVal csvAry() As String)

        Dim dgv_disp_row As Integer = 0
        Dim row As Integer = 0
        Dim column As Integer = 0
        Dim vals() As String
        Dim dgv_val As String
        Dim csv_val As String

        For row = 0 To dgv.RowCount - 1
            ' Hidden rows are skipped without moving dgv_disp_row, matching how
            ' settingCopy_CheckCsvDetail paired rows with CSV lines.
            If dgv.Rows(row).Visible = False Then Continue For

            ' ヒーターの場合、DataGridViewの温度単位を取得する
            Dim dgv_data_key As String = ""
            If val_format = "HeaterPrograms" Then
                dgv_data_key = dgv.Rows(row).Cells(1).Value.ToString()
            End If

            ' Values are taken by splitting the CSV line on commas, with no quote handling, so a
            ' quoted value containing a comma would shift every later field.
            vals = Split(csvAry(6 + dgv_disp_row), ",")
            ' ヒーターの場合、CSVの温度単位を取得する
            Dim csv_data_key As String = ""
            If val_format = "HeaterPrograms" Then
                csv_data_key = vals(1)
            End If
            column = 0
            For i As Integer = 0 To dgv.ColumnCount - 1
                If dgv.Columns(i).Visible = False Then Continue For

                ' Read-only cells are never compared, but they still use up one CSV field so that
                ' the following columns stay aligned.
                If dgv(i, row).ReadOnly = True Then
                    column += 1
                Else
                    dgv_val = ""
                    ' A cell with no value compares as an empty string, so a non-empty CSV value
                    ' there is recorded as a difference.
                    If dgv(i, row).Value IsNot Nothing Then
                        dgv_val = dgv(i, row).Value.ToString()
                    End If
                    csv_val = vals(column)

                    ' A CSV field equal to NOT_USE_STR means no value to copy, so the cell is
                    ' skipped and only the field position moves on.
                    If csv_val = NOT_USE_STR Then
                        column += 1
                    Else
                        ' ヒーターの温度単位の互換性がある場合、単位を変換する
                        If val_format = "HeaterPrograms" Then
                            If dgv_data_key = DEGREE_C _
                                AndAlso csv_data_key = DEGREE_F Then
                                If IsNumeric(csv_val) = True Then
                                    ' CSV温度単位が異なる場合、単位変換された形でセルに格納
                                    csv_val = common.modUtil.ConvertCelsius(CType(csv_val, Double))
                                End If
                            ElseIf dgv_data_key = DEGREE_F _
                                AndAlso csv_data_key = DEGREE_C Then
                                If IsNumeric(csv_val) = True Then
                                    ' CSV温度単位が異なる場合、単位変換された形でセルに格納
                                    csv_val = common.modUtil.ConvertFahrenheit(CType(csv_val, Double))
                                End If
                            End If
                        End If

                        ' Csvの値と、DataGridViewの値に差異があるか
                        If dgv_val <> csv_val Then
                            ' 差異
                            Me.settignCopyControl.addDiffInfo(row, i, dgv_val, csv_val)

                            ' The log line pairs the grid indices with the CSV indices, which
                            ' differ whenever hidden rows or columns precede the cell.
                            pbLogWriter.writeDebug( _
                                    "settingCopy_SearchDiffCell()" & _
                                    dgv(0, row).Value.ToString() & "," & _
                                    "dgv_val=" & dgv_val & "," & _
                                    "csv_val=" & csv_val & "," & _
                                    "idx_dgv_row=" & row & "," & _
                                    "idx_dgv_clm=" & i & "," & _
                                    "idx_csv_row=" & dgv_disp_row & "," & _
                                    "idx_csv_clm=" & column)
                        End If

                        ' Platform/DToeスプライス再設定動作の動作ONOFFと連動するセルの制御
                        ' (platform/Spliceのみ)
                        If val_format = "SplicePrograms" Then
                            Select Case row
                                Case 17   ' PlatformOffset
                                    If csv_val = ONOFF_ON Then
                                        dgv(i, 17 + 1).ReadOnly = False
                                        dgv(i, 17 + 2).ReadOnly = False
                                        dgv(i, 17 + 3).ReadOnly = False
                                    End If
                                Case 39   ' DtoeSpliceResetOperation
                                    If csv_val = ONOFF_ON Then
                                        dgv(i, 39 + 1).ReadOnly = False
                                        dgv(i, 39 + 2).ReadOnly = False
                                        dgv(i, 39 + 3).ReadOnly = False
                                        dgv(i, 39 + 4).ReadOnly = False
                                        dgv(i, 39 + 5).ReadOnly = False
                                    End If
                                Case Else
                                    ' NOP
                            End Select
                        End If

                        ' Each visible column, compared or not, moves the CSV field position by
                        ' exactly one.
                        column += 1
                    End If
                End If
            Next

            ' Counts only visible rows, so the next visible row reads the next CSV line.
            dgv_disp_row += 1
        Next

        pbLogWriter.writeDebug( _
            "settingCopy_SearchDiffCell(OK)" & _
            "dgv=" & dgv.Name & "," & _
            "val_format=" & val_format)

        ' Nothing is returned. The caller reads the number of recorded differences from the copy
        ' control to decide whether to go on.
        Return
    End Sub

End Class
