' Implements a user control that fetches an error log from the connected unit, shows it in a grid,
' opens a detail window on double-click and exports the grid to CSV from a context menu. A refresh
' runs on a background worker: it clears the grid, runs a device command that yields a file, then
' marshals to the UI thread to parse that Shift-JIS CSV into rows. For zh and ja the parser
' rewrites day-first timestamps to year-first. The list of visible column headers is rewritten in
' the same way, because column visibility is matched by exact header text. Errors raised while
' fetching or parsing are reported in the worker's completion handler.
Imports System.IO
Imports System.Text
Imports com_service

Public Class uctErrorLog

    Private Delegate Sub updateErrorLog_Delegate(ByVal filePath As String)

    ''' <summary>自動調心後表示項目</summary>
    Private visibleColumnList() As String = New String() {"dd/mm/yyyy hh:mm:ss", "ErrorID"}
    Private cmiOutputCsvAddSn As ToolStripMenuItem

    ''' <summary>
    ''' コンストラクタ 
    ''' </summary>
    ''' <param name="_frm">親フォーム</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.frm = _frm
        ' アイドル時の処理を追加
        AddHandler Application.Idle, AddressOf Application_Idle

        ' イベントの追加
        AddHandler Me.dgvErrorLog.CellDoubleClick, AddressOf dgvErrorLog_CellDoubleClick
        ' The click handler is not attached directly; it is passed to eventCommonProc together
        ' with the event arguments and a True flag.
        AddHandler Me.cmiOutputCsv.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf cmiOutputCsv_Click), sender, e, True)

        Me.cmiOutputCsv.Text = My.Resources.COMMON_CMS_OUTPUT_SCV

        cmiOutputCsvAddSn = New ToolStripMenuItem
        cmiOutputCsvAddSn.Text = My.Resources.COMMON_CMS_OUTPUT_CSV_ADD_SN

        ' This second export item is built in code and appended after the menu's existing items,
        ' so its text comes from resources just like the first item.
        Me.cmsErrorLog.Items.Add(cmiOutputCsvAddSn)
        AddHandler cmiOutputCsvAddSn.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf cmiOutputCsvAddSn_Click), sender, e, True)

    End Sub

    ''' <summary>
    ''' エラーログ表示の更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateData()
        Try
            ' A refresh request made while a fetch is already running is dropped, not queued.
            If bgwUpdateData.IsBusy <> True Then
                bgwUpdateData.RunWorkerAsync()
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' データ取得実処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork

        ' DoWork runs on a worker thread, so the configured language is applied here before any
        ' resource strings are read on it.
        Call commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        clearDataGridView()
        Dim helper As clsComServiceHelper = New clsComServiceHelper()
        'コマンド実行
        ' データ取得
        Dim cmdResInfo As clsCmdResInfo
        ' The command name depends on the connected model. The result's resFileName is what the
        ' parser later reads.
        Dim command As String = "FT01012"
        If frm.is72C Then
            command = "FT110spliceerrlog.csv"
        End If
        cmdResInfo = helper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
        ' An exception thrown anywhere in DoWork, here or during parsing, ends up in
        ' RunWorkerCompleted as e.Error.
        Call checkSerialComResult(cmdResInfo)

        'ダウンロードされたバイナリデータをエラーログに設定
        Call updateErrorLog(cmdResInfo.resFileName)

    End Sub

    ''' <summary>
    ''' データ取得完了後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        Try

            ' Application exceptions show their own message; any other exception shows the generic
            ' undefined-error text. Both are also written to the log.
            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    ' アプリケーション例外が発生
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctErrorLog_1")
                ElseIf TypeOf e.Error Is Exception Then
                    ' 予期しない例外が発生
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctErrorLog_2")
                End If
            ElseIf e.Cancelled = True Then
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally

            ' This runs in Finally, so the progress bar started in DoWork stops even after an
            ' error.
            frm.stopProgressBar()

        End Try
    End Sub

    ''' <summary>
    ''' CSV出力(SN無し)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmiOutputCsv_Click(sender As Object, e As EventArgs)

        ' English names put the day first (ddMMyyyyHHmmss); all other languages put the year first
        ' (yyyyMMddHHmmss).
        Dim fileNameHead As String = ""
        If settingInfoAccessHelper.getFixedMainteAppInfo.language = "en" Then
            fileNameHead = "ErrorLog_" & Date.Now.ToString("ddMMyyyyHHmmss") & ".csv"
        Else
            fileNameHead = "ErrorLog_" & Date.Now.ToString("yyyyMMddHHmmss") & ".csv"
        End If
        ' The False argument is the only difference from the with-SN export below, which passes
        ' True.
        commonLogic.OutputCsv(frm, dgvErrorLog, fileNameHead, False)

    End Sub

    ''' <summary>
    ''' CSV出力(SN付き)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmiOutputCsvAddSn_Click(sender As Object, e As EventArgs)
        Dim fileNameHead As String = ""
        If settingInfoAccessHelper.getFixedMainteAppInfo.language = "en" Then
            fileNameHead = "ErrorLog_" & Date.Now.ToString("ddMMyyyyHHmmss") & ".csv"
        Else
            fileNameHead = "ErrorLog_" & Date.Now.ToString("yyyyMMddHHmmss") & ".csv"
        End If
        commonLogic.OutputCsv(frm, dgvErrorLog, fileNameHead, True)
    End Sub

    Private Sub dgvErrorLog_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' The handler uses the first selected row rather than the clicked cell's row, and does
        ' nothing when no row is selected.
        If CType(sender, DataGridView).SelectedRows.Count = 0 Then
            Exit Sub
        End If
        dispDetailForm(frm, CType(sender, DataGridView).SelectedRows(0))
    End Sub

    ''' <summary>
    ''' エラーログの更新処理
    ''' </summary>
    ''' <param name="filePath">エラーログファイルパス</param>
    ''' <remarks></remarks>
    Private Sub updateErrorLog(ByVal filePath As String)


        ' Invokeが必要であればInvokeを使用してメソッドをそのスレッドから呼び出す
        If Me.InvokeRequired Then
            ' Invoke is synchronous, so the worker waits until the grid is built, and a parsing
            ' exception propagates back to DoWork.
            Dim d As New updateErrorLog_Delegate(AddressOf updateErrorLog)
            Me.Invoke(d, New Object() {filePath})
        Else

            ' The grid stays hidden while its columns and rows are rebuilt.
            dgvErrorLog.Visible = False
            dispSplicerErrlogBin(filePath)
            If "zh" = settingInfoAccessHelper.getFixedMainteAppInfo.language _
               OrElse "ja" = settingInfoAccessHelper.getFixedMainteAppInfo.language Then
                ' Must match the header text produced by dispSplicerErrlogBin's reordering, or
                ' setColumnVisible would hide the timestamp column.
                visibleColumnList = {"yyyy/mm/dd hh:mm:ss", "ErrorID"}
            End If
            setColumnVisible(Me.dgvErrorLog, visibleColumnList)
            If dgvErrorLog.Columns.Count > 0 Then
                ' Width 230 overrides the 210 set on every column during parsing.
                dgvErrorLog.Columns(0).Width = 230
            End If
            dgvErrorLog.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' データグリッドビューにスプライサーエラーログのデータを表示
    ''' </summary>
    ''' <param name="filePath">エラーログバイナリデータ</param>
    ''' <remarks></remarks>
    Private Sub dispSplicerErrlogBin(ByVal filePath As String)

        ' A missing result file raises an error that reaches the completion handler as an
        ' unexpected exception.
        If Not File.Exists(filePath) Then
            Throw New ApplicationException
        End If

        ''' 項目数がヘッダ行と一致しない場合は表示しない
        Dim isCountEq As Boolean = True

        '.csvファイルをShift-JISエンコーディングで読み込み
        Using Parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(filePath, Encoding.GetEncoding("Shift-JIS"))
            'フィールドが文字で区切られているとする
            Dim counter As Integer = 0
            Dim columnNumber As Integer = 1
            ' Columns and rows are cleared again here so that each parse starts from an empty
            ' grid.
            dgvErrorLog.Columns.Clear()
            dgvErrorLog.Rows.Clear()

            Parser.Delimiters = New String() {","}
            Dim row As String()
            Dim col As String
            Dim yyyy As String
            Dim mm As String
            Dim dd As String
            Dim hhmmss As String
            Dim yyyy_mm_dd As String
            Do
                row = Parser.ReadFields()
                If row Is Nothing Then
                    Exit Do
                End If
                columnNumber = 1
                ' Drops a leading NUL character so that the length check below sees the real
                ' timestamp.
                If row(0).StartsWith(vbNullChar, StringComparison.Ordinal) Then
                    'If the string starts with a character code of 0x00, delete the character.
                    row(0) = row(0).Substring(1)
                End If
                ' Only lines whose first field is exactly 19 characters, the length of "dd/mm/yyyy
                ' hh:mm:ss", are used; all other lines are skipped without counting.
                If row(0).Length <> 19 Then

                Else
                    ' The first accepted line becomes the header, and each of its fields becomes a
                    ' column.
                    If counter = 0 Then
                        'ヘッダ行の場合
                        For Each col In row
                            If columnNumber = 1 Then

                                If "zh" = settingInfoAccessHelper.getFixedMainteAppInfo.language _
                                    OrElse "ja" = settingInfoAccessHelper.getFixedMainteAppInfo.language Then
                                    ' Reorders the header "dd/mm/yyyy hh:mm:ss": splitting at the
                                    ' space gives "dd/mm/yyyy" and "hh:mm:ss", and splitting at
                                    ' "/" gives dd, mm and yyyy, so the result is "yyyy/mm/dd
                                    ' hh:mm:ss".
                                    yyyy_mm_dd = col.Split(" ")(0)
                                    hhmmss = col.Split(" ")(1)
                                    dd = yyyy_mm_dd.Split("/")(0)
                                    mm = yyyy_mm_dd.Split("/")(1)
                                    yyyy = yyyy_mm_dd.Split("/")(2)
                                    col = yyyy & "/" & mm & "/" & dd & " " & hhmmss
                                End If
                            End If
                            ' Columns are named col1, col2 and so on in file order, while the
                            ' header text comes from the file itself.
                            dgvErrorLog.Columns.Add("col" & columnNumber.ToString, col)
                            dgvErrorLog.Columns("col" & columnNumber.ToString).Width = 210
                            columnNumber += 1
                        Next
                    Else
                        '2行目以降の場合
                        Try

                            ' Data lines with fewer than two fields are skipped.
                            If isCountEq AndAlso 2 > row.Length Then
                                '最後の空行の場合
                                Continue Do
                            ElseIf Not isCountEq AndAlso dgvErrorLog.Columns.Count <> row.Length Then
                                '最後の空行の場合
                                Continue Do
                            End If

                            ' The second field holds the error ID; a line is kept only when that
                            ' field is exactly four characters.
                            If row(1).Length() <> 4 Then
                                '最後の空行の場合
                                Continue Do
                            End If

                            'Add dateformat encode at adding rows
                            If "zh" = settingInfoAccessHelper.getFixedMainteAppInfo.language _
                               OrElse "ja" = settingInfoAccessHelper.getFixedMainteAppInfo.language Then
                                ' Applies the same day-first to year-first reordering to each data
                                ' timestamp, so a value shaped DD/MM/YYYY hh:mm:ss becomes
                                ' YYYY/MM/DD hh:mm:ss.
                                yyyy_mm_dd = row(0).Split(" ")(0)
                                hhmmss = row(0).Split(" ")(1)
                                dd = yyyy_mm_dd.Split("/")(0)
                                mm = yyyy_mm_dd.Split("/")(1)
                                yyyy = yyyy_mm_dd.Split("/")(2)
                                row(0) = yyyy & "/" & mm & "/" & dd & " " & hhmmss
                            End If

                            dgvErrorLog.Rows.Add(row)
                        Catch ex As Exception
                            ' Any failure while splitting or adding this line skips only that
                            ' line, and counter is not incremented.
                            Continue Do
                        End Try
                    End If
                    ' counter is incremented only for the header and for added rows; its sole use
                    ' is to tell the header apart.
                    counter += 1
                End If
            Loop Until Parser.EndOfData

        End Using

    End Sub


    ''' <summary>
    ''' データグリッドビューを消去
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearDataGridView()
        ' Called from DoWork, so the clearing is marshalled onto the UI thread.
        If Me.InvokeRequired Then
            Dim d As New Windows.Forms.MethodInvoker(AddressOf clearDataGridView)
            Me.Invoke(d)
        Else
            dgvErrorLog.Columns.Clear()
            dgvErrorLog.Rows.Clear()
        End If
    End Sub

    Private Sub dispDetailForm(ByVal frm As frmMainteApp, ByVal row As DataGridViewRow)
        Try
            'カラムの2番目(index);1にIDが入っている
            Dim errorId As String = row.Cells(1).Value.ToString()

            ' The generic lookup result assigned here is overwritten by the model-specific branch
            ' below.
            Dim cmdLogic As New clsCommonLogic
            'メッセージリソースIDの取得
            Dim rc As String() = cmdLogic.getCommandErrorMessage(errorId)
            Dim errMessage As String = ""
            Dim logic As clsFusionSplicerTypeLogic = New clsFusionSplicerTypeLogic
            If frm.is72M Then
                rc = cmdLogic.getCommandErrorMessage_t72m(errorId)
            ElseIf frm.is502S Then
                rc = cmdLogic.getCommandErrorMessage_t502s(errorId)
            ElseIf frm.is72CMinimal Then
                rc = cmdLogic.getCommandErrorMessage_t72c(errorId)
            ElseIf frm.isZ2CPlus Then
                rc = cmdLogic.getCommandErrorMessage_t72c(errorId)
            Else
                rc = cmdLogic.getCommandErrorMessage(errorId)
            End If

            ' An empty title gives an empty message. Otherwise, with rc = {"A","B"} and ID "0123",
            ' the text is "A (Error No.0123)", a line break, then "B".
            If rc(0) = "" Then
                errMessage = ""
            Else


                errMessage = rc(0) & " (Error No." & errorId & ")" & vbCrLf & rc(1)
            End If

            Dim errorLogDetaiWindow As New frmErrorLogDetail()

            ' The detail window opens without blocking and receives the timestamp text from cell
            ' 0.
            errorLogDetaiWindow.setParameter(row.Cells(0).Value.ToString, errMessage)
            errorLogDetaiWindow.Show()


        Catch ex As Exception
            ' A failure such as an empty ID cell is only logged, and no window opens.
            pbLogWriter.writeError(ex)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' 表示項目以外の列を非表示にする
    ''' </summary>
    ''' <param name="dgv">データグリッドビュー</param>
    ''' <param name="visibleList">表示項目</param>
    ''' <remarks></remarks>
    Private Sub setColumnVisible(ByVal dgv As DataGridView, ByVal visibleList As String())
        ' Columns are only ever hidden, never re-shown. This works because each load recreates
        ' every column as visible.
        Dim column As DataGridViewColumn
        For Each column In dgv.Columns
            If Not visibleList.Contains(column.HeaderText) Then
                column.Visible = False
            End If
        Next
    End Sub

End Class
