' Implements a maintenance-screen control that fetches captured image files from a connected
' device, lists them with thumbnails, previews a selected image together with its paired image,
' and copies chosen files to a user-selected folder. A BackgroundWorker drives each refresh.
' DoWork lists the files and downloads them through clsComServiceHelper into the temp folder, then
' marshals to the UI thread to rebuild the ListView. ProgressChanged and RunWorkerCompleted update
' the progress label and stop the form's progress bar. Files whose names split into a date stamp,
' a number and an x or y part are paired, and each item's fourth subitem holds the partner's path,
' which preview and check mirroring read.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports com_service

''' <summary>
''' updateData starts a refresh, and finalizeProcess cancels a running refresh and disposes the two
''' preview panels' background images, which this control owns and replaces on every preview.
''' </summary>
Public Class uctImageHistory_T72
    Inherits uctBase
    ''' <summary>
    ''' Progres Percent
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum PRGRESS_PER
        ''' <summary>
        ''' These values are passed as ProgressPercentage to ReportProgress and matched back in
        ''' bgwUpdateData_ProgressChanged, so they act as stage codes rather than a steady
        ''' percentage. IMGHT_FLGET is reported once after counting and again after every downloaded
        ''' file.
        ''' </summary>
        START = 5
        IMGHT_FLGET = 10
        IMGHT_DSIP = 30
        ''' <summary>
        ''' Reported only when the list update finishes without cancellation; ProgressChanged has no
        ''' case for it, so the label keeps the state IMGHT_DSIP left.
        ''' </summary>
        END_END = 100
    End Enum
    ''' <summary>
    ''' Created in init and assigned as lsvImageList.ListViewItemSorter; ColumnClick changes its
    ''' Column and then calls Sort.
    ''' </summary>
    Private listViewItemSorter As ListViewItemComparer
    ''' <summary>
    ''' Key of the single small icon in imgSmallIcon. In Details view every item's ImageKey is
    ''' switched to it, while LargeIcon view uses the per-file thumbnail key.
    ''' </summary>
    Private Const IMG_ICON_KEY As String = "icon"
    ''' <summary>
    ''' Compared against the results of judXY, which are lowercase "x", "y" or empty.
    ''' </summary>
    Private Const JUD_X As String = "x"
    Private Const JUD_Y As String = "y"
    ''' <summary>
    ''' Download counters shared between getImageFiles on the worker thread and ProgressChanged on
    ''' the UI thread, which puts them into the progress label; DoWork resets both to zero at the
    ''' start of each run.
    ''' </summary>
    Private DisplayImageProgressIndex As Integer = 0
    Private DisplayImageProgressListCount As Integer = 0

    ''' <summary>
    ''' Contstructor.
    ''' </summary>
    ''' <param name="_frm">Calling form.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm
        ' init runs after InitializeComponent because it fills the designer's controls, image
        ' lists and column headers and attaches handlers to them.
        init()

    End Sub

    ''' <summary>
    ''' 画像ヒストリー情報格納クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private Class ImageHistoryInfo
        ''' <summary>
        ''' Full local path of the downloaded file in the temp folder; it becomes the ListView
        ''' item's Tag and is the file loaded for the thumbnail.
        ''' </summary>
        Private _fileName As String = ""
        ''' <summary>
        ''' Byte size taken from the device listing, not from the local file.
        ''' </summary>
        Private _fileSize As Integer = 0
        ''' <summary>
        ''' Set from the date stamp in the file name, or to DateTime.MaxValue when no stamp parses,
        ''' which updateImageHistory shows as a placeholder.
        ''' </summary>
        Private _creationTime As DateTime = DateTime.MinValue

        ''' <summary>
        ''' 画像ファイルのformat変数
        ''' </summary>
        ''' <value>ステータス</value>
        ''' <returns>画像ファイルのformat変数</returns>
        ''' <remarks></remarks>
        Public Property fileName() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                Me._fileName = value
            End Set
        End Property
        ''' <summary>
        ''' 画像ファイルの大きさ
        ''' </summary>
        ''' <value>画像ファイルの大きさ</value>
        ''' <returns>画像ファイルの大きさ</returns>
        ''' <remarks></remarks>
        Public Property fileSize() As Integer
            Get
                Return _fileSize
            End Get
            Set(ByVal value As Integer)
                Me._fileSize = value
            End Set
        End Property
        ''' <summary>
        ''' 画像ファイルの作成日
        ''' </summary>
        ''' <value>画像ファイルの作成日</value>
        ''' <returns>画像ファイルの作成日</returns>
        ''' <remarks></remarks>
        Public Property creationTime() As DateTime
            Get
                Return _creationTime
            End Get
            Set(ByVal value As DateTime)
                Me._creationTime = value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' This class is in order to sort lsvImageList.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ListViewItemComparer
        Implements IComparer

        Private _column As Integer
        Private _order As SortOrder
        Private _mode As ComparerMode
        Private _columnModes As ComparerMode()

        ''' <summary>
        ''' Current column.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>If clicked header of the same column with current column,
        ''' order of sorting will be changed.</remarks>
        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal value As Integer)
                ' Setting the same column again flips Ascending and Descending, so a second click
                ' on a header reverses the sort. None stays None, and a different column keeps the
                ' current order.
                If _column = value Then
                    If _order = SortOrder.Ascending Then
                        _order = SortOrder.Descending
                    ElseIf _order = SortOrder.Descending Then
                        _order = SortOrder.Ascending
                    End If
                End If
                _column = value
            End Set
        End Property

        ''' <summary>
        ''' The order of sort.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Order() As SortOrder
            Get
                Return _order
            End Get
            Set(ByVal value As SortOrder)
                _order = value
            End Set
        End Property

        ''' <summary>
        ''' Compare mode of all columns.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Mode() As ComparerMode
            Get
                Return _mode
            End Get
            Set(ByVal value As ComparerMode)
                _mode = value
            End Set
        End Property

        ''' <summary>
        ''' Compare mode of each column.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public WriteOnly Property ColumnModes() As ComparerMode()
            Set(ByVal value As ComparerMode())
                ' Per-column modes indexed by column number; when set and long enough, Compare
                ' uses the entry for the current column instead of Mode.
                _columnModes = value
            End Set
        End Property

        ''' <summary>
        ''' Compare mode of all columns.
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum ComparerMode
            ''' <summary>
            ''' Chooses how Compare reads subitem text: as text, as an Integer, or as a DateTime.
            ''' </summary>
            [String]
            [Integer]
            [DateTime]
        End Enum

        '      ----------------------------------------------------------------------
        '      Summary  : コンストラクタ
        '      Argument : col : ソートする列番号
        '                 ord : ソートの順序
        '                 cmod: 比較するタイプ
        '      Return   : 無し
        '      Caption  :
        '      ----------------------------------------------------------------------
        Public Sub New(ByVal col As Integer, _
                       ByVal ord As SortOrder, _
                       ByVal cmod As ComparerMode)
            _column = col
            _order = ord
            _mode = cmod
        End Sub

        '      ----------------------------------------------------------------------
        '      Summary  :  コンストラクタ
        '                  デフォルトでAcending順にソートする
        '      Argument :  無し
        '      Return   : 無し
        '      Caption  :
        '      ----------------------------------------------------------------------
        Public Sub New()
            ' Defaults to the first column, ascending, compared as text.
            _column = 0
            _order = SortOrder.Ascending
            _mode = ComparerMode.String
        End Sub

        '      ----------------------------------------------------------------------
        '      Summary  : x が y より小さい時はマイナスの数を返し、等しいときは0、
        '                 大きいときはプラスの数を返す
        '      Argument : x : ListViewItem
        '                 y : 比較するもう一つのObject
        '      Return   : comp : 比較した結果
        '      Caption  :
        '      ----------------------------------------------------------------------
        Public Function Compare(ByVal x As Object, _
                                ByVal y As Object) As Integer _
                                Implements IComparer.Compare
            Dim comp As Integer = 0
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)

            ' This overwrites _mode itself, so after a comparison the Mode property returns the
            ' mode of the last column sorted.
            If _columnModes IsNot Nothing And _columnModes.Length > _column Then
                _mode = _columnModes(_column)
            End If

            Select Case _mode
                Case ComparerMode.String
                    ' Compares the current column's subitem text using the current culture's
                    ' string rules.
                    comp = String.Compare(itemX.SubItems(_column).Text, _
                                          itemY.SubItems(_column).Text)
                Case ComparerMode.Integer
                    ' Parses both texts as integers and returns their difference, e.g. 12 and 5
                    ' give 7; text that is not an integer makes Integer.Parse throw.
                    comp = Integer.Parse(itemX.SubItems(_column).Text) - _
                        Integer.Parse(itemY.SubItems(_column).Text)
                Case ComparerMode.DateTime
                    ' Both texts are parsed with DateTime.Parse under the current culture before
                    ' they are compared.
                    comp = Date.Compare(DateTime.Parse(itemX.SubItems(_column).Text), DateTime.Parse(itemY.SubItems(_column).Text))
            End Select

            ' Descending negates the result so the ListView reverses its order; None makes every
            ' pair equal, which leaves the order to the sort algorithm.
            If _order = SortOrder.Descending Then
                comp = -comp
            ElseIf _order = SortOrder.None Then
                comp = 0
            End If

            Return comp
        End Function
    End Class

#Region "Private Delegate Function"
    '****************************************************************************
    '   Summary  : Delegate function declaration
    '****************************************************************************
    Private Delegate Sub updateImageHistory_Delegate(ByVal imageFiles As List(Of ImageHistoryInfo), ByVal worker As BackgroundWorker)
#End Region
#Region "Private Event Function"
    ''' <summary>
    ''' For Update of ListView Infomation
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Event</param> 
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork
        ' Runs on the worker thread: it counts and downloads the files, then hands the list to
        ' updateImageHistory, which marshals to the UI thread. Cancellation is checked after each
        ' stage so that e.Cancel is set and RunWorkerCompleted logs it.
        Dim worker As BackgroundWorker = DirectCast(sender, BackgroundWorker)
        Dim imageFiles As List(Of ImageHistoryInfo)

        ' Sets this thread's culture from the configured language before any resource string is
        ' read here.
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo().language)

        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)
        worker.ReportProgress(PRGRESS_PER.START)

        ' Counters start at zero so the label counts only this run's files.
        Me.DisplayImageProgressListCount = 0
        Me.DisplayImageProgressIndex = 0
        imageFiles = Nothing
        ' getImageFiles returns Nothing only when it sees a pending cancellation.
        ' CancellationPending stays set for the rest of the run, so the check below keeps Nothing
        ' away from updateImageHistory.
        imageFiles = getImageFiles(e, worker)

        If worker.CancellationPending = True Then
            e.Cancel = True

        Else
            ' Hides the progress label before the list is rebuilt.
            worker.ReportProgress(PRGRESS_PER.IMGHT_DSIP)
            ' Update Imageic History
            updateImageHistory(imageFiles, worker)

            If worker.CancellationPending = True Then
                e.Cancel = True

            Else
                ' Complete.
                worker.ReportProgress(PRGRESS_PER.END_END)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changed Progress percent 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_ProgressChanged(ByVal sender As System.Object, _
                                              ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwUpdateData.ProgressChanged
        Dim PrgPer As Integer
        Dim lblStr As String

        Try
            ' Runs on the UI thread, so controls can be touched here; an exception is only logged.
            PrgPer = e.ProgressPercentage
            Select Case PrgPer
                Case PRGRESS_PER.START
                    ' lblProgress OFF
                    lblProgressImg.Visible = False

                Case PRGRESS_PER.IMGHT_FLGET
                    ' lblProgress ON
                    lblProgressImg.Visible = True
                    ' The resource text carries literal X and Y placeholders. Every X is replaced
                    ' with the current index and every Y with the total, so index 3 of 10 shows 3
                    ' and 10.
                    lblStr = My.Resources.APPLICATION_LBL_UPLOADING_FLGET.Replace("X", CStr(DisplayImageProgressIndex)).Replace("Y", CStr(DisplayImageProgressListCount))

                    lblProgressImg.Text = lblStr

                Case PRGRESS_PER.IMGHT_DSIP
                    ' lblProgress OFF
                    lblProgressImg.Visible = False

            End Select
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Callback for update future checking list information.
    ''' </summary>
    ''' <param name="sender">Sender.</param>
    ''' <param name="e">Event agruments.</param>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, _
                                                 ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        ' The Finally block stops the progress bar after success, error and cancellation alike,
        ' pairing with startProgressBar in DoWork.
        Try
            ' Errors thrown in DoWork arrive here through e.Error. A clsMainteAppException shows
            ' its own message, while any other exception shows the generic undefined-error text.
            If Not e.Error Is Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    pbLogWriter.writeError(e.Error)
                    ' The last argument is a distinct code for each call site that shows an error
                    ' box.
                    common.modUtil.showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctImageHistory_T72_1")

                ElseIf TypeOf e.Error Is Exception Then
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctImageHistory_T72_2")
                End If

            ElseIf e.Cancelled Then
                ' A cancelled run is only logged; no message is shown.
                pbLogWriter.writeInfomation("Cancelled")
            End If

        Catch ex As Exception
            ' Write log.
            pbLogWriter.writeError(ex)

        Finally
            ' Stop Progress bar.
            frm.stopProgressBar()
        End Try
    End Sub
  

    ''' <summary>
    ''' When Dubbleclick or Enterkey
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Event</param> 
    ''' <remarks></remarks>
    Private Sub lsvImageList_ItemActivate(ByVal sender As Object, _
                                          ByVal e As System.EventArgs)
        Try
            ' Activation with nothing selected is ignored, because previewImage reads
            ' SelectedItems(0).
            If lsvImageList.SelectedIndices.Count = 0 Then
                Return

            End If
            previewImage()

        Catch ex As clsMainteAppException
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_3")

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_4")

        End Try

    End Sub

    ''' <summary>
    ''' Click Save Files
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Event</param> 
    ''' <remarks></remarks>
    Private Sub btnSaveFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ListViewItem

        ' The button text doubles as its state. In select mode the button shows checkboxes and
        ' relabels itself to save; in save mode it saves and returns to select mode.
        If btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE Then
            ' When "Save Files" button
            If lsvImageList.CheckedItems.Count > 0 Then
                ' Saving runs before the checkboxes are turned off, since it reads CheckedItems.
                SaveCheckFiles()
            End If
            lsvImageList.CheckBoxes = False
            CheckBoxAll.Visible = False
            ' Clearing CheckBoxAll raises CheckedChanged, which unchecks every item so no marks
            ' survive into the next selection.
            CheckBoxAll.Checked = False
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT

        Else
            ' Unchecks everything before the checkboxes are shown, so each selection starts empty.
            For Each item In lsvImageList.Items
                item.Checked = False
            Next

            lsvImageList.CheckBoxes = True
            CheckBoxAll.Visible = True
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE

        End If
    End Sub


    ''' <summary>
    ''' Change View    
    ''' ("LargeIcons,Details,SmallIcon,List,Tile"Generate 5 species)
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Event</param> 
    ''' <remarks></remarks>
    Private Sub cmbSelectView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSelectView.SelectedIndexChanged
        Try
            ' Index 0 is Large Icon and 1 is Details, matching the order of the items added in
            ' init.
            Me.changeViewOfListView(cmbSelectView.SelectedIndex)

        Catch ex As clsMainteAppException
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_5")

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_6")

        End Try

    End Sub

    ''' <summary>
    ''' When ColumnHeader clicked
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">Event</param>
    ''' <remarks></remarks>
    Private Sub lsvImageList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvImageList.ColumnClick
        Try
            ' Sets the sort column, which toggles the direction when the same header is clicked
            ' twice, then resorts with the new settings.
            listViewItemSorter.Column = e.Column
            Me.lsvImageList.Sort()

        Catch ex As clsMainteAppException
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_7")

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_8")

        End Try
    End Sub

    ''' <summary>
    ''' Change check item of connect file
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Itemchecked check status</param> 
    ''' <remarks></remarks>
    Private Sub connectedCheckItem(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvImageList.ItemChecked
        Try
            ' Mirrors the change onto the item's x/y partner. The partner's own ItemChecked call
            ' finds the first item already matching and stops there.
            Me.changeCheckConnectFile(e.Item.Index, e.Item.Checked)

        Catch ex As clsMainteAppException
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_9")

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_10")

        End Try
    End Sub

    ''' <summary>
    ''' Change check item of all when checkboxAll checked
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">From Event</param> 
    ''' <remarks></remarks>
    Private Sub CheckBoxAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxAll.CheckedChanged
        Dim item As ListViewItem

        ' Each item change raises ItemChecked, so partner mirroring runs for every item as well.
        If CheckBoxAll.Checked = True Then
            'Check TRUE
            For Each item In lsvImageList.Items
                item.Checked = True
            Next
        Else
            'Check FALSE
            For Each item In lsvImageList.Items
                item.Checked = False
            Next
        End If

    End Sub
#End Region
#Region "Public Function for form module."
    ''' <summary>
    ''' Get Update data.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateData()
        Try
            ' Requests made while a refresh is running are ignored rather than queued.
            If (Not Me.bgwUpdateData.IsBusy) Then
                Me.bgwUpdateData.RunWorkerAsync()
            End If

        Catch ex As Exception
            ' Write log.
            pbLogWriter.writeError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Finalize process.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub finalizeProcess()
        ' cancelUpdateData only requests cancellation and does not wait for the worker to stop
        ' before the images below are disposed.
        Call cancelUpdateData()
        If pnlImageHistory1.BackgroundImage IsNot Nothing Then
            pnlImageHistory1.BackgroundImage.Dispose()
        End If
        If pnlImageHistory2.BackgroundImage IsNot Nothing Then
            pnlImageHistory2.BackgroundImage.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Cancel of Update data(backgroundworker).
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub cancelUpdateData()
        If Me.bgwUpdateData.IsBusy Then
            Me.bgwUpdateData.CancelAsync()
        End If
    End Sub

#End Region
#Region "Private function."

    ''' <summary>
    ''' Initialize process
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub init()
        ' ItemActivate and btnSaveFiles.Click are attached here through eventCommonProc wrappers
        ' instead of Handles clauses, so each call passes through that common procedure.
        AddHandler Application.Idle, AddressOf Application_Idle
        AddHandler lsvImageList.ItemActivate, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf lsvImageList_ItemActivate), sender, e, False)
        AddHandler btnSaveFiles.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf btnSaveFiles_Click), sender, e, False)

        lblLabelImageName1.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME
        lblLabelImageName2.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME

        ' Set Large Image
        imgImageHistory.Images.Add(My.Resources.IMG_SPLICER_DISPLAY)
        btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT
        CheckBoxAll.Text = My.Resources.IMAGEHISTORY_CHECKBOX_ALL
        CheckBoxAll.Visible = False

        ' Set cmbSelectView
        cmbSelectView.Items.Clear()
        ' The order of these two entries is the view index that changeViewOfListView reads: 0 for
        ' Large Icon, and any other value for Details.
        cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_LARGE_ICON)
        cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_DETAIL)
        cmbSelectView.SelectedIndex = 0

        ' Set Small Image
        imgSmallIcon.Images.Add(IMG_ICON_KEY, My.Resources.IMG_IMAGE_HISTORY)

        ' Set column width.
        Dim columnFilename As ColumnHeader = New ColumnHeader
        Dim columnSize As ColumnHeader = New ColumnHeader
        Dim columnDatetime As ColumnHeader = New ColumnHeader
        ' TrimEnd drops any trailing colons from the shared file-name label text so it can serve
        ' as the column header.
        columnFilename.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME.TrimEnd(":"c)
        columnFilename.Width = 250
        columnSize.Text = My.Resources.IMAGEHISTORY_LBL_SIZE
        columnSize.Width = 150
        columnDatetime.Text = My.Resources.IMAGEHISTORY_LBL_CREATION_TIME
        columnDatetime.Width = 300

        lsvImageList.Columns.Clear()
        lsvImageList.Columns.AddRange(New ColumnHeader() {columnFilename, columnSize, columnDatetime})

        ' Create an instance of a ListView column sorter and assign it 
        ' to the ListView control.
        listViewItemSorter = New ListViewItemComparer
        ' All three columns compare as text, so the size and date columns sort by their displayed
        ' strings.
        listViewItemSorter.ColumnModes = New ListViewItemComparer.ComparerMode() { _
                                                ListViewItemComparer.ComparerMode.String, _
                                                ListViewItemComparer.ComparerMode.String, _
                                                ListViewItemComparer.ComparerMode.String _
                                            }
        Me.lsvImageList.ListViewItemSorter = listViewItemSorter

        ' Restores the last saved view. Setting SelectedIndex afterwards also raises
        ' SelectedIndexChanged, which applies the same view again.
        Me.changeViewOfListView(settingInfoAccessHelper.getMainteAppStatusInfo().imageHistoryView)
        cmbSelectView.SelectedIndex = settingInfoAccessHelper.getMainteAppStatusInfo().imageHistoryView

        ' Hide progress bar.
        lblProgressImg.Visible = False

    End Sub

    ''' <summary>
    ''' Preview of image
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub previewImage()
        Dim filePathX As String
        Dim filePathY As String
        Dim copyFilePathX As String
        Dim copyFilePathY As String

        ' Get file paths of the selected item.
        filePathY = Me.lsvImageList.SelectedItems(0).Tag.ToString()
        ' The Tag holds this item's local path. SubItems(3) holds the partner image's path written
        ' by connectedFiles, or is empty for an unpaired image.
        filePathX = Me.lsvImageList.SelectedItems(0).SubItems(3).Text

        ' Delete image.
        If pnlImageHistory1.BackgroundImage IsNot Nothing Then
            ' The old images are disposed before the temp copies are overwritten, since
            ' Image.FromFile keeps its file locked until disposal.
            pnlImageHistory1.BackgroundImage.Dispose()
        End If
        If pnlImageHistory2.BackgroundImage IsNot Nothing Then
            pnlImageHistory2.BackgroundImage.Dispose()
        End If

        ' Set Background img.
        pnlImageHistory1.BackgroundImage = Nothing
        lblImageName2.Text = ""

        pnlImageHistory2.BackgroundImage = Nothing
        lblImageName1.Text = ""

        ' Display preview image.
        copyFilePathY = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "imageHistoryCopy")
        ' Each image is shown from a copy under a fixed temp name, so the lock taken by
        ' Image.FromFile falls on the copy and the listed file can still be copied by Save Files.
        ' The same copy name is overwritten on every preview.
        File.Copy(filePathY, copyFilePathY, True)
        ' The original path, not the copy, is passed for the x/y decision and the label text.
        setPnlImageHistory(filePathY, copyFilePathY)

        ' Only paired images have a second path, and each image lands in the panel chosen by its
        ' own x or y part.
        If filePathX.Equals("") = False Then
            copyFilePathX = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "imageHistoryCopy1")
            File.Copy(filePathX, copyFilePathX, True)
            setPnlImageHistory(filePathX, copyFilePathX)
        End If
    End Sub


    ''' <summary>
    ''' Display image in splice variation image.
    ''' </summary>
    ''' <param name="filePath">Image file path.</param>
    ''' <param name="copyFilePath">Image file path.</param>
    ''' <remarks></remarks>
    Private Sub setPnlImageHistory(ByVal filePath As String, ByVal copyFilePath As String)
        Dim imageFileInfo As FileInfo = New FileInfo(filePath)
        Dim bytFilesize As Long = imageFileInfo.Length

        ' x images go to pnlImageHistory2 with lblImageName1. y images, and names judXY cannot
        ' classify, go to pnlImageHistory1 with lblImageName2.
        Dim resultJudXY As String = judXY(filePath)
        If resultJudXY.Equals(JUD_X) Then
            pnlImageHistory2.BackgroundImage = Image.FromFile(copyFilePath)
            lblImageName1.Text = Path.GetFileName(filePath)

        ElseIf resultJudXY.Equals(JUD_Y) OrElse resultJudXY.Equals("") Then
            pnlImageHistory1.BackgroundImage = Image.FromFile(copyFilePath)
            lblImageName2.Text = Path.GetFileName(filePath)

        End If
    End Sub

    ''' <summary>
    ''' ItemChecked of Connect file change
    ''' </summary>
    ''' <param name="index">Index of the checked item</param> 
    ''' <param name="checked">Check status</param> 
    ''' <remarks></remarks>
    Private Sub changeCheckConnectFile(ByVal index As Integer, _
                                           ByVal checked As Boolean)

        ' Gets となりのファイルパス
        Dim filePathTonari As String = Me.lsvImageList.Items(index).SubItems(3).Text
        ' An empty value means there is no partner, so there is nothing to mirror.
        If filePathTonari.Equals("") Then
            ' 単体static画像は片方(Y)のみの状態のため、すでに処理済み
            Return

        End If

        Dim itemTonari As ListViewItem = Nothing
        Dim fileName As String = Path.GetFileName(filePathTonari)

        ' The partner is looked up by item Name, which updateImageHistory sets to the file name,
        ' so the match is by file name rather than by full path.
        For i As Integer = 0 To Me.lsvImageList.Items.Count - 1
            If Me.lsvImageList.Items(i) IsNot Nothing AndAlso _
                     fileName.Equals(Me.lsvImageList.Items(i).Name) Then
                ' 該当行発見
                itemTonari = Me.lsvImageList.Items(i)
                Exit For

            End If
        Next

        If itemTonari Is Nothing Then
            ' 該当行が見つからない
            Return

        End If

        ' Only a differing state is changed, which stops the ItemChecked events on the two items
        ' from bouncing back and forth.
        If checked = True And itemTonari.Checked = False Then
            itemTonari.Checked = True

        ElseIf checked = False And itemTonari.Checked = True Then
            itemTonari.Checked = False

        End If

    End Sub

    ''' <summary>
    ''' Return image is "X".or "Y".
    ''' </summary>
    ''' <param name="fileName">Image file information.</param>
    ''' <returns>String if tag is x,return "X", if tag is y,return "Y", else "".</returns>
    ''' <remarks></remarks>
    Private Function judXY(ByVal fileName As String) As String
        Dim lastPos As Integer = -1
        Dim fileNames() As String
        Dim retVal As String
        Dim judFileName As String

        judFileName = Path.GetFileName(fileName)
        ' Only names with exactly two underscores qualify; for example, "<stamp>_12_x.png" splits
        ' into three parts.
        fileNames = judFileName.Split("_"c)

        ' Any failing check returns empty, which callers treat as an unpaired image.
        If fileNames.Length <> 3 Then
            retVal = ""
        ElseIf tryDateParse(fileNames(0)) = False Then
            retVal = ""
        ElseIf IsNumeric(fileNames(1)) = False Then
            retVal = ""
        Else
            ' LastIndexOf returns 0 only when the third part begins with "x." and has no later
            ' "x.". For example, "x.png" gives x, while "ax.png" or "x.x.png" give empty. The y
            ' test follows the same rule.
            lastPos = fileNames(2).LastIndexOf("x.")
            If lastPos = 0 Then
                retVal = "x"
            Else
                lastPos = fileNames(2).LastIndexOf("y.")
                If lastPos = 0 Then
                    retVal = "y"
                Else
                    retVal = ""
                End If
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Try parse DateTime
    ''' </summary>
    ''' <param name="dateString">File name (like 20070301210128)</param>
    ''' <returns>if return true, it's DateTime, else false </returns>
    ''' <remarks></remarks>
    Private Function tryDateParse(ByVal dateString As String) As Boolean
        Dim resultDt As DateTime = DateTime.MinValue
        ' TryParseExact uses the invariant culture and the format yyyyMMdHHmmss and leaves
        ' resultDt at MinValue on failure. Success is then detected by comparing with MinValue,
        ' not by its Boolean return.
        DateTime.TryParseExact(dateString, "yyyyMMdHHmmss", DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None, resultDt)
        Return Date.Compare(DateTime.MinValue, resultDt) <> 0
    End Function

    ''' <summary>
    ''' Update image history list.
    ''' </summary>
    ''' <param name="imageFiles">Image file information.</param>
    ''' <param name="worker">Background worker.</param>
    ''' <remarks></remarks>
    Private Sub updateImageHistory(ByVal imageFiles As List(Of ImageHistoryInfo), ByVal worker As BackgroundWorker)
        ' Called from DoWork on the worker thread. Invoke reruns this method on the UI thread and
        ' blocks until it returns, so DoWork's cancellation check after the call sees the finished
        ' list.
        If Me.InvokeRequired Then
            ' Invoke
            Dim FuncDelegate As New updateImageHistory_Delegate(AddressOf Me.updateImageHistory)
            Me.Invoke(FuncDelegate, New Object() {imageFiles, worker})
            Exit Sub

        ElseIf worker.CancellationPending = True Then
            pbLogWriter.writeDebug("Cancel(1)")
            Return

        End If

        Dim preViewHeight As Integer = 50
        Dim preViewWidth As Integer = 60

        ' Delete ListView item.
        If pnlImageHistory1.BackgroundImage IsNot Nothing Then
            pnlImageHistory1.BackgroundImage.Dispose()
        End If
        If pnlImageHistory2.BackgroundImage IsNot Nothing Then
            pnlImageHistory2.BackgroundImage.Dispose()
        End If
        ' Preview images and name labels are cleared along with the items, so no preview from the
        ' previous run remains beside the new list.
        Me.lsvImageList.Items.Clear()

        ' Delete args
        pnlImageHistory1.BackgroundImage = Nothing
        lblImageName2.Text = ""

        pnlImageHistory2.BackgroundImage = Nothing
        lblImageName1.Text = ""

        ' Clear Image List
        imgImageHistory.Images.Clear()

        ' Set Size of Image List
        imgImageHistory.ImageSize = New Size(preViewHeight, preViewWidth)
        ' ImageSize is width 50 and height 60 here, and createThumbnail below is called with the
        ' same 50 and 60, so the thumbnails match the list's image slots.
        lsvImageList.LargeImageList = imgImageHistory
        ' Mono's ImageList keeps an added image uncopied until its handle exists, and each thumbnail
        ' below is disposed right after Add: the handle is made first so that Add copies it.
        Dim imageListHandle As IntPtr = imgImageHistory.Handle

        ' The list is already empty at this point, so an empty result leaves a blank list.
        If imageFiles.Count = 0 Then
            'When values didn't exist
            Return
        End If

        Dim dateTimeFormat As String = ""
        ' English uses day-first dates, and every other language gets year-first dates.
        If settingInfoAccessHelper.getFixedMainteAppInfo().language = "en" Then
            dateTimeFormat = "dd/MM/yyyy HH:mm:ss"
        Else
            dateTimeFormat = "yyyy/MM/dd HH:mm:ss"
        End If

        ' Cancellation is checked before each file. Items already added stay in the list, and
        ' connectedFiles is skipped.
        For i As Integer = 0 To imageFiles.Count - 1
            If worker.CancellationPending = True Then
                pbLogWriter.writeDebug("Cancel(2)")
                Return

            End If

            ' The full image is loaded only to build its thumbnail. Both are disposed at the end
            ' of each pass, after Add has copied the thumbnail into the ImageList.
            Dim information As ImageHistoryInfo = imageFiles(i)
            ' Create original resolution image.

            Using original As Image = Image.FromFile(information.fileName)
                ' Create Small size image
                Using thumbnail As Image = createThumbnail(original, preViewHeight, preViewWidth)
                    ' Add Small image
                    imgImageHistory.Images.Add(Path.GetFileName(information.fileName), thumbnail)

                    Dim item As New ListViewItem
                    Dim itemSubItem1 As New ListViewItem.ListViewSubItem
                    Dim itemSubItem2 As New ListViewItem.ListViewSubItem
                    Dim itemSubItem3 As New ListViewItem.ListViewSubItem

                    ' Name, Text and ImageKey share the file name. Name is the key
                    ' changeCheckConnectFile searches, and ImageKey matches the thumbnail key just
                    ' added.
                    item.Name = Path.GetFileName(information.fileName)
                    item.Text = Path.GetFileName(information.fileName)
                    item.ImageKey = Path.GetFileName(information.fileName)
                    ' Tag keeps the full temp path, which preview, save and pairing read.
                    item.Tag = information.fileName
                    item.UseItemStyleForSubItems = False

                    itemSubItem1.Text = convertByteFormat(information.fileSize)
                    itemSubItem1.ForeColor = Color.Gray

                    ' MaxValue is the marker getImageFiles sets when the name has no readable date
                    ' stamp.
                    If Date.Compare(information.creationTime, DateTime.MaxValue) = 0 Then
                        '初期値の時
                        itemSubItem2.Text = "-/-/- -:-:-"
                    Else
                        itemSubItem2.Text = information.creationTime.ToString(dateTimeFormat)
                    End If
                    itemSubItem2.ForeColor = Color.Gray

                    ' This fourth subitem has no column; it stores the partner path that
                    ' connectedFiles fills in.
                    itemSubItem3.Text = String.Empty
                    itemSubItem3.ForeColor = Color.Gray

                    item.SubItems.Add(itemSubItem1)
                    item.SubItems.Add(itemSubItem2)
                    item.SubItems.Add(itemSubItem3)

                    lsvImageList.Items.Add(item)

                End Using
            End Using
        Next

        ' Reapplies the current view so each new item gets the right ImageKey: its thumbnail in
        ' Large Icon, or the shared icon in Details.
        Call Me.changeViewOfListView(cmbSelectView.SelectedIndex)
        Me.lsvImageList.Update()
        ' Pairing needs every item in place first, since it searches the whole list for each
        ' partner.
        Call connectedFiles()

    End Sub

    ''' <summary>
    ''' Connect files 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub connectedFiles()
        Dim filePath As String = String.Empty
        Dim filePathTonari As String = String.Empty
        Dim strTonari As String = String.Empty
        Dim judXYResult As String = String.Empty
        Dim splitWord As String = "_"
        ' Pairs each x image with the y image that has the same stamp and number, writing each
        ' one's path into the other's fourth subitem.
        For i As Int32 = 0 To lsvImageList.Items.Count - 1
            filePath = String.Empty
            filePathTonari = String.Empty
            strTonari = String.Empty
            filePath = lsvImageList.Items(i).Tag.ToString()
            judXYResult = judXY(filePath)
            ' Only x items start a search; y items get their subitem filled from the x side.
            If judXYResult.Equals(JUD_Y) OrElse judXYResult.Equals(String.Empty) Then
                Continue For
            End If

            ' 隣
            Dim fileNames() As String = Path.GetFileName(filePath).Split(CChar(splitWord))
            ' Builds the partner name by turning "x." into "y." in the third part, e.g.
            ' "<stamp>_3_x.png" becomes "<stamp>_3_y.png".
            strTonari = fileNames(0) & splitWord & fileNames(1) & splitWord & fileNames(2).Replace("x.", "y.")
            ' The partner path is joined to the temp folder, the same way getImageFiles built each
            ' Tag. A y file missing from the list leaves both subitems empty.
            filePathTonari = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, strTonari)

            For j As Int32 = 0 To lsvImageList.Items.Count - 1
                If filePathTonari.Equals(lsvImageList.Items(j).Tag) Then
                    lsvImageList.Items(i).SubItems(3).Text = filePathTonari
                    lsvImageList.Items(j).SubItems(3).Text = filePath
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Get image file from intelligent RMT.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getImageFiles(ByVal e As System.ComponentModel.DoWorkEventArgs, ByVal worker As BackgroundWorker) As List(Of ImageHistoryInfo)
        ' Lists the device folder, counts the entries, then downloads each one into the temp
        ' folder and returns its details. It returns Nothing as soon as a cancellation is seen.
        Dim strCmdText As String
        Dim result As List(Of ImageHistoryInfo) = New List(Of ImageHistoryInfo)
        Dim lastest As String = ""
        Dim filepath As String = ""

        Dim service As clsComServiceHelper = New clsComServiceHelper()

        If worker.CancellationPending = True Then
            pbLogWriter.writeDebug("Cancel(3)")
            Return Nothing

        End If

        ' Get log list.
        Dim cmdResult As clsCmdResInfo = service.doCommand("FL000splice_cap", Nothing, Nothing, Nothing, Nothing, "0")
        ' Each command result goes through checkSerialComResult before its text or file name is
        ' used.
        checkSerialComResult(cmdResult)
        Dim cmdResult2 As clsCmdResInfo = service.doCommand("FL000splice_cap/*/*/*/*", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdResult2)
        ' The second listing, with the wildcard path, is joined to the first before the text is
        ' split into CRLF-separated lines.
        Dim strLines() As String = Split(cmdResult.resText + cmdResult2.resText, vbCrLf)

        Dim regReplace As Regex = New Regex("\s+")

        For i As Integer = 0 To strLines.Length - 1
            ' Lines equal to FLE00 are skipped. Lines that do not split into exactly nine
            ' whitespace-separated fields are also skipped, which drops empty lines too.
            If strLines(i) = "FLE00" Then
                Continue For
            End If
            Dim line() As String = regReplace.Split(strLines(i))
            If line.Length <> 9 Then
                Continue For
            End If

            ' Entries whose first field starts with d are not counted or downloaded.
            If line(0).Chars(0) = "d" Then
                Continue For
            End If

            ' This first pass only counts, so the label can show the total before any download
            ' starts.
            DisplayImageProgressListCount = DisplayImageProgressListCount + 1

        Next

        ' Shows the label with index 0 and the full count.
        worker.ReportProgress(PRGRESS_PER.IMGHT_FLGET)
        If worker.CancellationPending = True Then
            pbLogWriter.writeDebug("Cancel(4)")
            Return Nothing

        End If

        For i As Integer = 0 To strLines.Length - 1
            If strLines(i) = "FLE00" Then
                Continue For
            End If
            Dim line() As String = regReplace.Split(strLines(i))
            If line.Length <> 9 Then
                Continue For
            End If

            If line(0).Chars(0) = "d" Then
                Continue For
            End If

            ' Field 8 holds the path. Removing the /opt/data/splice_cap/ prefix leaves the part
            ' after splice_cap that the FT110 request appends.
            line(8) = line(8).Replace("/opt/data/splice_cap/", "")

            DisplayImageProgressIndex = DisplayImageProgressIndex + 1
            ' Get log file.
            strCmdText = "FT110splice_cap/" & line(8)
            ' The file is downloaded into the temp folder, and the local file name comes from
            ' resFileName in the response, not from the listing.
            cmdResult = service.doCommand(strCmdText, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(cmdResult)
            filepath = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, cmdResult.resFileName)

            Dim information As ImageHistoryInfo = New ImageHistoryInfo()
            information.fileName = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, cmdResult.resFileName)
            ' Field 4 is taken as the byte size. Text that is not a number makes Convert.ToInt32
            ' throw, which ends the run with an error.
            information.fileSize = Convert.ToInt32(line(4))
            Dim dateParts() As String = Path.GetFileName(line(8)).Split("_"c)

            ' The stamp is the part of the listed file name before its first underscore; a name
            ' without a readable stamp gets MaxValue.
            If tryDateParse(dateParts(0)) = False Then
                'When datetime didn't get from filename, get DateTime.MaxValue
                information.creationTime = DateTime.MaxValue
            Else
                information.creationTime = DateTime.ParseExact(dateParts(0), "yyyyMMdHHmmss", DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None)
            End If

            result.Add(information)

            ' Reported after each file so the label shows the updated index.
            worker.ReportProgress(PRGRESS_PER.IMGHT_FLGET)
            If worker.CancellationPending = True Then
                pbLogWriter.writeDebug("Cancel(5)")
                Return Nothing

            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Create thumb nail
    ''' </summary>
    ''' <param name="sourceImage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createThumbnail(ByVal sourceImage As Image, ByVal w As Integer, ByVal h As Integer) As Image
        ' Draws the image scaled to fit inside a w by h white box, keeping its aspect ratio and
        ' centring it. The caller owns and disposes the returned bitmap.
        Dim bmp As Bitmap = New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' Background filling in white.
        g.FillRectangle(Brushes.White, 0, 0, w, h)

        ' Calculate display rate.
        Dim scaleWidth As Double = w / CDbl(sourceImage.Width)
        Dim scaleHeight As Double = h / CDbl(sourceImage.Height)

        ' Decide the display size depending on which ones have lower magnification 
        Dim drawScale As Double = Math.Min(scaleWidth, scaleHeight)

        ' Write thumbnail image drawing.
        Dim drawWidth As Integer = CInt(sourceImage.Width * drawScale)
        ' Example: a 640x480 source drawn into 50x60 gives scales 0.078 and 0.125. The smaller
        ' scale is used, so the image is drawn at 50x38 with offset (0, 11).
        Dim drawHeight As Integer = CInt(sourceImage.Height * drawScale)
        g.DrawImage(sourceImage, _
                    (w - drawWidth) \ 2, _
                    (h - drawHeight) \ 2, _
                    drawWidth, _
                    drawHeight)

        g.Dispose()

        Return bmp
    End Function

    ''' <summary>
    ''' Formats a byte count using decimal units of 1000: 1500000 gives "1.5 MB", 2500 gives "2.5
    ''' KB", and 999 gives "999 B". The decimal separator follows the current culture.
    ''' </summary>
    Private Function convertByteFormat(ByVal data As Long) As String

        Dim result As String = ""
        Dim dataMB As Double = data / 1000000
        Dim dataKB As Double = data / 1000

        If dataMB >= 1 Then
            result = dataMB.ToString("0.0") & " MB"
        ElseIf dataKB >= 1 Then
            result = dataKB.ToString("0.0") & " KB"
        Else
            result = data.ToString & " B"
        End If

        Return result
    End Function

    ''' <summary>
    ''' Save files "CheckBox=true"
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveCheckFiles()
        Dim item As ListViewItem

        Try
            ' Copies each checked item's local file into the chosen folder under its listed name,
            ' overwriting existing files. Any failure shows the save-error message and skips the
            ' remaining copies.
            Using dlg As New FolderBrowserDialog()

            ' Dialog's description
            dlg.Description = My.Resources.IMAGEHISTORY_FBD_CAPTION

            ' Select forder from "Desktop"
            dlg.RootFolder = System.Environment.SpecialFolder.Desktop

            ' Display NewFolderButton
            dlg.ShowNewFolderButton = True

            Dim filePath As String = ""
            Dim copy As String = ""

            ' Cancelling the dialog copies nothing.
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                For Each item In lsvImageList.CheckedItems
                    filePath = item.Tag.ToString
                    copy = Path.Combine(dlg.SelectedPath, item.Text)

                    'Save folder 
                    File.Copy(filePath, copy, True)

                Next
            End If
            End Using

        Catch ex As Exception
            common.modUtil.showErrMsgbox(frm, My.Resources.IMAGEHISTORY_MSG_ERR_SAVE_FILES, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctImageHistory_T72_11")

        End Try
    End Sub

    ''' <summary>
    ''' Change view of listview.
    ''' </summary>
    ''' <param name="viewType">View type of list view.</param>
    ''' <remarks></remarks>
    Private Sub changeViewOfListView(ByVal viewType As Integer)
        Dim item As ListViewItem

        ' 0 selects Large Icon with the per-file thumbnails; any other value selects Details with
        ' the shared small icon.
        If viewType = 0 Then
            ' Images change.
            Me.lsvImageList.View = View.LargeIcon
            For Each item In Me.lsvImageList.Items
                item.ImageKey = item.Name
            Next
        Else
            ' Images change.
            Me.lsvImageList.View = View.Details
            For Each item In Me.lsvImageList.Items
                item.ImageKey = IMG_ICON_KEY
            Next
        End If
    End Sub
#End Region


End Class
