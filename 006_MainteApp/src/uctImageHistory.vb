' A user control that loads the image history from the connected device and shows it as a list
' that can be previewed, sorted and saved. updateData starts bgwUpdateData. Its DoWork picks
' getImageFilesPlus or getImageFiles, which send a listing command and then one transfer command
' per listed file, and collect temp-folder paths with their sizes and times. updateImageHistory
' then moves onto the UI thread and rebuilds imgImageHistory and lsvImageList. Each item's Name is
' the thumbnail key and its Tag is the temp path, which previewImage and SaveCheckFiles read
' later. RunWorkerCompleted reports errors and always stops the progress bar.
Option Explicit On
Option Strict On

Imports Ionic.Zip
Imports System.IO
Imports com_service
Imports common
Imports System.Text.RegularExpressions

Public Class uctImageHistory
    Inherits uctBase

    ''' <summary>
    ''' One history entry: the temp-folder path of the transferred file, the size taken from the
    ''' device listing, and the date and time parsed from the listing's first two fields.
    ''' </summary>
    Private Class ImageHistoryInfo
        Public Property fileName As String = ""
        Public Property fileSize As Integer = 0
        Public Property creationTime As DateTime = DateTime.MinValue
    End Class

    'ListViewItemComparer．
    Public Class ListViewItemComparer
        Implements IComparer

        'ListViewItemのソート方法．
        Public Enum ComparerMode
            ''' <summary>
            ''' Selects how Compare reads the subitem text of the sort column: as text, as an
            ''' integer, or as a date and time.
            ''' </summary>
            [String]
            [Integer]
            DateTime
        End Enum

#Region "プロパティ"
        ''' <summary>
        ''' Index into SubItems; index 0 is the item's own Text, so 0 sorts by file name.
        ''' </summary>
        Private _column As Integer
        ''' <summary>
        ''' ソートする列番号
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal Value As Integer)
                ' Setting the column that is already selected flips the direction instead of
                ' resetting it. Clicking the name column twice in a row goes Ascending then
                ' Descending, and a third click goes back to Ascending. An order of None is left
                ' unchanged.
                If Me._column = Value Then
                    '今までと同じ列の時は、昇・降順を入れ替える
                    If Me._order = SortOrder.Ascending Then
                        Me._order = SortOrder.Descending
                    ElseIf Me._order = SortOrder.Descending Then
                        Me._order = SortOrder.Ascending
                    End If
                End If
                Me._column = Value
            End Set
        End Property

        ''' <summary>
        ''' Direction applied after comparing; Compare negates the result for Descending and returns
        ''' 0 for None.
        ''' </summary>
        Private _order As SortOrder
        ''' <summary>
        ''' 昇順か降順か
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Order() As SortOrder
            Get
                Return _order
            End Get
            Set(ByVal Value As SortOrder)
                _order = Value
            End Set
        End Property

        ''' <summary>
        ''' Fallback mode. Compare overwrites it from _columnModes whenever that array covers the
        ''' current column, so after a sort it holds the mode of the last column compared.
        ''' </summary>
        Private _mode As ComparerMode
        ''' <summary>
        ''' 比較方法
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Mode() As ComparerMode
            Get
                Return _mode
            End Get
            Set(ByVal Value As ComparerMode)
                _mode = Value
            End Set
        End Property

        ''' <summary>
        ''' Per-column modes, indexed like the ListView columns; Nothing means the single _mode
        ''' applies to every column.
        ''' </summary>
        Private _columnModes As ComparerMode()
        ''' <summary>
        ''' コラムごとの比較方法．
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public WriteOnly Property ColumnModes() As ComparerMode()
            Set(ByVal value As ComparerMode())
                _columnModes = value
            End Set
        End Property
#End Region

#Region "コンストラクタ"
        ''' <summary>
        ''' 列、順序、比較方法を指定して立ち上げ
        ''' </summary>
        ''' <param name="col">ソートする列番号</param>
        ''' <param name="ord">昇順か降順か</param>
        ''' <param name="cmod">比較方法</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
            ' The caller picks the starting column, direction and mode; no per-column modes are
            ' set here.
            _column = col
            _order = ord
            _mode = cmod
        End Sub
        ''' <summary>
        ''' デフォルトコンストラクタ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' The default sorts column 0 ascending as text.
            _column = 0
            _order = SortOrder.Ascending
            _mode = ComparerMode.String
        End Sub
#End Region
        ''' <summary>
        ''' ListView のソート (列:Text)
        ''' </summary>
        ''' <param name="x">ListView のItem</param>
        ''' <param name="y">ListView のItem</param>
        ''' <returns>比較数</returns>
        ''' <remarks></remarks>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' Casts both arguments to ListViewItem, so the comparer only works as a ListView item
            ' sorter. It compares the text of the same subitem in both items.
            Dim result As Integer = 0

            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)

            ' The per-column mode wins when the array has an entry for the column. For example,
            ' with the three-entry array from init and column 2, the mode becomes String. If the
            ' array is shorter, the previous _mode is kept.
            If Not _columnModes Is Nothing AndAlso _columnModes.Length > _column Then
                _mode = _columnModes(_column)
            End If

            Select Case _mode
                ' String.Compare with two arguments uses the current culture's rules, which DoWork
                ' does not change on the UI thread.
                Case ComparerMode.String
                    '文字列として比較
                    result = [String].Compare(itemX.SubItems(_column).Text, itemY.SubItems(_column).Text)
                ' Both texts must parse as plain integers or Integer.Parse throws. The size column
                ' holds formatted text such as "1.5 MB", which is why init sets that column to
                ' String.
                Case ComparerMode.Integer
                    '数値として比較
                    result = Integer.Parse(itemX.SubItems(_column).Text) - Integer.Parse(itemY.SubItems(_column).Text)
                ' DateTime.Parse reads the text using the current culture, so the date format
                ' chosen in updateImageHistory has to be readable in that culture.
                Case ComparerMode.DateTime
                    '日時として比較
                    result = DateTime.Compare(DateTime.Parse(itemX.SubItems(_column).Text), DateTime.Parse(itemY.SubItems(_column).Text))
            End Select

            ' Descending reverses the sign of the result; None makes every pair compare equal, so
            ' Sort leaves the order as it is.
            If Me._order = SortOrder.Descending Then
                result = -result
            ElseIf Me._order = SortOrder.None Then
                result = 0
            End If

            Return result
        End Function
    End Class

#Region "定数"
    ''' <summary>
    ''' Key of the generic icon in imgSmallIcon; changeViewOfListView gives it to every item in
    ''' details view.
    ''' </summary>
    Const IMG_ICON_KEY As String = "icon"
#End Region

    ''' <summary>
    ''' Keeps the owning form, which supplies the device-type flags, the progress bar and the parent
    ''' for error dialogs.
    ''' </summary>
    Sub New(ByVal _frm As frmMainteApp)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        frm = _frm
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call init()
    End Sub

#Region "ファイル保存中にデータを更新するためのワーカスレッドです。"
    ''' <summary>
    ''' ファイル保存中にデータを更新するためのワーカスレッドです。 
    ''' </summary>
    Private Sub bgwUpdateData_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork
        ' Runs on the worker thread. The culture is set here so that resource strings and
        ' DateTime.Parse in the fetch methods follow the configured language on this thread.
        Call setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo().language)
        ' Started here and stopped in the Finally of RunWorkerCompleted, so every run, even a
        ' failed one, clears it.
        Call frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        Dim imageFiles As List(Of ImageHistoryInfo) = Nothing
        '--- 7/Cの場合
        If frm.is71CPlus OrElse frm.isZ1CPlus Then
            ' The Plus variant follows directory lines in the listing and skips files that fail to
            ' transfer. The other variant treats a bad first line as a "file not found" error.
            imageFiles = getImageFilesPlus(e)
        Else
            imageFiles = getImageFiles(e)
        End If

        ' Cancellation is checked only after every file has been transferred. A cancelled run
        ' leaves the current list as it was and does not apply the new files.
        If bgwUpdateData.CancellationPending Then
            e.Cancel = True
        Else
            ' Called from the worker thread; updateImageHistory moves itself onto the UI thread.
            Call updateImageHistory(imageFiles)
        End If
    End Sub
#End Region

#Region "バックグラウンドの処理が完了しました。"
    ''' <summary>
    ''' バックグラウンドの処理が完了しました。 
    ''' </summary>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        ' Exceptions thrown in DoWork arrive here through e.Error. A clsMainteAppException shows
        ' its own message; any other exception shows the generic undefined-error text.
        Try
            If Not e.Error Is Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    ' 例外が発生
                    Call pbLogWriter.writeError(e.Error)
                    Call showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                ElseIf TypeOf e.Error Is Exception Then
                    ' 例外が発生
                    Call pbLogWriter.writeError(e.Error)
                    Call showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                End If
            ElseIf e.Cancelled Then
                ' キャンセルされた
            Else
                ' 正常終了
            End If
        Catch ex As Exception
            ' 例外が発生
            Call pbLogWriter.writeError(ex)
        Finally
            ' Stops the progress bar whichever branch ran above, including when showing the error
            ' dialog throws.
            Call frm.stopProgressBar()
        End Try

    End Sub
#End Region

#Region "ListViewのアイテムがアクティベートされました。"
    ''' <summary>
    ''' ListViewのアイテムがアクティベートされました。 
    ''' </summary>
    Private Sub lsvImageList_ItemActivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Activation can fire with nothing selected, and previewImage reads SelectedItems(0).
            If lsvImageList.SelectedIndices.Count = 0 Then
                Exit Sub
            End If

            Call previewImage()

        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Finally
        End Try
    End Sub
#End Region

#Region "btnSaveFiles_Click"
    ''' <summary>
    ''' The button's text tells which of two modes is active. In select mode, a click clears the
    ''' checks and shows the checkboxes. In save mode, a click copies the checked files if there are
    ''' any, then hides the checkboxes again, even if nothing was checked or the dialog was
    ''' cancelled.
    ''' </summary>
    Private Sub btnSaveFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE Then
            If lsvImageList.CheckedItems.Count > 0 Then
                Call SaveCheckFiles()
            End If
            lsvImageList.CheckBoxes = False
            CheckBoxAll.Visible = False
            ' Unchecking the select-all box raises CheckedChanged, which also unchecks every item.
            CheckBoxAll.Checked = False
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT
        Else
            ' Clears checks left over from an earlier round so that only new picks are saved.
            For Each item As ListViewItem In lsvImageList.Items
                item.Checked = False
            Next
            lsvImageList.CheckBoxes = True
            CheckBoxAll.Visible = True
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE
        End If
    End Sub
#End Region

#Region "画像の表示形式を変更する"
    ''' <summary>
    ''' The combo box index is the view type: 0 is large icons, 1 is details.
    ''' </summary>
    Private Sub cmbSelectView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectView.SelectedIndexChanged
        Try
            Call changeViewOfListView(cmbSelectView.SelectedIndex)

        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Finally
        End Try
    End Sub
#End Region

#Region "lsvImageList_ColumnClick"
    ''' <summary>
    ''' The Column setter compares the clicked column with the previous one and flips the direction
    ''' when they match.
    ''' </summary>
    Private Sub lsvImageList_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvImageList.ColumnClick
        Try
            ' ここではListViewItemSorterプロパティを設定しているだけで、
            ' 実際に、クリックされた列でリストがソートされるわけではない。
            listViewItemSorter.Column = e.Column

            ' 実際にソートを実行させるためにSortメソッドを呼ぶ。
            Me.lsvImageList.Sort()

        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Finally
        End Try

    End Sub
#End Region

#Region "画像の全選択"
    Private Sub CheckBoxAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAll.CheckedChanged
        ' Sets every item to the select-all box's state; each item change raises the ListView's
        ' own ItemChecked event.
        If CheckBoxAll.Checked Then
            For Each item As ListViewItem In lsvImageList.Items
                item.Checked = True
            Next
        Else
            For Each item As ListViewItem In lsvImageList.Items
                item.Checked = False
            Next
        End If
    End Sub
#End Region

#Region "データ更新処理"
    ''' <summary>
    ''' データ更新処理．
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateData()
        Try
            ' A call made while a load is running is ignored rather than queued, so the list shows
            ' the result of the run already in progress.
            If Me.bgwUpdateData.IsBusy = False Then
                Me.bgwUpdateData.RunWorkerAsync()
            End If
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
        End Try
    End Sub
#End Region

#Region "終了処理"
    ''' <summary>
    ''' フォーム表示終了処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub finalizeProcess()
        ' Only asks the worker to stop; it does not wait, and the worker checks the request only
        ' once the transfers are done.
        Call cancelUpdateData()
        ' バックグランドイメージを破棄
        If Me.pnlImageHistory.BackgroundImage IsNot Nothing Then
            Me.pnlImageHistory.BackgroundImage.Dispose()
        End If
    End Sub
#End Region

#Region "データ更新処理をキャンセルする"
    ''' <summary>
    ''' データ更新処理をキャンセルする．
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub cancelUpdateData()
        If Me.bgwUpdateData.IsBusy Then
            Me.bgwUpdateData.CancelAsync()
        End If
    End Sub
#End Region

#Region "初期化処理"
    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    Private Sub init()
        ' Activation and the save button go through eventCommonProc with a lambda wrapper instead
        ' of Handles, so their handlers are attached only here.
        AddHandler Application.Idle, AddressOf Application_Idle
        AddHandler lsvImageList.ItemActivate, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf lsvImageList_ItemActivate), sender, e, False)
        AddHandler btnSaveFiles.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf btnSaveFiles_Click), sender, e, False)

        Me.lblLabelImageName.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME
        Me.lblLabelImageSize.Text = My.Resources.IMAGEHISTORY_LBL_FILE_SIZE
        ' This image is added to imgImageHistory, but updateImageHistory clears that list before
        ' adding thumbnails.
        Me.imgImageHistory.Images.Add(My.Resources.IMG_SPLICER_DISPLAY)
        Me.btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT
        Me.CheckBoxAll.Text = My.Resources.IMAGEHISTORY_CHECKBOX_ALL
        Me.CheckBoxAll.Visible = False
        Me.cmbSelectView.Items.Clear()
        Me.cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_LARGE_ICON)
        Me.cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_DETAIL)
        ' Setting the index raises SelectedIndexChanged. It is set again from the saved status
        ' below, which raises the event once more if the value differs.
        Me.cmbSelectView.SelectedIndex = 0
        Me.imgSmallIcon.Images.Add(IMG_ICON_KEY, My.Resources.IMG_IMAGE_HISTORY)

        Dim col0 As New ColumnHeader
        Dim col1 As New ColumnHeader
        Dim col2 As New ColumnHeader
        ' Trims trailing colons from the label text so the column header reads without the colon.
        col0.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME.TrimEnd(New Char() {CChar(":")})
        col0.Width = 250
        col1.Text = My.Resources.IMAGEHISTORY_LBL_SIZE
        col1.Width = 150
        col2.Text = My.Resources.IMAGEHISTORY_LBL_CREATION_TIME
        col2.Width = 300
        Me.lsvImageList.Columns.Clear()
        Me.lsvImageList.Columns.AddRange(New ColumnHeader() {col0, col1, col2})

        '明示的にIComparerインターフェイスを実装したクラスのインスタンスを
        'ListViewItemSorterプロパティに設定する
        listViewItemSorter = New ListViewItemComparer()
        ' All three columns sort as text, so size and date sort by their displayed strings. For
        ' example, ascending, "10.0 KB" comes before "9.0 KB" because "1" sorts before "9".
        listViewItemSorter.ColumnModes = New ListViewItemComparer.ComparerMode() {
            ListViewItemComparer.ComparerMode.String, _
            ListViewItemComparer.ComparerMode.String, _
            ListViewItemComparer.ComparerMode.String}
        ' From now on every ListView Sort and every item insertion uses this comparer and its
        ' current column and order.
        lsvImageList.ListViewItemSorter = listViewItemSorter
        ' Applies the saved view type before the combo box is set, so the ListView already matches
        ' when the change event fires.
        Me.changeViewOfListView(settingInfoAccessHelper.getMainteAppStatusInfo().imageHistoryView)
        Me.cmbSelectView.SelectedIndex = settingInfoAccessHelper.getMainteAppStatusInfo().imageHistoryView
    End Sub
#End Region

#Region "ListViewのアイテムの画像を表示します。"
    ''' <summary>
    ''' ListViewのアイテムの画像を表示します。 
    ''' </summary>
    Private Sub previewImage()
        ' Tag holds the full temp path set in updateImageHistory.
        Dim FilePath As String = lsvImageList.SelectedItems(0).Tag.ToString()
        Dim fi_file_info As New FileInfo(FilePath)
        Dim il_file_size As Long
        ' The size shown in the preview comes from the file on disk, while the list's size column
        ' comes from the device listing.
        il_file_size = fi_file_info.Length

        ' バックグランドイメージを破棄
        If Me.pnlImageHistory.BackgroundImage IsNot Nothing Then
            ' Disposing the previous image releases its lock on the copy file, so the File.Copy
            ' below can overwrite it.
            Me.pnlImageHistory.BackgroundImage.Dispose()
            Me.pnlImageHistory.BackgroundImage = Nothing
        End If
        ' The preview is loaded from a copy with a fixed name. Image.FromFile keeps its source
        ' file locked while the image lives, so loading the copy leaves the history file free for
        ' saving. Each new preview replaces the last copy.
        Dim strCopyFilePath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "imageHistoryCopy")

        File.Copy(FilePath, strCopyFilePath, True)
        Me.pnlImageHistory.BackgroundImage = Image.FromFile(strCopyFilePath)
        Me.lblImageName.Text = Path.GetFileName(FilePath)
        Me.lblImageSize.Text = convertByteFormat(il_file_size)
    End Sub
#End Region

#Region "画像の履歴を更新します。"

    Dim listViewItemSorter As ListViewItemComparer

    Private Delegate Sub updateImageHistory_Delegate(ByVal imageFiles As List(Of ImageHistoryInfo))
    ''' <summary>
    ''' 画像の履歴を更新します。 
    ''' </summary>
    ''' <param name="imageFiles">画像ファイルパス</param>
    Private Sub updateImageHistory(ByVal imageFiles As List(Of ImageHistoryInfo))
        ' The ListView and ImageList belong to the UI thread. When called from the worker, this
        ' re-enters itself through Invoke, which blocks the worker until the rebuild finishes.
        If Me.InvokeRequired Then
            Dim d As New updateImageHistory_Delegate(AddressOf updateImageHistory)
            Me.Invoke(d, imageFiles)
        Else
            ' 幅と高さ
            Dim iWidth As Integer = 100
            ' The thumbnail box is 100 by 60; the same size is used for the ImageList and for
            ' createThumbnail, so thumbnails are not rescaled again.
            Dim iHeight As Integer = 60
            ' バックグランドイメージを破棄
            If Me.pnlImageHistory.BackgroundImage IsNot Nothing Then
                ' Disposes the preview image before the list is rebuilt, since the selected item
                ' it came from is about to be removed.
                Me.pnlImageHistory.BackgroundImage.Dispose()
            End If
            ' ListViewアイテムを破棄
            Me.lsvImageList.Items.Clear()
            Me.pnlImageHistory.BackgroundImage = Nothing
            Me.lblImageName.Text = ""
            Me.lblImageSize.Text = ""

            ' Clears the old thumbnails so keys from the previous load do not remain.
            Me.imgImageHistory.Images.Clear()
            Me.imgImageHistory.ImageSize = New Size(iWidth, iHeight)
            Me.lsvImageList.LargeImageList = Me.imgImageHistory
            ' Mono's ImageList keeps an added image uncopied until its handle exists, and each thumbnail
            ' below is disposed right after Add: the handle is made first so that Add copies it.
            Dim imageListHandle As IntPtr = imgImageHistory.Handle

            ' With no files the list, the preview and the labels stay empty.
            If imageFiles.Count = 0 Then
                Exit Sub
            End If

            Dim date_format As String = ""
            ' "en" shows day first; every other language shows year first. DateTime.Parse in
            ' ListViewItemComparer would read this text using the current culture.
            If settingInfoAccessHelper.getFixedMainteAppInfo.language = "en" Then
                date_format = "dd/MM/yyyy HH:mm:ss"
            Else
                date_format = "yyyy/MM/dd HH:mm:ss"
            End If

            ' Items are added in listing order, and the ListView sorts each one as it is added
            ' using the sorter's current column and order.
            For i As Integer = 0 To imageFiles.Count - 1
                Dim ImageHistoryInfo As ImageHistoryInfo
                ImageHistoryInfo = imageFiles(i)

                ' Loads the transferred temp file. Using disposes it right after the thumbnail is
                ' drawn, which releases the lock on the file.
                Dim img_image As Image = Image.FromFile(ImageHistoryInfo.fileName)
                Using img_image
                    Using img_thumbnail As Image = Me.createThumbnail(img_image, iWidth, iHeight)
                        ' The thumbnail key is the bare file name, the same string as
                        ' listitem.Name, which changeViewOfListView uses to switch back to
                        ' thumbnails.
                        Me.imgImageHistory.Images.Add( _
                            Path.GetFileName(ImageHistoryInfo.fileName), img_thumbnail)
                        Dim listitem As New ListViewItem()
                        Dim size_item As New ListViewItem.ListViewSubItem()
                        Dim date_time As New ListViewItem.ListViewSubItem()
                        listitem.Name = Path.GetFileName(ImageHistoryInfo.fileName)
                        listitem.Text = Path.GetFileName(ImageHistoryInfo.fileName)
                        listitem.ImageKey = Path.GetFileName(ImageHistoryInfo.fileName)
                        ' The full temp path is kept in Tag for previewImage and SaveCheckFiles;
                        ' Text holds only the name.
                        listitem.Tag = ImageHistoryInfo.fileName
                        ' Without this the subitems would take the item's style and the gray
                        ' ForeColor below would be ignored.
                        listitem.UseItemStyleForSubItems = False
                        size_item.Text = Me.convertByteFormat(ImageHistoryInfo.fileSize)
                        size_item.ForeColor = Color.Gray
                        date_time.Text = ImageHistoryInfo.creationTime.ToString(date_format)
                        date_time.ForeColor = Color.Gray
                        listitem.SubItems.Add(size_item)
                        listitem.SubItems.Add(date_time)
                        Me.lsvImageList.Items.Add(listitem)
                    End Using
                End Using
            Next

            ' Items are created with their thumbnail key. Re-applying the current view switches
            ' them to the generic icon when details view is showing.
            changeViewOfListView(cmbSelectView.SelectedIndex)
            Me.lsvImageList.Update()

        End If
    End Sub

    ''' <summary>
    ''' 画像の履歴を取得します。 
    ''' </summary>
    ''' <param name="e">DoWorkEventArges</param>
    ''' <returns> OUT：取得した履歴ファイルパスリスト</returns>
    Private Function getImageFiles(ByVal e As System.ComponentModel.DoWorkEventArgs) As List(Of ImageHistoryInfo)

        Dim imageFiles As New List(Of ImageHistoryInfo)()
        Dim result As String = ""
        Dim resultPath As String = ""

        Dim serialComService As New clsComServiceHelper
        ' Asks the device for a file listing; the response is split into lines on CRLF.
        Dim cmdRes = serialComService.doCommand("FL000*.jpg", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)
        Dim files As String() = Split(cmdRes.resText, vbCrLf)
        Dim splitter As New Regex("\s+")

        For i As Integer = 1 To files.Length - 1
            Dim file As String() = splitter.Split(files(i))
            If file.Length <> 4 Then
                If i = 1 Then
                    Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND)
                End If
                Exit For
            End If
            ' exif.jpg entries are skipped and not transferred.
            If file.Length = 4 AndAlso file(3) = "exif.jpg" Then
                Continue For
            End If
            ' Transfer command for one file. The reply's resFileName is combined with the temp
            ' folder to give the local path.
            Dim cmd_args As String = "FT110" + file(3)

            cmdRes = serialComService.doCommand(cmd_args, Nothing, Nothing, Nothing, Nothing, "0")

            checkSerialComResult(cmdRes)
            resultPath = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, cmdRes.resFileName)

            Dim bubDetail As New ImageHistoryInfo()
            bubDetail.fileName = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, cmdRes.resFileName)
            ' The size field is read as an Int32 byte count; convertByteFormat later formats it
            ' for display.
            bubDetail.fileSize = Convert.ToInt32(file(2))
            ' Date and time are joined with a space and parsed with the culture set at the start
            ' of DoWork.
            bubDetail.creationTime = DateTime.Parse(file(0) & " " & file(1))

            imageFiles.Add(bubDetail)
        Next

        Return imageFiles
    End Function

    ''' <summary>
    ''' 画像の履歴PLUSを取得します。 
    ''' </summary>
    ''' <param name="e">DoWorkEventArges</param>
    ''' <returns> OUT：取得した履歴ファイルパスリスト</returns>
    Private Function getImageFilesPlus(ByVal e As System.ComponentModel.DoWorkEventArgs) As List(Of ImageHistoryInfo)

        Dim imageFiles As New List(Of ImageHistoryInfo)()
        Dim result As String = ""
        Dim resultPath As String = ""

        Dim serialComService As New clsComServiceHelper
        Dim cmdRes = serialComService.doCommand("FL000*.jpg", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)
        Dim files As String() = Split(cmdRes.resText, vbCrLf)
        Dim splitter As New Regex("\s+")

        Dim directory_name = ""
        For i As Integer = 0 To files.Length - 1
            If files(i).Contains("<directory>") Then
                directory_name = files(i).Substring(files(i).IndexOf("\") + 1)
            Else
                ' The line "FLE00" ends the scan; lines after it are ignored.
                If files(i) = "FLE00" Then
                    Exit For
                Else
                    Dim file As String() = splitter.Split(files(i))
                    ' Lines that do not split into four fields, such as headers and blanks, are
                    ' skipped instead of ending the scan.
                    If file.Length <> 4 Then
                        Continue For
                    End If
                    ' The current directory prefix goes before the file name, so files in
                    ' subdirectories are requested by their relative path.
                    Dim cmd_args As String = "FT110" + directory_name + file(3)

                    cmdRes = serialComService.doCommand(cmd_args, Nothing, Nothing, Nothing, Nothing, "0")
                    ' A transfer that does not return OK is skipped, and that file is left out of
                    ' the list.
                    If cmdRes.result <> com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                        Continue For
                    End If

                    resultPath = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, cmdRes.resFileName)
                    Dim bubDetail As New ImageHistoryInfo()
                    bubDetail.fileName = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, cmdRes.resFileName)
                    bubDetail.fileSize = Convert.ToInt32(file(2))
                    bubDetail.creationTime = DateTime.Parse(file(0) & " " & file(1))

                    imageFiles.Add(bubDetail)
                End If
            End If
        Next

        Return imageFiles
    End Function

    ''' <summary>
    ''' サムネイルを作成します。 
    ''' </summary>
    ''' <param name="srcImage">Image画像をサムネイル化する</param>
    ''' <param name="w">出力イメージの幅</param>
    ''' <param name="h">出力イメージの高さ</param>
    ''' <returns>作成されたサムネイル画像</returns>
    Private Function createThumbnail(ByVal srcImage As Image, ByVal w As Integer, ByVal h As Integer) As Image
        ' Fits the source into w by h and keeps its aspect ratio, centred on white. For 640 by 480
        ' into 100 by 60: dw is 0.15625 and dh is 0.125, so d is 0.125, giving 80 by 60 drawn at x
        ' 10, y 0. The caller owns and disposes the returned bitmap.
        Dim bmp As New Bitmap(w, h)

        Dim g As Graphics = Graphics.FromImage(bmp)

        '背景を白にする
        g.FillRectangle(Brushes.White, 0, 0, w, h)

        '幅と高さの比率を計算する
        Dim dw As Double = w / srcImage.Width
        Dim dh As Double = h / srcImage.Height
        Dim d As Double = Math.Min(dw, dh)

        '画像をw x hにおさめる
        Dim imgW As Integer = CInt(srcImage.Width * d)
        Dim imgH As Integer = CInt(srcImage.Height * d)
        '画像を描画する
        g.DrawImage(srcImage, (w - imgW) \ 2, (h - imgH) \ 2, imgW, imgH)

        ' リソース解放
        g.Dispose()

        'サムネイルのImageオブジェクトを返す
        Return bmp
    End Function
#End Region

#Region "バイトを変換します。"
    ''' <summary>
    ''' バイトを変換します。 
    ''' </summary>
    ''' <param name="data">変換するデータ</param>
    ''' <returns>変換されたデータ</returns>
    Private Function convertByteFormat(ByVal data As Long) As String
        ' Uses decimal units of 1000 with one decimal place: 999 gives "999 B", 1500 gives "1.5
        ' KB", and 2500000 gives "2.5 MB". The decimal separator follows the current culture.
        Dim strData As String = ""
        Dim ddataMB As Double = data / 1000000
        Dim ddataKB As Double = data / 1000

        If ddataMB >= 1 Then
            strData = ddataMB.ToString("0.0") & " MB"
        ElseIf ddataKB >= 1 Then
            strData = ddataKB.ToString("0.0") & " KB"
        Else
            strData = data.ToString & " B"
        End If
        Return strData
    End Function
#End Region

#Region "チェックされた画像を保存します。"
    ''' <summary>
    ''' Copies each checked item's temp file into the chosen folder, named by the item text, and
    ''' overwrites existing files. Any exception stops the loop and shows one message; files copied
    ''' before the failure stay in place.
    ''' </summary>
    Private Sub SaveCheckFiles()
        Try
            Using pFileFBD As New FolderBrowserDialog
            pFileFBD.Description = My.Resources.IMAGEHISTORY_FBD_CAPTION
            pFileFBD.RootFolder = Environment.SpecialFolder.Desktop
            pFileFBD.ShowNewFolderButton = True
            Dim FilePath As String = ""
            Dim strCheckFilePath As String = ""
            If pFileFBD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                For Each item As ListViewItem In lsvImageList.CheckedItems
                    FilePath = item.Tag.ToString()
                    strCheckFilePath = Path.Combine(pFileFBD.SelectedPath, item.Text)
                    File.Copy(FilePath, strCheckFilePath, True)
                Next
            End If
            End Using
        Catch ex As Exception
            Call showErrMsgbox(frm, My.Resources.IMAGEHISTORY_MSG_ERR_SAVE_FILES, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try
    End Sub
#End Region

#Region "画像の表示形式を変更する"
    ''' <summary>
    ''' View type 0 shows large icons keyed by each item's thumbnail name; any other value shows
    ''' details with the shared generic icon.
    ''' </summary>
    Private Sub changeViewOfListView(ByVal viewType As Integer)
        If viewType = 0 Then
            lsvImageList.View = View.LargeIcon
            For Each itm As ListViewItem In lsvImageList.Items
                itm.ImageKey = itm.Name
            Next
        Else
            lsvImageList.View = View.Details
            For Each itm As ListViewItem In lsvImageList.Items
                itm.ImageKey = IMG_ICON_KEY
            Next
        End If
    End Sub
#End Region

End Class
