Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports common.clsCommon
Imports common.clsCommonConst
Imports common.clsCommonManager
Imports MainteApp.clsConnectionHistoryLogic
Imports MainteApp.modConnectionHistoryConstants
Imports common

Public Class frmConnectionHistoryDetail_T72M

    ''' <summary>
    ''' Child image form: Nothing until the first button click, and set back to Nothing when it
    ''' closes, so at most one instance is kept.
    ''' </summary>
    Private imagefrm As frmConnectionHistoryDetailImage_T72M = Nothing
    ''' <summary>
    ''' Shared by setDisplayInfo, the worker thread and the child form: it holds the data list, the
    ''' image count and the image info list built by the worker.
    ''' </summary>
    Private conHistory As clsConnectionHistoryLogic = New clsConnectionHistoryLogic
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = My.Resources.SPLICEDATA_FRM_DETAIL
        btnImage.Text = My.Resources.SPLICEDATA_BTN_IMAGE
        ' Stays disabled until the worker finishes normally with a positive image count.
        btnImage.Enabled = False
        ' BackgroundWorkerに進捗報告とキャンセルを許可する
        bgwUpdateData.WorkerReportsProgress = True
        ' Cancellation support is needed for CancelAsync in FormClosing; the worker object is also
        ' passed into the logic methods.
        bgwUpdateData.WorkerSupportsCancellation = True
    End Sub

    ''' <summary>
    ''' 表示するデータをフィールドに設定します。
    ''' </summary>
    ''' <param name="dispSpliceData">表示するデータ</param>
    ''' <param name="saveNandOrSD">保存場所 0=nand、1=SD</param>
    Public Sub setDisplayInfo(dispSpliceData As List(Of String()), saveNandOrSD As Integer)
        'オブジェクト変数にCLASSオブジェクト(displayDataList)をSet文を使わないで代入すると変数の参照コピーが行われる(変数と元の変数が同じインスタンスを参照するようになる)
        'http://dobon.net/vb/dotnet/beginner/equal.html
        'CLASS変数も代入(値コピー)したい場合, Dictionary間の場合と同じ要領でCLONEを使えばよい
        conHistory.displayDataList = dispSpliceData
        conHistory.csvSaveNandOrSD = saveNandOrSD

        '表示初期化
        clearDataGridView()

        'イメージファイル情報リスト初期化
        conHistory.imageFileInfoListClear()

        Dim colIndex As Integer = 0
        Dim row As DataGridViewRow = Nothing

        'データグリッドビューにヘッダー設定
        colIndex = dgvConnectionHistory.Columns.Add("spliceData", "Splice Data")
        ' The loop runs for loopCnt 0 and 1, adding Data1 and Data2, then stops at 2. The grid
        ' therefore has four columns (Splice Data, Data1, Data2, Unit), matching cell indexes 0 to
        ' 3 used below.
        Dim loopCnt As Integer = 0
        Do
            colIndex = dgvConnectionHistory.Columns.Add("data" & CStr(loopCnt + 1), "Data" & CStr(loopCnt + 1))
            loopCnt = loopCnt + 1
        Loop While loopCnt <= 1
        colIndex = dgvConnectionHistory.Columns.Add("unit", "Unit")

        '各部の名称が入ったLine[0]と各部の値が入ったLine[1]
        If (IsNothing(conHistory.displayDataList)) OrElse _
            (conHistory.displayDataList.Count - 1) < 2 Then
            '表示可能な変数がみつかりません
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(3)")
        End If

        '各部の名称が入ったLine[0]
        Dim arrVarNames As String() = conHistory.displayDataList.Item(0)
        Dim strCsvImageSheet As String
        '各部の値が入ったLine[1]
        Dim arrVarDatas As String() = conHistory.displayDataList.Item(1)
        ' The third and fourth lines fill the Data1 and Data2 columns. The third line also
        ' supplies the date at index 2 and the image count.
        Dim arrLine3 As String() = conHistory.displayDataList.Item(2)
        Dim arrLine4 As String() = conHistory.displayDataList.Item(3)

        '日付
        Me.lblDate.Text = arrLine3(2)

        '各部の名称が入ったLine[0]からスプライス名称を取り出し、列名とする
        For loopCnt = 1 To arrVarNames.Length - 1

            ' Index 0 is never shown. Indexes 3–9 and 42–45 go to the second grid instead. For
            ' example, 50 names give rows for indexes 1, 2, 10–41 and 46–49. An index missing from
            ' any of the three value arrays is logged and rethrown as "splice data(4)".
            Try

                'Command offは不要な行を入れず
                '2 MCU_Status
                '3 Command_Switch
                '4 Actuator
                '5 Mode
                '6 Mode1
                '7 Mode_Status
                '8 Memory_Status
                '9 Cycle time(1~n)

                '42 Total Power ONタイム
                '43 First_operating
                '44 Second_operating  (SerialNoが2,3,4,5,6)
                '45  Total Exposure Time
                If (loopCnt >= 3 And loopCnt <= 9) OrElse _
                   (loopCnt >= 42 And loopCnt <= 45) Then
                Else
                    ' CreateCells builds cells from the grid's current columns, so each row has
                    ' the four cells set below.
                    row = New DataGridViewRow
                    '行を作成する
                    row.CreateCells(Me.dgvConnectionHistory)
                    'row.Cells[0]
                    row.Cells.Item(0).Value = arrVarNames(loopCnt)
                    'row.Cells[1]
                    row.Cells.Item(1).Value = arrLine3(loopCnt)
                    'row.Cells[2]
                    row.Cells.Item(2).Value = arrLine4(loopCnt)
                    'row.Cells[3]
                    row.Cells.Item(3).Value = arrVarDatas(loopCnt)
                    '行を追加する
                    Me.dgvConnectionHistory.Rows.Add(row)
                End If
            Catch ex As Exception
                'An error occurred while using the method of VB .Net
                pbLogWriter.writeError(ex)
                '表示可能な変数がみつかりません
                Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(4)")
            End Try
        Next

        Try
            With dgvConnectionHistory2

                'Command off の項目
                '3 Command_Switch
                '4 Actuator
                '5 Mode
                '6 Mode1
                '7 Mode_Status
                '8 Memory_Status
                '9 Cycle time(1~n)

                '42 Total Power ONタイム
                '43 First_operating
                '44 Second_operating  (SerialNoが2,3,4,5,6)
                '45  Total Exposure Time
                Dim cntCmdSkip As Boolean = False
                ' 42–45 are added only when the names array reaches index 45 (length 46 or more).
                ' This keeps the column count and the cell writes in step. Columns 3–9 are always
                ' added, so a names array shorter than 10 fails and is reported as "splice
                ' data(4)".
                If arrVarNames.Length - 1 >= 45 Then
                    cntCmdSkip = True
                End If

                '列を追加する
                For loopCol As Integer = 3 To 9
                    ' The item name serves as both the column name and its header text.
                    colIndex = .Columns.Add(arrVarNames(loopCol), arrVarNames(loopCol))
                Next
                If cntCmdSkip Then
                    '列を追加する
                    For loopCol As Integer = 42 To 45
                        colIndex = .Columns.Add(arrVarNames(loopCol), arrVarNames(loopCol))
                    Next
                End If

                row = New DataGridViewRow
                '行を作成する
                row.CreateCells(Me.dgvConnectionHistory2)

                ' colIndex restarts at 0, so cells fill in the order the columns were added: 7, or
                ' 11 when the 42–45 block is present.
                colIndex = 0
                '値を設定
                For loopCol As Integer = 3 To 9
                    row.Cells.Item(colIndex).Value = arrVarDatas(loopCol)
                    colIndex = colIndex + 1
                Next
                If cntCmdSkip Then
                    '値を設定
                    For loopCol As Integer = 42 To 45
                        row.Cells.Item(colIndex).Value = arrVarDatas(loopCol)
                        colIndex = colIndex + 1
                    Next
                End If

                '背景色をグレーにする
                row.DefaultCellStyle.BackColor = Color.LightGray
                '行を追加する
                .Rows.Add(row)

                '3行目以降を追加する
                For loopRow As Integer = 0 To conHistory.displayDataList.Count - 2 - 1
                    row = New DataGridViewRow
                    '行を作成する
                    row.CreateCells(Me.dgvConnectionHistory2)

                    colIndex = 0
                    '値を設定
                    For loopCol As Integer = 3 To 9
                        row.Cells.Item(colIndex).Value = conHistory.displayDataList.Item(2 + loopRow)(loopCol)
                        colIndex = colIndex + 1
                    Next
                    If cntCmdSkip Then
                        '値を設定
                        For loopCol As Integer = 42 To 45
                            row.Cells.Item(colIndex).Value = conHistory.displayDataList.Item(2 + loopRow)(loopCol)
                            colIndex = colIndex + 1
                        Next
                    End If
                    '行を追加する
                    .Rows.Add(row)
                Next

            End With
        Catch ex As Exception
            'An error occurred while using the method of VB .Net
            pbLogWriter.writeError(ex)
            '表示可能な変数がみつかりません
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(4)")
        End Try

        ' Sorting is enabled on every column of both grids. Only the first grid autosizes its
        ' columns; both autosize rows before fitRowsToFont is applied.
        With Me.dgvConnectionHistory
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.Automatic
            Next column
            .Font = New System.Drawing.Font("メイリオ", 7)
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            fitRowsToFont(Me.dgvConnectionHistory)
        End With
        With Me.dgvConnectionHistory2
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.Automatic
            Next column
            .Font = New System.Drawing.Font("メイリオ", 7)
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            fitRowsToFont(Me.dgvConnectionHistory2)
        End With

        '画像ファイルがある場合
        strCsvImageSheet = "0"
        '画像シート
        strCsvImageSheet = arrLine3(CSV_POSITION_INDEX_IMAGE_T72M)

        ' TryParse writes straight into conHistory.csvImageSheet. A non-numeric field is set to 0
        ' explicitly, so no worker starts.
        If Integer.TryParse(strCsvImageSheet, conHistory.csvImageSheet) = False Then
            '画像数が数値でない場合
            conHistory.csvImageSheet = 0
        End If
        ' If a previous run is still busy, no new run starts and the running one continues.
        If conHistory.csvImageSheet > 0 Then
            If bgwUpdateData.IsBusy <> True Then
                '非同期実行開始
                bgwUpdateData.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 非同期処理実行
    ''' </summary>
    Private Sub bgwUpdateData_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork

        ' Runs on the worker thread. Each logic step returns False to end the work early, which
        ' the comments treat as cancellation; later steps then do not run.
        Dim imageFileList As List(Of String)
        Dim worker As BackgroundWorker = DirectCast(sender, BackgroundWorker)
        'イメージファイル情報リスト初期化
        conHistory.imageFileInfoListClear()

        'イメージファイル名リスト
        imageFileList = New List(Of String)

        'ファイル一覧取得
        If conHistory.getImageFileList(worker, e, imageFileList, Me.lblDate.Text) = False Then
            'キャンセル時
            Exit Sub
        End If

        ' With no files found, the run ends without error. The completion handler then sees a
        ' normal finish and still enables the button when the image count is positive.
        If imageFileList Is Nothing OrElse imageFileList.Count = 0 Then
            pbLogWriter.writeDebug("bgwUpdateData_DoWork skip. imageFileList.Count=0")
            Exit Sub
        End If

        'イメージファイル取得(base64)
        If conHistory.getImageFiles(worker, e, imageFileList) = False Then
            'キャンセル時
            Exit Sub
        End If

        'イメージファイルinfoリスト作成
        If conHistory.createImageFileInfoList(worker, e, imageFileList) = False Then
            'キャンセル時
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' 非同期処理完了 イメージファイルが表示可能なら実行ボタン表示
    ''' </summary>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted

        ' Errors thrown in DoWork arrive here in e.Error. A clsMainteAppException shows its own
        ' message, and any other exception shows the generic undefined-error text. On cancellation
        ' the button keeps the disabled state set by clearDataGridView.
        Try

            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    pbLogWriter.writeError(e.Error)
                    'エラーの時アプリケーション強制終了
                    showErrMsgbox(Me, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                ElseIf TypeOf e.Error Is Exception Then
                    pbLogWriter.writeError(e.Error)
                    'エラーの時アプリケーション強制終了
                    showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                End If
            ElseIf e.Cancelled Then
                'キャンセルボタンが押された時
                '処理完了
            Else
                '正常完了時
                If conHistory.csvImageSheet > 0 Then
                    'イメージデータボタン表示
                    btnImage.Enabled = True
                Else
                    ' Reached only when the image count is 0 or less, keeping the button
                    ' consistent with the count.
                    btnImage.Enabled = False
                End If
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            'エラーの時アプリケーション強制終了
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' 終了時、バックグラウンドスレッドが動作中ならキャンセル
    ''' </summary>
    Private Sub frmConnectionHistoryDetail_T7M_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' CancelAsync only requests cancellation, and the form closes without waiting. The logic
        ' methods receive the worker and e, and the early-return checks in DoWork treat a False
        ' result as cancellation.
        Try
            'バックグラウンドスレッドが動作中ならキャンセル
            If bgwUpdateData.IsBusy = True Then
                'バックグラウンドスレッドをキャンセル終了
                bgwUpdateData.CancelAsync()
            End If

            'イメージフォームの非表示と破棄
            disposeImageForm()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            'エラーの時アプリケーション強制終了
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' イメージ表示ボタン押下時
    ''' </summary>
    Private Sub btnImage_Click(sender As System.Object, e As System.EventArgs) Handles btnImage.Click

        ' Any failure opening the image form is logged and shown instead of escaping the click
        ' handler.
        Try
            '詳細画像を別画面表示する
            Call detailImageShow()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            'エラーの時アプリケーション強制終了
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' Custom comparison for the second grid. A non-numeric value sorts by the direction-dependent
    ''' order value. For example, in ascending order, "abc" against "3" gives -1. Two numbers
    ''' compare by difference: 2.5 against 3 gives -1, 3 against 2.5 gives 1. Equal numbers give 1,
    ''' never 0.
    ''' </summary>
    Private Sub dgvConnectionHistory2_SortCompare(sender As Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvConnectionHistory2.SortCompare
        Try
            Dim order As Integer = 0
            If dgvConnectionHistory2.SortOrder = SortOrder.Ascending Then
                order = -1
            Else
                order = 1
            End If

            Dim val1str As String = ""
            Dim val2str As String = ""
            If (e.CellValue1 IsNot Nothing) Then
                val1str = e.CellValue1.ToString()
            End If
            If (e.CellValue2 IsNot Nothing) Then
                val2str = e.CellValue2.ToString()
            End If

            Dim val1double As Double = 0.0
            Dim val2double As Double = 0.0
            If Double.TryParse(val1str, val1double) = False Then
                e.SortResult = order
            ElseIf Double.TryParse(val2str, val2double) = False Then
                e.SortResult = order * -1
            ElseIf (val1double - val2double) < 0 Then
                e.SortResult = -1
            Else
                e.SortResult = 1
            End If

            e.Handled = True
        Catch ex As Exception
            'データグリッドビューの固定項目はスルーしとく
            '通常のソートを実行する
            pbLogWriter.writeError(ex)
            ' Leaving Handled False makes the grid fall back to its default comparison for this
            ' pair.
            e.Handled = False
        End Try
    End Sub

    Private Sub clearDataGridView()
        ' Marshals to the UI thread through Invoke when called from another thread. Controls must
        ' only be changed on the thread that created them.
        If Me.InvokeRequired Then
            'スレッドセーフに呼び出す
            Dim d As New MethodInvoker(AddressOf Me.clearDataGridView)
            Me.Invoke(d)
        Else
            ' Columns are cleared as well as rows, so each setDisplayInfo call rebuilds headers
            ' without duplicating them.
            dgvConnectionHistory.Columns.Clear()
            dgvConnectionHistory.Rows.Clear()
            dgvConnectionHistory2.Columns.Clear()
            dgvConnectionHistory2.Rows.Clear()
            btnImage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 詳細画像を別画面表示する
    ''' </summary>
    Private Sub detailImageShow()
        ' Image info is passed only when the child is created. An open child keeps the info from
        ' its first opening, even after setDisplayInfo loads another record, until it is closed.
        If imagefrm Is Nothing Then
            '初回
            '画像表示form
            imagefrm = New frmConnectionHistoryDetailImage_T72M
            ' 画像Formクローズ時のイベントハンドラに追加
            AddHandler imagefrm.FormClosed, New FormClosedEventHandler(AddressOf FormClosed_imagefrm)
            imagefrm.setDisplayInfo(conHistory.imageFileInfoList, Me.lblDate.Text, conHistory.csvImageSheet)
            imagefrm.Show()
        Else
            '2回目以降
            imagefrm.Show()
        End If

    End Sub

    ''' <summary>
    ''' 子フォームのイメージフォームが閉じた時のイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>操作画面のイメージフォームのインスタンスをNULLにする</remarks>
    Private Sub FormClosed_imagefrm(sender As Object, e As FormClosedEventArgs)
        ' Runs when the user closes the child directly, not only through disposeImageForm.
        imagefrm = Nothing
    End Sub

    ''' <summary>
    ''' 子フォームが表示されていれば、非表示にしてインスタンスを破棄する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub disposeImageForm()
        ' Close raises FormClosed, which already sets imagefrm to Nothing. The assignment below
        ' repeats that reset in this method.
        If IsNothing(imagefrm) = False Then
            '閉じる
            imagefrm.Close()
            imagefrm = Nothing
        End If
    End Sub

End Class
