' Implements a maintenance screen that downloads a device's splice capture image history, lists it
' in a ListView, previews a selected image and copies checked files to a folder the user picks. A
' BackgroundWorker first lists and downloads every image file into the local temp folder
' (getImageFiles), then hands the resulting ImageHistoryInfo list to updateImageHistory, which
' marshals onto the UI thread to build thumbnails and list items. connectedFiles then pairs each
' "x" image with its "y" counterpart by storing each partner's path in a hidden fourth sub-item.
' That hidden path is what previewImage and the check-synchronising handler rely on.
' ReportProgress values are used as stage codes rather than percentages.
Option Explicit On

Imports com_service
Imports common
Imports common.commonConst
Imports common.commonMainteApp
Imports modBillion
Imports remote_service
Imports remote_service.clsCmdInfoConst
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Public Class uctImageHistory_T72M
    Inherits uctBase

    ''' <summary>
    ''' One downloaded image: fileName is the full local path in the temp folder, fileSize comes
    ''' from the server listing, and creationTime is parsed from the file name or set to
    ''' DateTime.MaxValue when the name cannot be parsed.
    ''' </summary>
    Private Class ImageHistoryInfo
        '-------------------------------------------------------------------------------
        ' local constant declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' local structure declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' local enumerated type declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' local variable declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' property procedures
        '-------------------------------------------------------------------------------
        Private _fileName As String
        ''' <summary>
        ''' Filled from the size field of the listing line, so a value past Integer range would fail
        ''' in Convert.ToInt32 before reaching here.
        ''' </summary>
        Private _fileSize As Integer
        ''' <summary>
        ''' DateTime.MaxValue acts as the "unknown date" marker that updateImageHistory shows as
        ''' "-/-/- -:-:-".
        ''' </summary>
        Private _creationTime As System.DateTime
#Region "fileName"
        Public Property fileName() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                _fileName = value
            End Set
        End Property
#End Region
#Region "fileSize"
        Public Property fileSize() As Integer
            Get
                Return _fileSize
            End Get
            Set(ByVal value As Integer)
                _fileSize = value
            End Set
        End Property
#End Region
#Region "creationTime"
        Public Property creationTime() As System.DateTime
            Get
                Return _creationTime
            End Get
            Set(ByVal value As System.DateTime)
                _creationTime = value
            End Set
        End Property
#End Region

        '-------------------------------------------------------------------------------
        ' constractor
        '-------------------------------------------------------------------------------
        Public Sub New()
            ' Defaults give an empty path, zero size and DateTime's default value until
            ' getImageFiles fills them in.
            fileName = ""
            fileSize = 0
            creationTime = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' ListView sorter: the column to compare and the sort direction are kept between calls, so
    ''' assigning Column again for the same column flips the direction. When ColumnModes is set, the
    ''' comparison mode is taken per column from that array and overrides Mode on every compare.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        '-------------------------------------------------------------------------------
        ' local constant declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' local structure declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' local enumerated type declarations
        '-------------------------------------------------------------------------------
        Public Enum ComparerMode
            ''' <summary>
            ''' Selects plain text comparison of the sub-item text.
            ''' </summary>
            [String]
            [Integer]
            [DateTime]
        End Enum
        '-------------------------------------------------------------------------------
        ' local variable declarations
        '-------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------
        ' property procedures
        '-------------------------------------------------------------------------------
        Private _column As Integer         'ソート対象列
        ''' <summary>
        ''' Ascending and Descending set the result sign; None makes every pair compare equal.
        ''' </summary>
        Private _order As SortOrder     '順番
        Private _mode As ComparerMode  '比較モード
        ''' <summary>
        ''' Indexed by column number; init assigns one entry per visible column.
        ''' </summary>
        Private _columnModes As ComparerMode()

        ''' <summary>
        ''' A click on the column already being sorted reverses the direction; a click on a new
        ''' column keeps the current direction and only switches the column.
        ''' </summary>
        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal Value As Integer)
                ' With None the order is left as None, so repeated clicks on the same column do
                ' not start sorting.
                If _column = Value Then
                    'これまでと同じ列ならOrder（ソート順）を反対にする
                    If _order = SortOrder.Ascending Then
                        _order = SortOrder.Descending
                    ElseIf _order = SortOrder.Descending Then
                        _order = SortOrder.Ascending
                    End If
                End If
                _column = Value
            End Set
        End Property
        Public Property Order() As SortOrder
            Get
                Return _order
            End Get
            Set(ByVal Value As SortOrder)
                _order = Value
            End Set
        End Property
        Public Property Mode() As ComparerMode
            Get
                Return _mode
            End Get
            Set(ByVal Value As ComparerMode)
                _mode = Value
            End Set
        End Property
        Public WriteOnly Property ColumnModes() As ComparerMode()
            Set(ByVal Value As ComparerMode())
                _columnModes = Value
            End Set
        End Property

        '-------------------------------------------------------------------------------
        ' constractor
        '-------------------------------------------------------------------------------
        Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
            ' Lets a caller fix column, direction and mode in one step; ColumnModes stays unset,
            ' so Mode is used as given.
            _column = col
            _order = ord
            _mode = cmod
        End Sub
        ''' <summary>
        ''' Defaults to the first column, ascending, compared as text.
        ''' </summary>
        Public Sub New()
            _column = 0
            _order = SortOrder.Ascending
            _mode = ComparerMode.String
        End Sub

        '-------------------------------------------------------------------------------
        ' public method declarations
        '-------------------------------------------------------------------------------
        Public Function Compare( _
                ByVal x As Object, _
                ByVal y As Object) As Integer Implements IComparer.Compare
            ' Both arguments are taken to be ListViewItem, as the ListView passes when this object
            ' is its ListViewItemSorter.
            Dim result As Integer = 0
            Dim itemx As ListViewItem = CType(x, ListViewItem)
            Dim itemy As ListViewItem = CType(y, ListViewItem)

            ' The per-column mode is copied into _mode, so after a compare the Mode property
            ' reports the mode of the last sorted column.
            If Not _columnModes Is Nothing And _columnModes.Length > _column Then
                _mode = _columnModes(_column)
            End If

            ' モードに応じた処理（ソート実処理）
            Select Case _mode
                Case ComparerMode.String
                    ' String.Compare here uses the current culture; init sets all three columns to
                    ' this mode, so size and creation time sort by their displayed text.
                    result = [String].Compare(itemx.SubItems(_column).Text, _
                                            itemy.SubItems(_column).Text)
                Case ComparerMode.Integer
                    ' Integer mode needs sub-item text that Integer.Parse accepts; the difference
                    ' of the two values is used directly as the result sign.
                    result = Integer.Parse(itemx.SubItems(_column).Text) - _
                            Integer.Parse(itemy.SubItems(_column).Text)
                Case ComparerMode.DateTime
                    ' DateTime mode parses the displayed text with the current culture.
                    result = DateTime.Compare(DateTime.Parse(itemx.SubItems(_column).Text), _
                                            DateTime.Parse(itemy.SubItems(_column).Text))
            End Select

            ' 降順の場合（結果の正負を逆にする）
            If _order = SortOrder.Descending Then
                ' Descending negates the result, so the same comparison serves both directions.
                result = -result
            Else
                If _order = SortOrder.None Then
                    ' None reports every pair as equal, leaving order to the ListView's sort.
                    result = 0
                End If
            End If

            Return result
        End Function
    End Class
    '-------------------------------------------------------------------------------
    ' local constant declarations
    '-------------------------------------------------------------------------------
    'ディスプレイ
    Private Const IMG_ICON_KEY As String = "icon"
    '判別
    Private Const JUD_X As String = "x"
    ''' <summary>
    ''' judXY returns these keys for the two halves of an image pair: names whose third part starts
    ''' with "x." or "y.".
    ''' </summary>
    Private Const JUD_Y As String = "y"
    '-------------------------------------------------------------------------------
    ' local structure declarations
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' local enumerated type declarations
    '-------------------------------------------------------------------------------
    Enum PRGRESS_PER As Integer
        ''' <summary>
        ''' Stage codes passed to ReportProgress and switched on in bgwUpdateData_ProgressChanged;
        ''' IMGHT_FLGET is reported once before downloading and again after each file.
        ''' </summary>
        START = 5
        IMGHT_FLGET = 10
        IMGHT_DSIP = 30
        END_END = 100
    End Enum
    '-------------------------------------------------------------------------------
    ' local variable declarations
    '-------------------------------------------------------------------------------
    Private DisplayImageProgressIndex As Integer = 0
    ''' <summary>
    ''' Written by getImageFiles on the worker thread and read by the progress handler on the UI
    ''' thread to build the "X of Y" label: ListCount is the total number of files, Index the number
    ''' downloaded so far.
    ''' </summary>
    Private DisplayImageProgressListCount As Integer = 0
    ''' <summary>
    ''' Kept as a field so the column-click handler can change the sort column on the same instance
    ''' the ListView uses.
    ''' </summary>
    Private listViewItemSorter As ListViewItemComparer
    '-------------------------------------------------------------------------------
    ' property procedures
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' constractor
    '-------------------------------------------------------------------------------
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent 呼び出しの後で初期化を追加します。
        frm = _frm

        ' init registers handlers and builds columns, so it runs after InitializeComponent has
        ' created the controls and after frm is set.
        init()
    End Sub

    '-------------------------------------------------------------------------------
    ' public method declarations
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' internal method declarations
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' protected method declarations
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' private method declarations
    '-------------------------------------------------------------------------------
#Region "event"
    ''' <summary>
    ''' Runs on the worker thread: sets the display culture, starts the form's progress bar,
    ''' downloads the files, then fills the list; cancellation is checked between the two stages so
    ''' a cancelled download never reaches the list update.
    ''' </summary>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgwUpdateData.DoWork
        'プロセス中に表示するメッセージの設定
        Dim worker As BackgroundWorker
        worker = CType(sender, BackgroundWorker)

        ' The culture is set on the worker thread, so resource strings and formatting used here
        ' follow the configured language.
        Call commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)
        Call frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        ' START hides the download counter label before the counters are reset for this run.
        worker.ReportProgress(PRGRESS_PER.START)
        ' The counters are reset for each run because getImageFiles only adds to them.
        DisplayImageProgressListCount = 0
        DisplayImageProgressIndex = 0

        'イメージヒストリをサーバーから取得、各元ファイルの情報
        Dim imageFiles As List(Of ImageHistoryInfo) = Nothing
        'サーバーから取得した元ファイルをコピーし、画像データからサムネイル作成しListView に表示させる
        imageFiles = getImageFiles(e, worker)

        'キャンセルされたか調べる
        If worker.CancellationPending Then
            ' Setting e.Cancel makes RunWorkerCompleted see Cancelled and only log it.
            e.Cancel = True
            Return
        End If
        ' IMGHT_DSIP hides the counter label before the list is rebuilt.
        worker.ReportProgress(PRGRESS_PER.IMGHT_DSIP)
        ' Runs the UI work through Invoke, so this call waits until the list is fully rebuilt or
        ' cancelled.
        updateImageHistory(imageFiles, worker)

        'キャンセルされたか調べる
        If worker.CancellationPending Then
            e.Cancel = True
        Else
            worker.ReportProgress(PRGRESS_PER.END_END)
        End If
    End Sub

    ' プロセス中の処理
    Private Sub bgwUpdateData_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgwUpdateData.ProgressChanged

        Try
            ' The "percentage" is one of the PRGRESS_PER codes, not a real percentage.
            Dim status As Integer = e.ProgressPercentage
            Select Case status
                Case PRGRESS_PER.START
                    lblProgressImg.Visible = False

                Case PRGRESS_PER.IMGHT_FLGET
                    ' The resource text has its "X" replaced by the downloaded count and its "Y"
                    ' by the total, for example 3 and 12 give "3 … 12".
                    lblProgressImg.Visible = True
                    'Index/ListCountをステータスバーに表示する
                    Dim str As String = My.Resources.APPLICATION_LBL_UPLOADING_FLGET.Replace("X", CStr(DisplayImageProgressIndex)).Replace("Y", CStr(DisplayImageProgressListCount))
                    ' The counters are read at the time this event is handled, so they can already
                    ' be ahead of the report that raised it.
                    lblProgressImg.Text = str

                Case PRGRESS_PER.IMGHT_DSIP
                    lblProgressImg.Visible = False

                Case PRGRESS_PER.END_END
            End Select

        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
        End Try
    End Sub

    ' プロセス終了後の処理
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bgwUpdateData.RunWorkerCompleted

        ' Errors thrown inside DoWork arrive here through e.Error rather than as exceptions.
        Try
            ' A clsMainteAppException shows its own message; any other exception shows the generic
            ' undefined-error text.
            If e.Error IsNot Nothing Then
                ' The string argument identifies this call site in the error dialog.
                If TypeOf e.Error Is clsMainteAppException Then
                    Call pbLogWriter.writeError(e.Error)
                    Call common.modUtil.showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctImageHistory_T72M_1")
                ElseIf TypeOf e.Error Is Exception Then
                    Call pbLogWriter.writeError(e.Error)
                    Call common.modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctImageHistory_T72M_2")
                End If
            ElseIf e.Cancelled Then
                Call pbLogWriter.writeInfomation("Cancelled")
            End If
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
        Finally
            ' In Finally, the progress bar started in DoWork is stopped whether the run succeeded,
            ' failed or was cancelled.
            Call frm.stopProgressBar()
        End Try
    End Sub

    'ListViewのItemクリック
    Private Sub lsvImageList_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Wired in init through eventCommonProc rather than a Handles clause.
        Try
            ' Activation can occur with no selection; previewImage reads SelectedItems(0) and
            ' needs at least one.
            If lsvImageList.SelectedIndices.Count = 0 Then
                Return
            End If
            '選択されたItemをプレビュー領域に表示する
            Call previewImage()
        Catch ex2 As clsMainteAppException
            Call pbLogWriter.writeError(ex2)
            Call common.modUtil.showErrMsgbox(frm, ex2.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex2, "uctImageHistory_T72M_3")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72M_4")
        End Try
    End Sub

    'ファイルまとめボタンイベント
    Private Sub btnSaveFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button's text doubles as its state: the save caption means selection mode is on and
        ' this click saves, any other caption means this click enters selection mode.
        If btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE Then
            ' With no checked items the click only leaves selection mode.
            If lsvImageList.CheckedItems.Count > 0 Then
                'チェックされているアイテムを選択し、保存を実行する
                Call SaveCheckFiles()
            End If
            'チェックボックス非表示
            lsvImageList.CheckBoxes = False
            'すべてチェックUI非表示
            CheckBoxAll.Visible = False
            CheckBoxAll.Checked = False
            'ボタンテキストの変更
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT
        Else
            '表示されているアイテムをすべてチェック解除する
            For Each item As ListViewItem In lsvImageList.Items
                ' Clearing the checks first means the new selection starts empty; each change
                ' raises ItemChecked and its partner synchronisation.
                item.Checked = False
            Next

            ' Checkboxes are shown only while in selection mode.
            lsvImageList.CheckBoxes = True 'チェックボックス表示
            'すべてチェックUI表示
            CheckBoxAll.Visible = True
            'ボタンテキストの変更
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE
        End If
    End Sub

    'comboBox表示変更
    Private Sub cmbSelectView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectView.SelectedIndexChanged
        Try
            ' Index 0 is the large-icon view; any other index is the details view.
            Call changeViewOfListView(cmbSelectView.SelectedIndex)
        Catch ex2 As clsMainteAppException
            Call pbLogWriter.writeError(ex2)
            Call common.modUtil.showErrMsgbox(frm, ex2.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex2, "uctImageHistory_T72M_5")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72M_6")
        End Try
    End Sub

    'ListViewのColumnヘッダー押下イベント
    Private Sub lsvImageList_ColumnClick(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
            Handles lsvImageList.ColumnClick
        Try
            ' Setting Column on the shared sorter flips the direction when the same header is
            ' clicked twice; Sort then reorders using the sorter.
            listViewItemSorter.Column = e.Column
            lsvImageList.Sort()
        Catch ex2 As clsMainteAppException
            Call pbLogWriter.writeError(ex2)
            Call common.modUtil.showErrMsgbox(frm, ex2.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex2, "uctImageHistory_T72M_7")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72M_8")
        End Try
    End Sub

    'ListViewのチェックボックスが変更された場合に、片方のファイルに紐ずいているファイルも検索し、チェックの整合性をとる
    Private Sub connectedCheckItem(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.ItemCheckedEventArgs) _
            Handles lsvImageList.ItemChecked
        ' Each check change is mirrored onto the item paired with it by connectedFiles.
        Try
            'チェック変更されたItemを検索し、紐づくItemのチェックボックスを変更する
            Call changeCheckConnectFile(e.Item.Index, e.Item.Checked)
        Catch ex2 As clsMainteAppException
            Call pbLogWriter.writeError(ex2)
            Call common.modUtil.showErrMsgbox(frm, ex2.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex2, "uctImageHistory_T72M_9")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72M_10")
        End Try
    End Sub

    ''' <summary>
    ''' Each item's check change raises ItemChecked, so the pair synchronisation runs for every item
    ''' as well.
    ''' </summary>
    Private Sub CheckBoxAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAll.CheckedChanged
        'ListViewのアイテムをすべてチェックする
        If CheckBoxAll.Checked Then
            ' Checking every item also checks every partner, which is already checked by this
            ' loop.
            For Each item As ListViewItem In lsvImageList.Items
                item.Checked = True
            Next
            Return
        End If
        '表示されているアイテムをすべてチェック解除する
        For Each item As ListViewItem In lsvImageList.Items
            ' Unchecking runs for all items whether or not they were checked.
            item.Checked = False
        Next
    End Sub
#End Region

    '----------------------------------------------
    'フォームが読み込まれたときにイメージヒストリ画面に切り替わっているときにプログレスバーを表示するメソッドをフォーム
    '上で動かすために作成
    Public Sub updateData()
        ' Public entry the form calls to refresh the screen on the worker thread.
        Try
            ' A refresh already running is not restarted; the call is ignored instead.
            If Not bgwUpdateData.IsBusy Then
                'スレッドの起動
                bgwUpdateData.RunWorkerAsync()
            End If
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            'No Command Action
        End Try
    End Sub

    ''' <summary>
    ''' Called when the screen is closed: requests cancellation and releases the two preview images
    ''' so their files are no longer held.
    ''' </summary>
    Public Sub finalizeProcess()
        Call cancelUpdateData()
        If Not pnlImageHistory1.BackgroundImage Is Nothing Then
            Call pnlImageHistory1.BackgroundImage.Dispose()
        End If
        If Not pnlImageHistory2.BackgroundImage Is Nothing Then
            Call pnlImageHistory2.BackgroundImage.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Only asks the worker to stop; DoWork and the UI update check CancellationPending at their
    ''' own checkpoints.
    ''' </summary>
    Public Sub cancelUpdateData()
        ' CancelAsync is only called while busy, so the call is harmless when idle.
        If bgwUpdateData.IsBusy Then bgwUpdateData.CancelAsync()
    End Sub

    ''' <summary>
    ''' Sets up handlers, captions, view choices, list columns and the sorter once per control
    ''' instance.
    ''' </summary>
    Private Sub init()
        ' Application.Idle is application-wide, so this handler keeps running for as long as it
        ' stays registered.
        AddHandler Application.Idle, AddressOf Application_Idle
        ' Both handlers are routed through eventCommonProc instead of Handles clauses.
        AddHandler lsvImageList.ItemActivate, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf lsvImageList_ItemActivate), sender, e, False)
        AddHandler btnSaveFiles.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf btnSaveFiles_Click), sender, e, False)

        '各種初期化
        lblLabelImageName1.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME
        lblLabelImageName2.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME
        ' The display image is added without a key, and updateImageHistory clears this list before
        ' adding thumbnails.
        imgImageHistory.Images.Add(My.Resources.IMG_SPLICER_DISPLAY)
        btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT

        'チェックボックスUI非表示
        CheckBoxAll.Text = My.Resources.IMAGEHISTORY_CHECKBOX_ALL
        CheckBoxAll.Visible = False

        'comboBox初期化
        cmbSelectView.Items.Clear()
        cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_LARGE_ICON)
        cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_DETAIL)
        ' Setting SelectedIndex raises SelectedIndexChanged, which already applies the view once
        ' here.
        cmbSelectView.SelectedIndex = 0

        'listViewKey初期化
        imgSmallIcon.Images.Add(IMG_ICON_KEY, My.Resources.IMG_IMAGE_HISTORY)

        '列ヘッダの作成
        Dim chName As New ColumnHeader
        Dim chSize As New ColumnHeader
        Dim chCreationTime As New ColumnHeader
        ' The file-name caption is shared with the preview labels, so its trailing colon is
        ' trimmed for the header.
        chName.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME.TrimEnd(CChar(":"))
        chName.Width = 250
        chSize.Text = My.Resources.IMAGEHISTORY_LBL_SIZE
        chSize.Width = 150
        chCreationTime.Text = My.Resources.IMAGEHISTORY_LBL_CREATION_TIME
        chCreationTime.Width = 300
        'ListView1に列ヘッダを追加する
        Me.lsvImageList.Columns.Clear()
        ' Three visible columns map to sub-items 0 to 2; sub-item 3, added per item later, has no
        ' header and stays hidden in details view.
        lsvImageList.Columns.AddRange(New ColumnHeader() {chName, chSize, chCreationTime})

        listViewItemSorter = New ListViewItemComparer()
        ' All three columns compare as text, including size and creation time, which are stored as
        ' formatted strings.
        listViewItemSorter.ColumnModes = _
            New ListViewItemComparer.ComparerMode() {ListViewItemComparer.ComparerMode.String, _
                                                    ListViewItemComparer.ComparerMode.String, _
                                                    ListViewItemComparer.ComparerMode.String}

        ' Assigning a sorter makes the ListView sort as items are added and whenever Sort is
        ' called.
        lsvImageList.ListViewItemSorter = listViewItemSorter

        ' Restores the view saved in the status settings, applied before the combo box reflects
        ' it.
        changeViewOfListView(settingInfoAccessHelper.getMainteAppStatusInfo.imageHistoryView)

        ' Setting the index also raises SelectedIndexChanged and applies the same view again.
        cmbSelectView.SelectedIndex = settingInfoAccessHelper.getMainteAppStatusInfo.imageHistoryView
        lblProgressImg.Visible = False
    End Sub

    '指定されたItemのプレビュー表示を行う
    Private Sub previewImage()
        ' Tag holds the full local path of the downloaded file, set in updateImageHistory.
        Dim displayPath As String = lsvImageList.SelectedItems(0).Tag.ToString
        ' Sub-item 3 holds the paired file's path, or is empty when connectedFiles found no
        ' partner.
        Dim thumbnailPath As String = lsvImageList.SelectedItems(0).SubItems(3).Text
        ' Disposing first releases any file the previous previews hold, so the copy below can
        ' overwrite them.
        If Not pnlImageHistory1.BackgroundImage Is Nothing Then
            Call pnlImageHistory1.BackgroundImage.Dispose()
        End If
        If Not pnlImageHistory2.BackgroundImage Is Nothing Then
            Call pnlImageHistory2.BackgroundImage.Dispose()
        End If
        pnlImageHistory1.BackgroundImage = Nothing
        lblImageName2.Text = ""
        pnlImageHistory2.BackgroundImage = Nothing
        lblImageName1.Text = ""

        '選択されたファイルをコピーしてプレビュー
        Dim copyPath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, "imageHistoryCopy")
        ' The preview loads from a copy because Image.FromFile keeps its file open, which keeps
        ' the downloaded original free for saving.
        File.Copy(displayPath, copyPath, True)
        'labelの設定　pictureBoxの設定
        Call setPnlImageHistory(displayPath, copyPath)

        ' The partner is copied to a second temp name so both previews can be shown at once.
        If Not thumbnailPath.Equals("") Then
            ' The partner copy is passed with its original path so setPnlImageHistory can decide
            ' its panel from the original name.
            Dim copyThumbnailPath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, "imageHistoryCopy1")
            File.Copy(thumbnailPath, copyThumbnailPath, True)
            '片方にヘッダーがある場合は片方も取得する
            'labelの設定　pictureBoxの設定
            Call setPnlImageHistory(thumbnailPath, copyThumbnailPath)
        End If
    End Sub

    'PictureBoxとlabelにデータを設定する
    Private Sub setPnlImageHistory(ByVal filePath As String, ByVal copyFilePath As String)
        'PictureBoxに画像を表示する
        Dim fileInfo As New IO.FileInfo(filePath)
        Dim filesize As Long = fileInfo.Length

        ' The panel is chosen from the original file name, not from the copy, because the copy
        ' names carry no x/y marker.
        Dim filePathJud As String = judXY(filePath)
        If filePathJud.Equals(JUD_X) Then
            '2枚目
            pnlImageHistory2.BackgroundImage = Image.FromFile(copyFilePath)
            ' An "x" image goes to the second panel with its name shown in lblImageName1.
            lblImageName1.Text = Path.GetFileName(filePath)
        Else
            '1枚目
            If filePathJud.Equals(JUD_Y) OrElse filePathJud.Equals("") Then
                ' A "y" image and any name that judXY cannot classify go to the first panel with
                ' the name in lblImageName2.
                pnlImageHistory1.BackgroundImage = Image.FromFile(copyFilePath)
                lblImageName2.Text = Path.GetFileName(filePath)
            End If
        End If
    End Sub

    'listViewのチェックボックスが変更された場合、連動するもう一方もチェックを入れる
    '変更されたItemをみつけ、紐づくItemを検索し、チェック状態の整合性をとる
    Private Sub changeCheckConnectFile(ByVal index As Integer, ByVal checked As Boolean)
        ' Sub-item 3 is the partner path set by connectedFiles; an empty value means the item has
        ' no partner.
        Dim target_path As String = lsvImageList.Items(index).SubItems(3).Text
        ' Items without a partner need no synchronisation.
        If target_path.Equals("") Then
            Return
        End If
        ' Partners are found by item Name, which updateImageHistory sets to the file name without
        ' folder.
        Dim changeFileName As String = Path.GetFileName(target_path)

        Dim changeLViItem As ListViewItem = Nothing
        '一致するものを見つける
        For i As Integer = 0 To lsvImageList.Items.Count - 1
            If lsvImageList.Items(i) Is Nothing Then
                Continue For
            End If
            ' The first item whose Name matches is taken as the partner.
            If changeFileName.Equals(lsvImageList.Items(i).Name) Then
                '一致した
                changeLViItem = lsvImageList.Items(i)
                Exit For
            End If
        Next

        ' The partner is changed only when its state differs; changing it raises ItemChecked
        ' again, and on that second pass the states already match, so the chain stops after one
        ' round.
        If changeLViItem Is Nothing Then
            Return
        End If

        'チェックを変更する
        If checked And changeLViItem.Checked = False Then
            '変更と異なればチェックする
            changeLViItem.Checked = True
        ElseIf checked = False And changeLViItem.Checked Then
            '変更と異なればチェックを外す
            changeLViItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Classifies a file name as the x or y half of a pair: it must split on "_" into exactly three
    ''' parts, the first accepted by tryDateParse, the second numeric, and the third starting with
    ''' "x." or "y."; anything else returns an empty string.
    ''' </summary>
    Private Function judXY(ByVal fileName As String) As String
        Dim index_x As Integer = -1
        Dim file_split() As String
        Dim file_name As String = Path.GetFileName(fileName)
        ' A name such as "<date>_<number>_x.jpg" splits into three parts; an extra underscore
        ' anywhere makes four and fails the check.
        file_split = file_name.Split(CChar("_"))
        ' An empty result is treated as "unpaired" by callers and is shown in the first preview
        ' panel.
        If file_split.Length <> 3 Then
            'filePathのsplitは3のはず
            Return ""
        End If
        '日付のパースが可能かどうか
        If tryDateParse(file_split(0)) = False Then
            Return ""
        End If
        'パースが可能かどうか
        If Not IsNumeric(file_split(1)) Then
            Return ""
        End If
        '末尾にx.があるかをさがす
        index_x = file_split(2).LastIndexOf(JUD_X & ".")
        ' LastIndexOf being 0 means the last "x." starts the third part, as in "x.jpg"; "ax.jpg"
        ' gives 1 and is not classed as x.
        If index_x = 0 Then
            '2枚目
            Return JUD_X
        Else
            '末尾にy.があるかをさがす
            index_x = file_split(2).LastIndexOf(JUD_Y & ".")
            ' The same test for "y." marks the other half of the pair.
            If index_x = 0 Then
                '1枚目
                Return JUD_Y
            End If
        End If
        ' Reached when the third part starts with neither marker.
        Return ""
    End Function
    '----------------------------------------------------------------
    '日付に変換可能かどうか
    Private Function tryDateParse(ByVal dateString As String) As Boolean
        ' Starts at MinValue so the success test below can rely on it.
        Dim convertedDate As DateTime = DateTime.MinValue

        ' The success flag of TryParseExact is not used; on failure it sets the output to
        ' MinValue, which the next line checks.
        DateTime.TryParseExact(dateString, _
                               "yyyyMMdHHmmss", _
                               DateTimeFormatInfo.InvariantInfo, _
                               DateTimeStyles.None, _
                               convertedDate)
        ' A parse is counted as successful when the result differs from DateTime.MinValue.
        Return Not DateTime.Compare(DateTime.MinValue, convertedDate) = 0
    End Function

    '----------------------------------------------------------------
    ' メソッド名    : updateImageHistory
    ' 機能          : サーバーから取得した画像データのサムネイルを作成し、listview に表示する
    '               ：サムネイルを作成する
    '----------------------------------------------------------------
    Private Delegate Sub updateImageHistory_Delegate(ByVal imageFiles As List(Of ImageHistoryInfo), ByVal worker As BackgroundWorker)
    ''' <summary>
    ''' Called from the worker thread; when InvokeRequired it re-enters itself on the UI thread
    ''' through Invoke, which blocks the worker until the list is built.
    ''' </summary>
    Private Sub updateImageHistory(ByVal imageFiles As List(Of ImageHistoryInfo), ByVal worker As BackgroundWorker)
        ' Only the branch running on the UI thread touches the controls.
        If Me.InvokeRequired Then
            Dim d As New updateImageHistory_Delegate(AddressOf updateImageHistory)
            ' Invoke is synchronous, so any exception in the UI branch is returned to the worker
            ' and ends up in e.Error.
            Me.Invoke(d, imageFiles, worker)
        Else
            'キャンセルされたか調べる
            If worker.CancellationPending Then
                pbLogWriter.writeDebug("Cancel(1)")
                Return
            End If

            ' Each thumbnail is 50 by 60 pixels, the ImageList size set below.
            Dim thumbWidth As Integer = 50
            Dim thumbHeight As Integer = 60
            'プレビュー表示している場合、解放する
            If Not pnlImageHistory1.BackgroundImage Is Nothing Then
                Call pnlImageHistory1.BackgroundImage.Dispose()
            End If
            If Not pnlImageHistory2.BackgroundImage Is Nothing Then
                Call pnlImageHistory2.BackgroundImage.Dispose()
            End If
            '子要素の、リストビュー、サムネイルビュー、プレビュー表示をまっさらな状態にする
            Call lsvImageList.Items.Clear()
            ' The previews are cleared along with the list because their items are about to be
            ' removed.
            pnlImageHistory1.BackgroundImage = Nothing
            lblImageName2.Text = ""
            pnlImageHistory2.BackgroundImage = Nothing
            lblImageName1.Text = ""
            ' Clearing the ImageList drops previous thumbnails and the icon added in init, so keys
            ' match only the files of this run.
            Call imgImageHistory.Images.Clear()
            ' ImageSize is set after clearing; every thumbnail added below already has this size.
            imgImageHistory.ImageSize = New Size(thumbWidth, thumbHeight)
            lsvImageList.LargeImageList = imgImageHistory
            ' Mono's ImageList keeps an added image uncopied until its handle exists, and each thumbnail
            ' below is disposed right after Add: the handle is made first so that Add copies it.
            Dim imageListHandle As IntPtr = imgImageHistory.Handle

            ' With no files the list stays empty and connectedFiles is not run.
            If imageFiles.Count = 0 Then
                Return
            End If

            Dim formatPattern As String = ""
            ' The "en" language shows day first; every other language shows year first.
            If settingInfoAccessHelper.getFixedMainteAppInfo.language = "en" Then
                formatPattern = "dd/MM/yyyy HH:mm:ss"
            Else
                formatPattern = "yyyy/MM/dd HH:mm:ss"
            End If

            'ListViewに項目追加
            For i As Integer = 0 To imageFiles.Count - 1

                'キャンセルされたか調べる
                If worker.CancellationPending Then
                    pbLogWriter.writeDebug("Cancel(2)")
                    Return
                End If
                ' Items are added in the order getImageFiles downloaded them; the sorter then
                ' reorders them.
                Dim listItem As ImageHistoryInfo = imageFiles.Item(i)

                ' The original file is loaded only to build the thumbnail and is released at the
                ' end of the Using block.
                Using img As Image = Image.FromFile(listItem.fileName)               '元ファイルの読み込み
                    'サムネイルの作成
                    Using thumb As Image = createThumbnail(img, thumbWidth, thumbHeight)  'プレビュー領域に表示する画像を作成
                        ' The thumbnail is keyed by file name so item.ImageKey can point to it in
                        ' large-icon view.
                        Call imgImageHistory.Images.Add(Path.GetFileName(listItem.fileName), thumb)
                        Dim item As New ListViewItem
                        Dim subItemSize As New ListViewItem.ListViewSubItem
                        Dim subItemCreationTime As New ListViewItem.ListViewSubItem
                        Dim subItemThumbnailPath As New ListViewItem.ListViewSubItem
                        ' Name, Text and ImageKey all use the file name; Name is what
                        ' changeCheckConnectFile matches against.
                        item.Name = Path.GetFileName(listItem.fileName)
                        item.Text = Path.GetFileName(listItem.fileName)
                        item.ImageKey = Path.GetFileName(listItem.fileName)
                        ' Tag keeps the full local path used by preview, save and pairing.
                        item.Tag = listItem.fileName
                        ' Needed so the gray ForeColor of the sub-items is applied instead of the
                        ' item's style.
                        item.UseItemStyleForSubItems = False
                        subItemSize.Text = convertByteFormat(listItem.fileSize)
                        subItemSize.ForeColor = Color.Gray
                        ' MaxValue is the marker getImageFiles sets when the name has no parsable
                        ' date.
                        If DateTime.Compare(listItem.creationTime, DateTime.MaxValue) = 0 Then
                            subItemCreationTime.Text = "-/-/- -:-:-"
                        Else
                            subItemCreationTime.Text = listItem.creationTime.ToString(formatPattern)
                        End If
                        subItemCreationTime.ForeColor = Color.Gray
                        ' Left empty here; connectedFiles fills it with the partner path.
                        subItemThumbnailPath.Text = String.Empty
                        subItemThumbnailPath.ForeColor = Color.Gray

                        item.SubItems.Add(subItemSize)
                        item.SubItems.Add(subItemCreationTime)
                        item.SubItems.Add(subItemThumbnailPath)

                        Call lsvImageList.Items.Add(item)
                    End Using
                End Using
            Next

            ' Re-applies the current view so ImageKey matches the view for the new items.
            Dim viewType As Integer = cmbSelectView.SelectedIndex
            Call changeViewOfListView(viewType)

            ' Update repaints the list before the pairing pass runs.
            Call lsvImageList.Update()

            'ファイル単位に紐づける
            Call connectedFiles()
        End If
    End Sub

    ''' <summary>
    ''' Pairs each "x" file with the "y" file that has the same first two name parts, writing each
    ''' one's path into the other's sub-item 3.
    ''' </summary>
    Private Sub connectedFiles()
        Dim origFilePath As String = String.Empty
        Dim tempFilePath As String = String.Empty
        Dim judXY As String = String.Empty

        Dim seq As String = String.Empty
        Dim underBar As String = "_"
        ' Only "x" items start a search; "y" items get their path written when their "x" partner
        ' is found.
        For i As Integer = 0 To lsvImageList.Items.Count - 1
            tempFilePath = String.Empty
            ' Tag holds the full temp-folder path set in updateImageHistory.
            origFilePath = lsvImageList.Items(i).Tag.ToString
            judXY = Me.judXY(origFilePath)
            ' "y" items and unclassified names are skipped.
            If judXY.Equals(JUD_Y) OrElse judXY.Equals(String.Empty) Then
                '何もしない
            Else
                ' judXY has already confirmed three parts, so indexes 0 to 2 exist.
                Dim splitFileName() As String = Path.GetFileName(origFilePath).Split(CChar(underBar))
                ' Replace changes every "x." in the third part; judXY only guarantees the part
                ' starts with it, so "x.jpg" becomes "y.jpg".
                seq = splitFileName(0) + underBar + splitFileName(1) + underBar + splitFileName(2).Replace("x.", "y.")
                ' The partner is looked up by the full path, so both files must have been
                ' downloaded into the same temp folder.
                tempFilePath = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, seq)
                '一致しているファイルを探して設定する
                For index As Integer = 0 To lsvImageList.Items.Count - 1
                    ' Tag is compared as an object, so this matches only when both are strings
                    ' with equal text.
                    If tempFilePath.Equals(lsvImageList.Items(index).Tag) Then
                        ' Both directions are written so either item can find its partner from
                        ' sub-item 3.
                        lsvImageList.Items(i).SubItems(3).Text = tempFilePath
                        lsvImageList.Items(index).SubItems(3).Text = origFilePath
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ' メソッド名    : getImageFiles
    ' 機能          : 画像データを取得し、ファイル情報の一覧を返す
    '----------------------------------------------------------------
    Private Function getImageFiles(ByVal e As System.ComponentModel.DoWorkEventArgs, _
                ByVal worker As BackgroundWorker) As List(Of ImageHistoryInfo)

        ' Returned as is after the download loop; Nothing is returned on cancellation.
        Dim infoList As New List(Of ImageHistoryInfo)
        Dim imageFilePath As String = ""
        Dim thumFilePath As String = ""
        ' One helper instance issues every command in this method.
        Dim imgComm As New clsComServiceHelper()

        'キャンセルされたか調べる
        If worker.CancellationPending Then
            pbLogWriter.writeDebug("Cancel(3)")
            ' Nothing is returned here; DoWork checks CancellationPending before using the result.
            Return Nothing
        End If
        ' First command lists the top folder; its response text is combined with the next one
        ' before parsing.
        Dim cmdRes As com_service.clsCmdResInfo = imgComm.doCommand("FL000splice_cap", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)

        ' Second command lists entries four folder levels below the top folder.
        Dim resImgFiles As com_service.clsCmdResInfo = imgComm.doCommand("FL000splice_cap/*/*/*/*", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(resImgFiles)
        ' The two responses are joined and split into lines on CRLF.
        Dim resStrs() As String = Split(cmdRes.resText & resImgFiles.resText, vbCrLf)
        'ファイルパスの文字列をスペースで分解するための正規表現オブジェクト
        Dim sp As New Regex("\s+")

        ' First pass only counts the files to download, so the progress label can show a total
        ' from the start.
        For i As Integer = 0 To resStrs.Length - 1
            ' Lines reading "FLE00" are skipped.
            If resStrs(i) = "FLE00" Then
                Continue For
            End If

            ' Each listing line is split on runs of whitespace; only lines with exactly nine
            ' fields are treated as entries.
            Dim viewFilePath() As String = sp.Split(resStrs(i))
            If viewFilePath.Length <> 9 Then
                Continue For
            End If

            ' An entry whose first field starts with "d" is skipped as a folder; all others count
            ' as files.
            If viewFilePath(0).Chars(0) = "d" Then
                Continue For
            Else
                ' Counts files for the "Y" of the progress label.
                DisplayImageProgressListCount += 1
            End If
        Next
        'キャンセルされたか調べる
        Call worker.ReportProgress(PRGRESS_PER.IMGHT_FLGET)
        ' The first IMGHT_FLGET report shows the total before any download starts.
        If worker.CancellationPending Then
            pbLogWriter.writeDebug("Cancel(4)")
            Return Nothing
        End If
        ' Second pass applies the same filters, so it downloads the same files the first pass
        ' counted.
        For i As Integer = 0 To resStrs.Length - 1
            If resStrs(i) = "FLE00" Then
                Continue For
            End If

            '取得した１レコードのイメージヒストリから各ファイル情報を取得する
            Dim viewFilePath() As String = sp.Split(resStrs(i))
            If viewFilePath.Length <> 9 Then
                Continue For
            End If
            If viewFilePath(0).Chars(0) = "d" Then
                Continue For
            Else
                ' Field 8 is the remote path; the prefix is removed so the remainder can be
                ' appended to the download command.
                viewFilePath(8) = viewFilePath(8).Replace("/opt/data/splice_cap/", "")
                DisplayImageProgressIndex = DisplayImageProgressIndex + 1
                ' The FT110 command requests one file by its path below splice_cap.
                Dim command_110 As String = "FT110splice_cap/" + viewFilePath(8)

                '画像元ファイルの取得FT110を実行
                cmdRes = imgComm.doCommand(command_110, Nothing, Nothing, Nothing, Nothing, "0")
                checkSerialComResult(cmdRes)
                ' The file is expected in the temp folder under the name in the response.
                imageFilePath = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, cmdRes.resFileName)
                Dim creationInfo As New ImageHistoryInfo()
                creationInfo.fileName = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, cmdRes.resFileName)
                ' Field 4 of the listing line is used as the file size.
                creationInfo.fileSize = Convert.ToInt32(viewFilePath(4))
                ' The date is taken from the first "_" part of the remote file name.
                Dim splitFileName() As String = Path.GetFileName(viewFilePath(8)).Split(CChar("_"))
                '日付部分をDateTime型にパース作成する
                If tryDateParse(splitFileName(0)) = False Then
                    '作成日に変換できない場合はDateTimeのMaxValueにする
                    creationInfo.creationTime = DateTime.MaxValue
                Else
                    ' Uses the same pattern as tryDateParse, so it only runs for names that method
                    ' accepted.
                    creationInfo.creationTime = DateTime.ParseExact( _
                                                        splitFileName(0), _
                                                        "yyyyMMdHHmmss", _
                                                        DateTimeFormatInfo.InvariantInfo, _
                                                        DateTimeStyles.None)
                End If
                infoList.Add(creationInfo)

                ' Reported after each download, so the label advances one file at a time.
                Call worker.ReportProgress(PRGRESS_PER.IMGHT_FLGET)       '進捗状況を更新する
                'キャンセルされたか調べる
                If worker.CancellationPending Then
                    pbLogWriter.writeDebug("Cancel(5)")
                    ' Files already downloaded stay in the temp folder but are not listed.
                    Return Nothing
                End If
            End If
        Next
        ' The list order follows the listing lines that passed the filters.
        Return infoList
    End Function

    ''' <summary>
    ''' Fits the image inside a w by h white canvas, keeping its aspect ratio and centring it; the
    ''' caller owns and disposes the result.
    ''' </summary>
    Private Function createThumbnail(ByVal image As Image, ByVal w As Integer, ByVal h As Integer) As Image
        Dim dst As New Bitmap(w, h)
        '背景を白で塗りつぶす
        Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(dst)
        ' The white fill shows as bars where the scaled image does not cover the canvas.
        g.FillRectangle(Brushes.White, 0, 0, w, h)

        '新しい縦横の長さを計算する
        Dim magw As Double = CDbl(w) / CDbl(image.Width)
        ' The smaller of the two ratios makes the whole image fit: a 200x300 image into 50x60
        ' gives 0.25 and 0.2, so 0.2 is used.
        Dim magh As Double = CDbl(h) / CDbl(image.Height)
        Dim mag As Double = Math.Min(magw, magh)
        ' With 0.2 the image becomes 40x60 and is drawn at offset (5, 0).
        Dim neww As Integer = CInt(image.Width * mag)
        Dim newh As Integer = CInt(image.Height * mag)
        '縮小画を作成する
        g.DrawImage(image, (w - neww) \ 2, (h - newh) \ 2, neww, newh)

        ' The Graphics is disposed before returning; the bitmap stays alive for the caller.
        g.Dispose()

        Return dst
    End Function

    ''' <summary>
    ''' Formats a byte count with decimal units: 1,500,000 gives "1.5 MB", 2,500 gives "2.5 KB", 999
    ''' gives "999 B".
    ''' </summary>
    Private Function convertByteFormat(ByVal data As Long) As String
        Dim sizeString As String = ""
        ' Floating-point division keeps the fraction, so 1,500,000 becomes 1.5 rather than 1.
        Dim changeMB As Double = data / 1000000
        Dim changeKB As Double = data / 1000
        ' MB is tried first; values from 1,000 to 999,999 fall through to KB.
        If changeMB >= 1 Then
            sizeString = changeMB.ToString("0.0") & " MB"
        ElseIf changeKB >= 1 Then
            sizeString = changeKB.ToString("0.0") & " KB"
        Else
            sizeString = data.ToString & " B"
        End If
        Return sizeString
    End Function

    '選択されたファイルの保存を行う
    Private Sub SaveCheckFiles()
        ' Any failure, including one partway through the copy loop, shows the save error message;
        ' files copied before it stay in place.
        Try
            ' The dialog is disposed when the Using block ends, whichever branch runs.
            Using fbDialog As New FolderBrowserDialog
            fbDialog.Description = My.Resources.IMAGEHISTORY_FBD_CAPTION
            fbDialog.RootFolder = System.Environment.SpecialFolder.Desktop
            fbDialog.ShowNewFolderButton = True
            Dim filePath As String = String.Empty
            Dim fileName As String = String.Empty
            If fbDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Only checked items are copied; partners are included only if they are checked
                ' too.
                For Each item As ListViewItem In lsvImageList.CheckedItems
                    filePath = item.Tag.ToString
                    ' The item text is the file name, so the copy keeps the downloaded name and
                    ' overwrites a file of the same name.
                    fileName = Path.Combine(fbDialog.SelectedPath, item.Text)
                    'ファイルコピー実行
                    File.Copy(filePath, fileName, True)
                Next
            Else
                'No Command Action
            End If
            End Using

        Catch ex As Exception
            ' This catch shows the error to the user without logging it.
            Call common.modUtil.showErrMsgbox(frm, My.Resources.IMAGEHISTORY_MSG_ERR_SAVE_FILES, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72M_11")
        End Try
    End Sub

    '表示形式の変更を行う
    Private Sub changeViewOfListView(ByVal viewType As Integer)
        ' Index 0 shows large icons; any other value shows details.
        If viewType = 0 Then
            'largeIcon
            lsvImageList.View = View.LargeIcon
            ' In large-icon view each item uses its own thumbnail, keyed by its Name.
            For Each listItem As ListViewItem In lsvImageList.Items
                listItem.ImageKey = listItem.Name
            Next
        Else
            'detail
            lsvImageList.View = View.Details
            ' In details view every item shows the shared small icon added in init.
            For Each listItem As ListViewItem In lsvImageList.Items
                listItem.ImageKey = IMG_ICON_KEY
            Next
        End If

    End Sub
End Class
