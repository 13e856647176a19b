' Shows a list of captured image files fetched from a device, with thumbnail, size and
' creation-time columns, a two-panel preview of an X/Y image pair, column sorting, and copying of
' checked files to a chosen folder. updateData starts a BackgroundWorker whose DoWork fetches the
' file listing and then each file through clsComServiceHelper commands into the temp folder. It
' then marshals updateImageHistory onto the UI thread to rebuild the ListView and pair X and Y
' files through connectedFiles. Progress is reported as fixed PRGRESS_PER codes, and
' ProgressChanged builds its label text from two counter fields that the worker writes. Sub-item 3
' of each row holds the partner file's path, which preview and check mirroring both rely on, so
' connectedFiles must run after the list is filled.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Globalization
Imports common
Public Class uctImageHistory_Z2C
    Inherits uctBase

#Region "定数定義 "
    ''' <summary>
    ''' アイコンイメージキー
    ''' </summary>
    Private Const IMG_ICON_KEY As String = "icon"

    ''' <summary>
    ''' X画像、Y画像の判定値
    ''' </summary>
    Private Const JUD_X As String = "x"
    Private Const JUD_Y As String = "y"
#End Region

#Region "列挙体宣言"
    ''' <summary>
    ''' Each value serves both as a ReportProgress percentage and as a code that ProgressChanged
    ''' switches on: START hides the label, IMGHT_FLGET shows the per-file counter, IMGHT_DSIP hides
    ''' it again, and END_END has no case there.
    ''' </summary>
    Public Enum PRGRESS_PER
        ''' <summary>
        ''' 処理開始、終了（プログレスバーを消す）時のパーセント値
        ''' </summary>
        START = 5
        IMGHT_FLGET = 10
        IMGHT_DSIP = 30
        END_END = 100
    End Enum
#End Region

#Region "クラス定義"
    ''' <summary>
    ''' 画像ファイル情報クラス
    ''' </summary>
    Private Class ImageHistoryInfo

        ''' <summary>
        ''' ファイル名
        ''' </summary>
        Private _fileName As String

        ''' <summary>
        ''' ファイルのサイズ(byte)
        ''' </summary>
        Private _fileSize As Int32

        ''' <summary>
        ''' ファイルの作成日時
        ''' </summary>
        Private _creationTime As DateTime

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' Assigning Nothing to a DateTime gives its default value, DateTime.MinValue;
            ' getImageFiles always overwrites it with either a parsed time or the MaxValue marker.
            fileName = ""
            fileSize = 0
            creationTime = Nothing
        End Sub

        Public Property fileName() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                _fileName = value
            End Set
        End Property

        ''' <summary>
        ''' Size in bytes, taken from field 4 of the listing line; convertByteFormat turns it into
        ''' the size column text.
        ''' </summary>
        Public Property fileSize() As Int32
            Get
                Return _fileSize
            End Get
            Set(ByVal value As Int32)
                _fileSize = value
            End Set
        End Property

        ''' <summary>
        ''' DateTime.MaxValue here marks a remote name whose first part did not parse;
        ''' updateImageHistory shows it as dashes.
        ''' </summary>
        Public Property creationTime() As DateTime
            Get
                Return _creationTime
            End Get
            Set(ByVal value As DateTime)
                _creationTime = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' IComparer for lsvImageList: compares one sub-item column of two ListViewItems as text,
    ''' integer or date, then applies the sort direction; a per-column mode array, when set,
    ''' overrides Mode.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        ''' <summary>
        ''' 説明：このオブジェクトで比較する列を返すか設定する。
        ''' </summary>
        Private _column As Integer

        ''' <summary>
        ''' 説明：並び替える方法（昇順か降順）を返すか設定する
        ''' </summary>
        Private _order As SortOrder

        ''' <summary>
        ''' 説明：データがどのような文字列として比較されるかを設定する
        ''' When overridden in a derived class, gets or sets a value that specifies the way the data in the column is compared when sorted.
        ''' </summary>
        Private _mode As ComparerMode

        ''' <summary>
        ''' Optional per-column modes indexed by column number. When the array covers the current
        ''' column, Compare copies that entry into _mode, so Mode then reflects the last compared
        ''' column.
        ''' </summary>
        Private _columnModes As ComparerMode()

        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal value As Integer)
                ' Assigning the column already in use flips the direction, so repeated header
                ' clicks alternate; a new column keeps the current direction. The default column
                ' is 0 and the default order is Ascending, so the first click on column 0 sorts
                ' descending. None stays None.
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

        Public Property Order() As SortOrder
            Get
                Return _order
            End Get
            Set(ByVal value As SortOrder)
                _order = value
            End Set
        End Property

        Public Property Mode() As ComparerMode
            Get
                Return _mode
            End Get
            Set(ByVal value As ComparerMode)
                _mode = value
            End Set
        End Property

        Public WriteOnly Property ColumnModes() As ComparerMode()
            Set(ByVal value As ComparerMode())
                _columnModes = value
            End Set
        End Property

        Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
            _column = col
            _order = ord
            _mode = cmod
        End Sub

        ''' <summary>
        ''' Defaults used by init: first column, ascending, plain string comparison.
        ''' </summary>
        Public Sub New()
            _column = 0
            _order = SortOrder.Ascending
            _mode = ComparerMode.String
        End Sub

        'xがyより小さいときは-1、xとyが等しいときは0、
        ' xがyより大きいときは1を返す
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements IComparer.Compare

            Dim result As Integer = 0
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)

            ' The length check keeps a short or absent mode array from throwing; columns past its
            ' end use whatever _mode already holds.
            If _columnModes IsNot Nothing AndAlso _columnModes.Length > _column Then
                _mode = _columnModes(_column)
            End If
            Select Case _mode
                Case ComparerMode.String
                    ' init sets all three columns to String, so the size and date columns are
                    ' ordered by their displayed text, e.g. "9.0 KB" sorts after "10.0 KB".
                    result = String.Compare(itemX.SubItems(_column).Text, itemY.SubItems(_column).Text)
                Case ComparerMode.Integer
                    ' Both texts must parse as integers; a non-numeric cell raises FormatException
                    ' out of the sort.
                    result = Integer.Parse(itemX.SubItems(_column).Text) - Integer.Parse(itemY.SubItems(_column).Text)
                Case ComparerMode.DateTime
                    result = DateTime.Compare(DateTime.Parse(itemX.SubItems(_column).Text), DateTime.Parse(itemY.SubItems(_column).Text))
            End Select

            ' Negating inverts the ascending result for a descending sort; SortOrder.None makes
            ' every pair compare equal, so no ordering is imposed.
            If _order = SortOrder.Descending Then
                result = result * (-1)
            ElseIf _order = SortOrder.None Then
                result = 0
            Else
                '何もしない（昇順）
            End If

            Return result
        End Function

        ''' <summary>
        ''' Selects how Compare reads the cell text; the brackets let String and Integer be used as
        ''' member names.
        ''' </summary>
        Public Enum ComparerMode
            [String]
            [Integer]
            DateTime
        End Enum

    End Class
#End Region

#Region "メソッド定義"
    ''' <summary>
    ''' 説明：画像のリストを更新する処理をUIスレッドで実行するためのデリゲート
    ''' </summary>
    ''' <param name="imageFiles">画像ファイル情報</param>
    ''' <param name="worker">スレッドインスタンス</param>
    Private Delegate Sub updateImageHistory_Delegate( _
    ByVal imageFiles As List(Of ImageHistoryInfo), _
    ByVal worker As BackgroundWorker)

#End Region


#Region "プロパティ定義"
    ''' <summary>
    ''' The same instance is assigned to lsvImageList.ListViewItemSorter in init, so ColumnClick
    ''' only changes its Column and calls Sort.
    ''' </summary>
    Private listViewItemSorter As ListViewItemComparer

#End Region

#Region "コンストラクタ/デストラクタ"

    ''' <summary>
    ''' frm is kept for the error dialogs and the status-strip progress calls; init then wires
    ''' handlers, fills the view combo and columns, and applies the saved view setting.
    ''' </summary>
    Public Sub New(ByVal _frm As frmMainteApp)
        Me.InitializeComponent()
        frm = _frm
        Call init()
    End Sub

#End Region

#Region "画像ファイル履歴再表示用スレッド関数"
    ''' <summary>
    ''' 説明：非同期で実行される最新画像取得処理（別スレッドで処理を行う）
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork

        Dim w As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        ' Culture is per thread and the resource lookups below run on this worker thread, so the
        ' configured language is applied here.
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        'ステータスストリップのプログレスバー開始処理
        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        '経過を通報する
        w.ReportProgress(CInt(PRGRESS_PER.START))


        ' Both counters are reset before each run; getImageFiles counts and advances them, and
        ' ProgressChanged reads them on the UI thread for the label.
        DisplayImageProgressListCount = 0
        DisplayImageProgressIndex = 0
        Dim imageFiles As List(Of ImageHistoryInfo) = Nothing

        '保存された画像ファイルのリスト取得
        imageFiles = getImageFiles(e, w)

        ' getImageFiles returns Nothing only after it sees a cancellation request, and the flag
        ' stays set, so this check also keeps that Nothing from reaching updateImageHistory.
        If w.CancellationPending Then
            '  キャンセルされたとき
            e.Cancel = True
        Else
            ' IMGHT_DSIP hides the per-file counter label before the list is rebuilt.
            w.ReportProgress(CInt(PRGRESS_PER.IMGHT_DSIP))

            '画像履歴一覧を更新
            updateImageHistory(imageFiles, w)

            ' updateImageHistory may stop early on cancellation, so the flag is checked again
            ' before completion is reported.
            If w.CancellationPending Then
                '  キャンセルされたとき
                e.Cancel = True
            Else
                '経過を通報する
                w.ReportProgress(CInt(PRGRESS_PER.END_END))
            End If
        End If

    End Sub

    ''' <summary>
    ''' 説明：非同期で実行される自動更新処理（別スレッドで処理を行う）のUI表示処理
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub bgwUpdateData_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwUpdateData.ProgressChanged
        Try
            ' Percentages act as codes rather than bar positions; values without a case, such as
            ' END_END, change nothing here.
            Dim percentage As Integer = e.ProgressPercentage
            Select Case percentage
                Case CInt(PRGRESS_PER.START)
                    lblProgressImg.Visible = False
                Case CInt(PRGRESS_PER.IMGHT_FLGET)
                    lblProgressImg.Visible = True
                    ' The resource text carries the letters X and Y as placeholders. X becomes the
                    ' number of files handled so far and Y the total counted in the first pass of
                    ' getImageFiles, e.g. 3 of 12.
                    Dim words As String = My.Resources.APPLICATION_LBL_UPLOADING_FLGET
                    words = words.Replace("X", CStr(DisplayImageProgressIndex))
                    words = words.Replace("Y", CStr(DisplayImageProgressListCount))
                    lblProgressImg.Text = words
                Case CInt(PRGRESS_PER.IMGHT_DSIP)
                    lblProgressImg.Visible = False
            End Select
        Catch ex As Exception
            ' Errors here are only logged, not shown to the user.
            Call pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 説明：非同期で実行される自動更新処理（別スレッドで処理を行う）の終了処理
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        Try
            ' Application exceptions show their own message, and any other exception shows the
            ' generic undefined-error text; each dialog call carries its own suffixed identifier.
            If (e.Error IsNot Nothing) Then
                If TypeOf e.Error Is clsMainteAppException Then
                    '  例外エラーの場合
                    Call pbLogWriter.writeError(e.Error)
                    modUtil.showErrMsgbox(Me.frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, NameOf(uctImageHistory_Z2C) & "_1")
                ElseIf TypeOf e.Error Is Exception Then
                    '  未定義の例外エラーの場合
                    Call pbLogWriter.writeError(e.Error)
                    modUtil.showErrMsgbox(Me.frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, NameOf(uctImageHistory_Z2C) & "_2")
                End If
            ElseIf e.Cancelled Then
                '  キャンセルされた場合、何もしない
                Call pbLogWriter.writeInfomation("Cancelled")
            Else
                ' Normal completion needs no action; Return still runs the Finally block, so the
                ' progress bar is stopped on every path.
                Return
            End If
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
        Finally
            '  ステータスストリップのプログレスバー終了処理
            frm.stopProgressBar()
        End Try
    End Sub
#End Region

#Region "Event"

    ''' <summary>
    ''' 説明：Itemにカーソルが当たったとき、選択された時のイベントハンドラ
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub lsvImageList_ItemActivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Activation can fire with nothing selected, and previewImage reads SelectedItems(0),
            ' so at least one selected item is required.
            If Me.lsvImageList.SelectedIndices.Count = 0 Then
                Exit Sub
            End If
            Call previewImage()

        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(Me.frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_3")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_4")
        End Try
    End Sub

    ''' <summary>
    ''' 説明：選択した画像のデータをファイルに保存
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub btnSaveFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim item As ListViewItem
        ' The button is a two-state toggle keyed on its own caption: the first press enters check
        ' mode, and the second saves the checked files and leaves check mode.
        If btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE Then
            If Me.lsvImageList.CheckedItems.Count > 0 Then
                ' Saving happens only when at least one item is checked, but check mode is left
                ' either way.
                SaveCheckFiles()
            End If
            lsvImageList.CheckBoxes = False
            CheckBoxAll.Visible = False
            CheckBoxAll.Checked = False
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT
        Else
            ' Every check is cleared before the boxes are shown, so each selection starts empty;
            ' each change raises ItemChecked, which also mirrors to the paired file.
            For Each item In Me.lsvImageList.Items
                item.Checked = False
            Next item

            lsvImageList.CheckBoxes = True
            CheckBoxAll.Visible = True
            btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE
        End If
    End Sub

    ''' <summary>
    ''' 説明：Viewの選択コンボボックスの値の変更を受け、表示方法を変更
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub cmbSelectView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectView.SelectedIndexChanged
        Try
            ' Index 0 is large icons and any other index is the detail view, matching the order in
            ' which init adds the combo items.
            changeViewOfListView(Me.cmbSelectView.SelectedIndex())

        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(Me.frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_5")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_6")
        End Try
    End Sub

    ''' <summary>
    ''' 説明：リストのカラムテキストをクリックされたとき、そのカラムでソートを行う
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub lsvImageList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvImageList.ColumnClick
        Try
            ' Setting Column on the shared comparer may flip the direction; Sort then reorders
            ' with it.
            listViewItemSorter.Column = e.Column
            Me.lsvImageList.Sort()
        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(Me.frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_7")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_8")
        End Try
    End Sub

    ''' <summary>
    ''' 説明：Itemのチェック状態が変わった時のイベントハンドラ
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub connectedCheckItem(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvImageList.ItemChecked
        Try
            ' Runs for every check change, including changes made in code by CheckBoxAll and by
            ' changeCheckConnectFile itself.
            changeCheckConnectFile(e.Item.Index, e.Item.Checked)

        Catch ex As clsMainteAppException
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(Me.frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_9")
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
            Call modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_10")
        End Try

    End Sub

    ''' <summary>
    ''' 説明：全選択のチェックボックスが押された時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生源オブジェクト</param>
    ''' <param name="e">イベントデータを格納するEventArgsオブジェクト</param>
    Private Sub CheckBoxAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAll.CheckedChanged
        ' Each item's change raises ItemChecked, which keeps X/Y pairs in step through
        ' changeCheckConnectFile.
        If CheckBoxAll.Checked Then
            For Each item As ListViewItem In Me.lsvImageList.Items
                item.Checked = True
            Next item
        Else
            For Each item As ListViewItem In Me.lsvImageList.Items
                item.Checked = False
            Next item
        End If
    End Sub

#End Region

#Region "Sub/Function"

    ''' <summary>
    ''' 説明：画像履歴一覧を更新する
    ''' </summary>
    Public Sub updateData()
        ' A request made while a run is in progress is dropped, not queued.
        Try
            '  スレッド処理中でない場合
            If Not bgwUpdateData.IsBusy Then
                '  非同期処理を開始する
                bgwUpdateData.RunWorkerAsync()
            End If
        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 説明：終了処理
    ''' </summary>
    Public Sub finalizeProcess()
        ' CancelAsync only sets a flag, and the worker stops at its next check, so this call does
        ' not wait for the worker to finish.
        Call cancelUpdateData()

        '' 生成したBitmapを破棄する
        If pnlImageHistory1.BackgroundImage IsNot Nothing Then
            ' Disposing releases the bitmaps loaded by Image.FromFile and the hold they keep on
            ' the temp copy files.
            pnlImageHistory1.BackgroundImage.Dispose()
        End If
        '' 生成したBitmapを破棄する
        If pnlImageHistory2.BackgroundImage IsNot Nothing Then
            pnlImageHistory2.BackgroundImage.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' 説明：非同期でUI情報を更新する処理をキャンセルする
    ''' </summary>
    Public Sub cancelUpdateData()

        '  スレッド処理中の場合
        If (Me.bgwUpdateData.IsBusy) Then
            '  キャンセルする
            Me.bgwUpdateData.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' 説明：初期化処理を行う
    ''' </summary>
    Private Sub init()
        ' ItemActivate and Click are routed through eventCommonProc with the real handler passed
        ' in, so those two handlers have no Handles clause.
        AddHandler Application.Idle, AddressOf Application_Idle
        AddHandler lsvImageList.ItemActivate, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf lsvImageList_ItemActivate), sender, e, False)
        AddHandler btnSaveFiles.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf btnSaveFiles_Click), sender, e, False)

        ' ラベルテキストの設定
        lblLabelImageName1.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME
        lblLabelImageName2.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME

        '' 表示用アイコン
        imgImageHistory.Images.Add(My.Resources.IMG_SPLICER_DISPLAY)

        btnSaveFiles.Text = My.Resources.IMAGEHISTORY_BTN_SAVE_FILE_SELECT
        CheckBoxAll.Text = My.Resources.IMAGEHISTORY_CHECKBOX_ALL
        CheckBoxAll.Visible = False
        ' The combo's item order defines the view index used by changeViewOfListView and stored as
        ' imageHistoryView: 0 for large icons, 1 for details.
        Me.cmbSelectView.Items.Clear()
        Me.cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_LARGE_ICON)
        Me.cmbSelectView.Items.Add(My.Resources.IMAGEHISTORY_CMB_DETAIL)
        ' This assignment raises SelectedIndexChanged while the list is still empty; the saved
        ' view is applied further below.
        Me.cmbSelectView.SelectedIndex = 0 'Viewはデフォルトでラージアイコン

        '' リスト：小アイコン
        Me.imgSmallIcon.Images.Add(IMG_ICON_KEY, My.Resources.IMG_IMAGE_HISTORY)

        ''  コラム情報設定
        Dim colHeading1 As System.Windows.Forms.ColumnHeader = New System.Windows.Forms.ColumnHeader
        Dim colHeading2 As System.Windows.Forms.ColumnHeader = New System.Windows.Forms.ColumnHeader
        Dim colHeading3 As System.Windows.Forms.ColumnHeader = New System.Windows.Forms.ColumnHeader

        'ファイル名
        colHeading1.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME.TrimEnd(New Char() {":"c})
        ' Column order gives sub-item indexes 0 for name, 1 for size and 2 for creation time;
        ' sub-item 3, the partner path, is added to each item without a header.
        colHeading1.Width = 250

        'サイズ
        colHeading2.Text = My.Resources.IMAGEHISTORY_LBL_SIZE
        colHeading2.Width = 150

        'ファイル作成日時
        colHeading3.Text = My.Resources.IMAGEHISTORY_LBL_CREATION_TIME
        colHeading3.Width = 300

        '' ソート用情報設定
        Me.lsvImageList.Columns.Clear()
        Me.lsvImageList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {colHeading1, colHeading2, colHeading3})
        listViewItemSorter = New ListViewItemComparer()
        ' All three columns compare as text. Compare reads this array by column position, so
        ' another mode for a column is set at that position here.
        listViewItemSorter.ColumnModes = {ListViewItemComparer.ComparerMode.String, _
                                          ListViewItemComparer.ComparerMode.String, _
                                          ListViewItemComparer.ComparerMode.String}
        Me.lsvImageList.ListViewItemSorter = listViewItemSorter

        'ビュー情報（DBから取得）
        Call changeViewOfListView(settingInfoAccessHelper.getMainteAppStatusInfo.imageHistoryView)
        'コンボボックスの値を前回終了時のものに設定
        Me.cmbSelectView.SelectedIndex = settingInfoAccessHelper.getMainteAppStatusInfo.imageHistoryView

        ' The counter label appears only while files are being fetched.
        lblProgressImg.Visible = False
    End Sub

    ''' <summary>
    ''' 説明：選択した画像のデータをプレビュー
    ''' </summary>
    Private Sub previewImage()
        ' Tag holds the full local path of the downloaded file; sub-item 3 holds the partner's
        ' path, or an empty string when connectedFiles found none.
        Dim filePath As String = Me.lsvImageList.SelectedItems(0).Tag.ToString()
        Dim filePathConnectedImg As String = Me.lsvImageList.SelectedItems(0).SubItems(3).Text

        ' 現在のBitmapの参照を削除する
        If pnlImageHistory1.BackgroundImage IsNot Nothing Then
            ' 生成したBitmapを破棄する
            pnlImageHistory1.BackgroundImage.Dispose()
        End If
        ' 現在のBitmapの参照を削除する
        If pnlImageHistory2.BackgroundImage IsNot Nothing Then
            ' 生成したBitmapを破棄する
            pnlImageHistory2.BackgroundImage.Dispose()
        End If

        ' Old images are disposed before the copies below overwrite the same temp paths.
        ' Image.FromFile keeps its file open until the image is disposed, so overwriting first
        ' would fail.
        pnlImageHistory1.BackgroundImage = Nothing
        lblImageName2.Text = ""
        pnlImageHistory2.BackgroundImage = Nothing
        lblImageName1.Text = ""

        ' The image is loaded from a copy under a fixed temp name, so the preview holds no lock on
        ' the downloaded file itself.
        Dim copyFilePath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, _
                                                   "imageHistoryCopy")
        System.IO.File.Copy(filePath, copyFilePath, True)
        Call setPnlImageHistory(filePath, copyFilePath)

        If Not filePathConnectedImg.Equals(String.Empty) Then
            ' The partner uses a second copy name so both previews can stay loaded at the same
            ' time.
            Dim copyFilePathConnectedImg As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, _
                                                       "imageHistoryCopy1")
            System.IO.File.Copy(filePathConnectedImg, copyFilePathConnectedImg, True)
            Call setPnlImageHistory(filePathConnectedImg, copyFilePathConnectedImg)
        End If
    End Sub

    ''' <summary>
    ''' 説明：指定されたファイルの画像をプレビュー用パネルに表示する
    ''' </summary>
    ''' <param name="filePath">元のファイルのパス</param>
    ''' <param name="copyFilePath">コピーしたファイルのパス</param>
    Private Sub setPnlImageHistory(ByVal filePath As String, ByVal copyFilePath As String)
        Dim imageFileInfo As FileInfo = New FileInfo(filePath)
        Dim imageSize As Long = imageFileInfo.Length
        ' X images go to panel 2, and Y images and names that fit neither pattern go to panel 1,
        ' each with the matching name label; a pair therefore shows side by side whichever of the
        ' two is selected.
        Dim judResult As String = judXY(filePath)

        If judResult.Equals(JUD_X) Then
            pnlImageHistory2.BackgroundImage = Image.FromFile(copyFilePath)
            lblImageName1.Text = Path.GetFileName(filePath)
        ElseIf judResult.Equals(JUD_Y) OrElse judResult.Equals(String.Empty) Then
            pnlImageHistory1.BackgroundImage = Image.FromFile(copyFilePath)
            lblImageName2.Text = Path.GetFileName(filePath)
        End If
    End Sub


    ''' <summary>
    ''' 説明：X、Yの一方のチェックを外し、選択したXYペアも外す
    ''' </summary>
    ''' <param name="index">インデックス</param>
    ''' <param name="checked">チェック状態</param>
    Private Sub changeCheckConnectFile(ByVal index As Integer, ByVal checked As Boolean)

        ' Sub-item 3 is filled only by connectedFiles; an item without a partner ends here.
        Dim filePathConnectedImg As String = Me.lsvImageList.Items(index).SubItems(3).Text
        If filePathConnectedImg.Equals(String.Empty) Then
            Exit Sub
        End If

        ' updateImageHistory names each item by its file name, so the partner is found by
        ' comparing Name with the file name taken from its path.
        Dim fileConnectedImg As String = Path.GetFileName(filePathConnectedImg)
        Dim itemConnectedImg As ListViewItem = Nothing

        Dim i As Integer
        For i = 0 To Me.lsvImageList.Items.Count - 1
            '同じファイルをitemConnectedImgに格納
            If Not Me.lsvImageList.Items(i) Is Nothing Then
                If fileConnectedImg.Equals(Me.lsvImageList.Items(i).Name) Then
                    itemConnectedImg = Me.lsvImageList.Items(i)
                    Exit For
                End If
            End If
        Next i
        If itemConnectedImg Is Nothing Then
            Exit Sub
        End If

        ' Only a differing state is changed. Setting the partner raises ItemChecked for it, and
        ' that call finds this item already matching and stops, so the mirroring does not loop.
        If checked And Not itemConnectedImg.Checked Then
            itemConnectedImg.Checked = True
        ElseIf Not checked And itemConnectedImg.Checked Then
            itemConnectedImg.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' 説明：引数で渡されたファイル名がX画像かY画像かを返す
    ''' </summary>
    ''' <param name="fileName">ファイル名</param>
    ''' <returns>X画像のときx、Y画像のときy、それ以外は空文字</returns>
    Private Function judXY(ByVal fileName As String) As String
        Dim index As Integer = -1
        ' A recognized name has exactly three underscore-separated parts: a stamp in the
        ' yyyyMMdHHmmss format, a number, and a last part beginning with x. or y. For example,
        ' <stamp>_7_x.bmp gives "x".
        Dim fileNames() As String = Path.GetFileName(fileName).Split("_"c)
        If fileNames.Length <> 3 Then
            Return String.Empty
        End If
        If tryDateParse(fileNames(0)) = False Then
            Return String.Empty
        End If
        If Not IsNumeric(fileNames(1)) Then
            Return String.Empty
        End If
        ' LastIndexOf returns 0 only when the last "x." is at the very start, so a part such as
        ' x.bmp passes and x.x.png (index 2) does not.
        index = fileNames(2).LastIndexOf("x.")
        If index = 0 Then
            Return JUD_X
        End If

        index = fileNames(2).LastIndexOf("y.")
        If index = 0 Then
            Return JUD_Y
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' 説明：文字列が日時として解析できるかを返す
    ''' </summary>
    ''' <param name="dateString">日時文字列</param>
    Private Function tryDateParse(ByVal dateString As String) As Boolean
        Dim dt As DateTime = Nothing
        ' On failure TryParseExact leaves MinValue in dt, so comparing with MinValue tells failure
        ' from success; the invariant culture fixes how the digits are read.
        DateTime.TryParseExact(dateString, "yyyyMMdHHmmss", DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None, dt)
        Return Not DateTime.MinValue = dt
    End Function

    ''' <summary>
    ''' 説明：画像のリストを更新する
    ''' </summary>
    ''' <param name="imageFiles">画像ファイル情報</param>
    ''' <param name="worker">スレッドインスタンス</param>
    Private Sub updateImageHistory(ByVal imageFiles As List(Of ImageHistoryInfo), ByVal worker As BackgroundWorker)
        ' DoWork calls this method on the worker thread. Invoke reruns it on the UI thread and
        ' blocks the worker until it returns, so the later cancellation check in DoWork sees the
        ' state after the rebuild.
        If Me.InvokeRequired = True Then
            'イベントプロシージャ中の場合
            'イベントプロシージャと同じスレッドでこのプロシージャが
            '起動するようにする
            Dim d As New updateImageHistory_Delegate(AddressOf Me.updateImageHistory)
            Me.Invoke(d, New Object() {imageFiles, worker})
        Else

            ' This check runs on the UI thread and reads the flag set by cancelUpdateData.
            If worker.CancellationPending Then
                ' バックグランドワーカースレッドにキャンセルが要求されている
                Call pbLogWriter.writeDebug("Cancel(1)")
                Return
            End If

            ' Thumbnail cell size for the large-icon view; createThumbnail fits each image into
            ' it.
            Dim thumbWidth As Integer = 50
            Dim thumbHeight As Integer = 60

            If Me.pnlImageHistory1.BackgroundImage IsNot Nothing Then
                ' 生成したBitmapを破棄する
                Me.pnlImageHistory1.BackgroundImage.Dispose()
            End If
            If Me.pnlImageHistory2.BackgroundImage IsNot Nothing Then
                ' 生成したBitmapを破棄する
                Me.pnlImageHistory2.BackgroundImage.Dispose()
            End If

            '' リストを更新
            Me.lsvImageList.Items.Clear()
            Me.pnlImageHistory1.BackgroundImage = Nothing
            Me.lblImageName2.Text = ""
            Me.pnlImageHistory2.BackgroundImage = Nothing
            Me.lblImageName1.Text = ""
            ' Clearing the image list removes every earlier thumbnail; the keys re-added below
            ' match each new item's ImageKey.
            imgImageHistory.Images.Clear()
            imgImageHistory.ImageSize = New Size(thumbWidth, thumbHeight)
            Me.lsvImageList.LargeImageList = imgImageHistory
            ' Mono's ImageList keeps an added image uncopied until its handle exists, and each thumbnail
            ' below is disposed right after Add: the handle is made first so that Add copies it.
            Dim imageListHandle As IntPtr = imgImageHistory.Handle

            ' With no files, the list and previews stay cleared and no pairing is needed.
            If (imageFiles.Count = 0) Then
                ' ０件ならば空のまま
                Exit Sub
            End If

            Dim dateFormatString As String = ""
            ' The date column format follows the configured language: day first for en, year first
            ' otherwise.
            If settingInfoAccessHelper.getFixedMainteAppInfo().language = "en" Then
                dateFormatString = "dd/MM/yyyy HH:mm:ss"
            Else
                dateFormatString = "yyyy/MM/dd HH:mm:ss"
            End If

            For i = 0 To imageFiles.Count - 1
                ' Cancelling mid-loop leaves a partly filled list and skips the view update and
                ' the pairing below.
                If worker.CancellationPending Then
                    ' バックグランドワーカースレッドにキャンセルが要求されている
                    Call pbLogWriter.writeDebug("Cancel(2)")
                    Exit Sub
                End If

                Dim imageinfo As ImageHistoryInfo = imageFiles(i)

                ' 画像を縮小して追加
                Using img As Image = Image.FromFile(imageinfo.fileName)
                    ' The thumbnail is disposed at the end of this block, after ImageList.Add has
                    ' taken its own copy; the source image is disposed with the outer block.
                    Using thum As Image = createThumbnail(img, thumbWidth, thumbHeight)
                        imgImageHistory.Images.Add( _
                            Path.GetFileName(imageinfo.fileName), thum)

                        '' リストに追加
                        Dim lvi As New ListViewItem
                        Dim lvsiSize As New ListViewItem.ListViewSubItem
                        Dim lvsiTime As New ListViewItem.ListViewSubItem
                        Dim lvsiConnectedFile As ListViewItem.ListViewSubItem = New ListViewItem.ListViewSubItem

                        ' 設定
                        lvi.Name = Path.GetFileName(imageinfo.fileName)
                        ' Name, text and ImageKey all use the bare file name: Name lets
                        ' changeCheckConnectFile find the item, and the key matches the thumbnail
                        ' added above.
                        lvi.Text = Path.GetFileName(imageinfo.fileName)
                        lvi.ImageKey = Path.GetFileName(imageinfo.fileName)
                        ' Tag keeps the full local path that preview, pairing and saving read.
                        lvi.Tag = imageinfo.fileName
                        ' Without this, the item style would override the gray colour set on the
                        ' sub-items.
                        lvi.UseItemStyleForSubItems = False
                        lvsiSize.Text = convertByteFormat((imageinfo.fileSize))
                        lvsiSize.ForeColor = Color.Gray
                        ' MaxValue is the marker that getImageFiles sets when the first part of
                        ' the file name is not a date.
                        If imageinfo.creationTime = DateTime.MaxValue Then
                            lvsiTime.Text = "-/-/- -:-:-"
                        Else
                            lvsiTime.Text = imageinfo.creationTime.ToString(dateFormatString)
                        End If
                        lvsiTime.ForeColor = Color.Gray
                        ' Sub-item 3 starts empty and is filled by connectedFiles once every item
                        ' exists.
                        lvsiConnectedFile.Text = String.Empty
                        lvsiConnectedFile.ForeColor = Color.Gray
                        lvi.SubItems.Add(lvsiSize)
                        lvi.SubItems.Add(lvsiTime)
                        lvi.SubItems.Add(lvsiConnectedFile)
                        Me.lsvImageList.Items.Add(lvi)
                    End Using
                End Using
            Next

            ' 選択中の表示方法を反映
            Call changeViewOfListView(Me.cmbSelectView.SelectedIndex())
            Me.lsvImageList.Update()
            ' Pairing needs every item in place, because a Y file may come later in the list than
            ' its X file.
            Call connectedFiles()
        End If

    End Sub
    ''' <summary>
    ''' 説明：ペアの画像@lsvImageList.SubItems(3)に入れる
    ''' 　　　SubItems(0)はFile Name
    ''' </summary>
    Private Sub connectedFiles()
        Dim findFile As String = String.Empty
        Dim findFilePath As String = String.Empty
        Dim connectedFile As String = String.Empty
        Dim splitChar As String = "_"
        Dim i As Integer
        Dim j As Integer
        For i = 0 To Me.lsvImageList.Items.Count - 1
            findFile = String.Empty
            ' Only names that judXY reads as X start a search; each Y file is reached through its
            ' X file.
            findFilePath = Me.lsvImageList.Items(i).Tag.ToString()
            connectedFile = judXY(findFilePath)
            If connectedFile.Equals(JUD_Y) OrElse connectedFile.Equals(String.Empty) Then
                'ファイル名形式が正しくないときやxではないとき処理を行わない
                Continue For
            End If
            Dim lvItemFile As String() = Path.GetFileName(findFilePath).Split(CChar(splitChar))
            ' Builds the partner name from the three parts, with the x. in the last part replaced
            ' by y. (e.g. <stamp>_7_x.bmp becomes <stamp>_7_y.bmp), then roots it in the temp
            ' folder where getImageFiles placed every download.
            findFile = lvItemFile(0) & splitChar & lvItemFile(1) & _
                        splitChar & lvItemFile(2).Replace("x.", "y.")
            Dim searchFilePath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, findFile)
            For j = 0 To Me.lsvImageList.Items.Count - 1
                ' Tag is compared as a whole path, so the partner must have been downloaded under
                ' exactly that name.
                If searchFilePath.Equals(Me.lsvImageList.Items(j).Tag) Then
                    '１つめ左プレビュー用（リスト）にX画像入れる
                    '１つめ右プレビュー表示時は２つめ左プレビュー用にY画像入れる
                    Me.lsvImageList.Items(i).SubItems(3).Text = searchFilePath
                    ' Both ends are written, so each item's sub-item 3 holds the other item's
                    ' path.
                    Me.lsvImageList.Items(j).SubItems(3).Text = findFilePath
                    Exit For
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' 説明：装置に保存されている画像ファイルのリストを取得する
    ''' </summary>
    ''' <param name="e">引数</param>
    ''' <param name="worker">スレッドインスタンス</param>
    ''' <returns>画像ファイルのリスト</returns>
    Private Function getImageFiles(ByVal e As DoWorkEventArgs, ByVal worker As BackgroundWorker) As List(Of ImageHistoryInfo)
        Dim imageFiles As New List(Of ImageHistoryInfo)
        Dim encode As String = ""
        Dim filePath As String = ""
        Dim comServiceHelper As New clsComServiceHelper()
        Dim resCmdResInfo As com_service.clsCmdResInfo
        Dim pageOneResInfo As com_service.clsCmdResInfo

        ' A Nothing returned on cancellation is handled by DoWork, which checks the flag before
        ' using the list.
        If worker.CancellationPending Then
            ' バックグランドワーカースレッドにキャンセルが要求されている
            Call pbLogWriter.writeDebug("Cancel(3)")
            Return Nothing
        End If

        ' Two command responses are fetched and their texts joined; checkSerialComResult is called
        ' on each before its text is used.
        resCmdResInfo = comServiceHelper.doCommand("FL000splice_cap", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(resCmdResInfo)

        pageOneResInfo = comServiceHelper.doCommand("FL000splice_cap/*/*/*/*", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(pageOneResInfo)

        ' The joined response text is split into lines on CR LF, and each line is handled on its
        ' own.
        Dim splitResCmdResInfo As String() = Split(resCmdResInfo.resText + pageOneResInfo.resText, vbCrLf)
        Dim spaceRegex As Regex = New Regex("\s+")

        'プログレスバーを進捗させる範囲を設定

        For j = 0 To splitResCmdResInfo.Length - 1

            ' This skips lines equal to this code; the checks below also skip lines that do not
            ' split into exactly nine whitespace-separated fields, and entries whose first field
            ' starts with d.
            If splitResCmdResInfo(j) = "FLE00" Then
                Continue For
            End If

            Dim splitResCmdResInfoText() As String = spaceRegex.Split(splitResCmdResInfo(j))
            If splitResCmdResInfoText.Length <> 9 Then
                Continue For
            End If
            'ディレクトリのときは含めない
            If splitResCmdResInfoText(0).Chars(0) = "d" Then
                Continue For
            End If

            ' The first pass applies the same filters as the second but only counts, so the
            ' label's total is known before the first file arrives.
            Me.DisplayImageProgressListCount += 1
        Next

        ' Shows the counter label before downloads begin.
        worker.ReportProgress(CInt(PRGRESS_PER.IMGHT_FLGET))

        If worker.CancellationPending Then
            ' バックグランドワーカースレッドにキャンセルが要求されている
            Call pbLogWriter.writeDebug("Cancel(4)")
            Return Nothing
        End If
        For j = 0 To splitResCmdResInfo.Length - 1

            If splitResCmdResInfo(j) = "FLE00" Then
                Continue For
            End If

            Dim splitResCmdResInfoText() As String = spaceRegex.Split(splitResCmdResInfo(j))
            If splitResCmdResInfoText.Length <> 9 Then
                Continue For
            End If
            'ディレクトリのときは含めない
            If splitResCmdResInfoText(0).Chars(0) = "d" Then
                Continue For
            End If

            ' Field 8 holds the path; removing the fixed prefix leaves the part that is appended
            ' to the download command below.
            splitResCmdResInfoText(8) = splitResCmdResInfoText(8).Replace("/opt/data/splice_cap/", "")

            Me.DisplayImageProgressIndex += 1

            encode = "FT110splice_cap/" + splitResCmdResInfoText(8)
            resCmdResInfo = comServiceHelper.doCommand(encode, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resCmdResInfo)

            ' The response's resFileName, combined with the temp folder, becomes the local path
            ' stored in fileName and later in each item's Tag.
            filePath = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, resCmdResInfo.resFileName)

            Dim imageinfo As New ImageHistoryInfo
            imageinfo.fileName = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, resCmdResInfo.resFileName)
            ' Field 4 is read as the size in bytes; Convert.ToInt32 throws on a non-numeric or
            ' too-large value, which ends the worker with an error reported in RunWorkerCompleted.
            imageinfo.fileSize = Convert.ToInt32(splitResCmdResInfoText(4))

            ' The creation time comes from the first underscore part of the remote name, not from
            ' the file system; a part that does not parse gives the MaxValue marker.
            Dim fileNames() As String = Path.GetFileName(splitResCmdResInfoText(8)).Split(CChar("_"))
            If Not tryDateParse(fileNames(0)) Then
                imageinfo.creationTime = DateTime.MaxValue
            Else
                imageinfo.creationTime = DateTime.ParseExact(fileNames(0), "yyyyMMdHHmmss", _
                                                               DateTimeFormatInfo.InvariantInfo, _
                                                               DateTimeStyles.None)
            End If

            imageFiles.Add(imageinfo)

            ' Reported after every file so the handled count in the label advances; the same code,
            ' 10, is sent each time.
            worker.ReportProgress(CInt(PRGRESS_PER.IMGHT_FLGET))
            If worker.CancellationPending Then
                ' バックグランドワーカースレッドにキャンセルが要求されている
                Call pbLogWriter.writeDebug("Cancel(5)")
                Return Nothing
            End If

        Next
        Return imageFiles
    End Function

    ''' <summary>
    ''' 説明：指定されたイメージと同じアスペクト比で中央に描画し、背景を白で塗りつぶした画像を生成する
    ''' </summary>
    ''' <param name="srcImage">オリジナル イメージ</param>
    ''' <param name="w">生成するイメージの幅</param>
    ''' <param name="h">生成するイメージの高さ</param>
    ''' <returns>生成されたイメージのインスタンス</returns>
    Private Function createThumbnail(ByVal srcImage As Image, ByVal w As Integer, ByVal h As Integer) As Image
        ' The caller owns the returned bitmap; updateImageHistory disposes it once the image list
        ' has copied it.
        Dim bmp As New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(bmp)

        g.FillRectangle(Brushes.White, 0, 0, w, h)

        Dim widthRatio As Double = CDbl(w) / srcImage.Width
        Dim heightRatio As Double = CDbl(h) / srcImage.Height

        Dim imgWidth As Integer
        Dim imgHeight As Integer
        With g
            ' The smaller ratio fits the whole image in the cell, and the leftover space is split
            ' evenly. Example: a 100×60 source in a 50×60 cell has ratios 0.5 and 1.0, so it is
            ' scaled by 0.5 and drawn 50×30 at (0, 15) on white.
            Dim ratio As Double = Math.Min(widthRatio, heightRatio)

            imgWidth = CInt(srcImage.Width * ratio)
            imgHeight = CInt(srcImage.Height * ratio)

            .DrawImage( _
                srcImage, _
                (w - imgWidth) \ 2, _
                (h - imgHeight) \ 2, _
                imgWidth, imgHeight _
            )
        End With

        g.Dispose()

        Return bmp
    End Function

    ''' <summary>
    ''' 説明：Byte単位をB KB MB　のいずれかで表す
    ''' </summary>
    ''' <param name="data">バイト数</param>
    Private Function convertByteFormat(ByVal data As Long) As String
        Dim strByte As String = ""
        ' Uses decimal units (1,000 and 1,000,000, not 1,024) with one decimal place: 1,500 gives
        ' 1.5 KB, 2,500,000 gives 2.5 MB, and 999 gives 999 B.
        Dim megaByte As Double = data / (10 ^ 6)
        Dim kiroByte As Double = data / 10 ^ 3
        If megaByte >= 1 Then
            strByte = megaByte.ToString("0.0") + " MB"
        ElseIf kiroByte >= 1 Then
            strByte = kiroByte.ToString("0.0") + " KB"
        Else
            strByte = data.ToString() + " B"
        End If
        Return strByte
    End Function

    ''' <summary>
    ''' 説明：選択した画像のデータをファイルに保存
    ''' </summary>
    Private Sub SaveCheckFiles()
        Try
            Using fbd As FolderBrowserDialog = New FolderBrowserDialog
            Dim filePath As String = ""
            Dim copyFilePath As String = ""
            fbd.Description = My.Resources.IMAGEHISTORY_FBD_CAPTION
            fbd.RootFolder = Environment.SpecialFolder.Desktop
            fbd.ShowNewFolderButton = True

            ' Each checked file is copied from its temp path in Tag under its displayed name,
            ' overwriting any file of that name in the chosen folder; cancelling the dialog copies
            ' nothing.
            If System.Windows.Forms.DialogResult.OK = fbd.ShowDialog(Me) Then
                For Each item As ListViewItem In Me.lsvImageList.CheckedItems
                    filePath = item.Tag.ToString()
                    copyFilePath = Path.Combine(fbd.SelectedPath, item.Text)
                    System.IO.File.Copy(filePath, copyFilePath, True)
                Next
            End If
            End Using
        Catch ex As Exception
            ' An exception from any copy ends the loop, so files after it are not copied.
            Call modUtil.showErrMsgbox(Me.frm, My.Resources.IMAGEHISTORY_MSG_ERR_SAVE_FILES, My.Resources.COMMON_MSG_ERR_CAPTION, ex, NameOf(uctImageHistory_Z2C) & "_11")
        End Try
    End Sub

    ''' <summary>
    ''' 説明：選択された表示方法にもとずいて表示設定を変更する
    ''' </summary>
    ''' <param name="viewType">表示方法</param>
    Private Sub changeViewOfListView(ByVal viewType As Integer)
        ' The large-icon view shows each item's own thumbnail, keyed by its file name, and the
        ' detail view swaps in the shared icon key; the choice therefore has to be reapplied after
        ' the list is rebuilt.
        If (viewType = 0) Then
            ''ラージアイコン
            Me.lsvImageList.View = View.LargeIcon
            For Each item As ListViewItem In Me.lsvImageList.Items
                item.ImageKey = item.Name
            Next item

        Else
            ''詳細
            Me.lsvImageList.View = View.Details
            For Each item As ListViewItem In Me.lsvImageList.Items
                item.ImageKey = IMG_ICON_KEY
            Next item
        End If
    End Sub

#End Region

#Region "定数宣言"
    ''' <summary>
    ''' 画像取得の進捗
    ''' </summary>
    Private DisplayImageProgressIndex As Integer = 0
    ''' <summary>
    ''' Both counters are written on the worker thread in getImageFiles and read on the UI thread in
    ''' ProgressChanged; DoWork resets them at the start of each run.
    ''' </summary>
    Private DisplayImageProgressListCount As Integer = 0

#End Region
End Class
