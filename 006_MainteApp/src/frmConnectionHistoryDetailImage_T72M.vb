' Displays connection history images one entry at a time: the X file goes to the second panel, the
' Y file to the first, alongside a date label and an "n/total" counter. setDisplayInfo takes the
' list, date text and count, resets the position and shows the first entry. Each next-button click
' advances one entry and wraps after the last. previewImage advances the shared imageIndex itself
' before drawing, so calls must not be repeated just to refresh.
Imports System.IO


Public Class frmConnectionHistoryDetailImage_T72M

#Region "メンバー定数宣言"

    '表示カウンタ
    Private Const IMAGE_DISPLAY_COUNTER As String = "X/Y"

#End Region

#Region "メンバー変数宣言"
    '
    'イメージファイル情報リスト
    Private imageFileInfoList As New List(Of clsConnectionHistoryLogic.ImageFileInfo)
    ''' <summary>
    ''' Current zero-based entry; -1 before anything is shown, so the first previewImage call moves
    ''' it to 0.
    ''' </summary>
    Private imageIndex As Integer = -1
    ''' <summary>
    ''' Caller-supplied total that drives the counter text and the wrap point, independent of
    ''' imageFileInfoList.Count.
    ''' </summary>
    Private csvImageCount As Integer = 0

#End Region

#Region "コンストラクタ"
    ''
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        '
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()
        '
        Me.Text = My.Resources.SPLICEDATA_FRM_DETAIL
        Me.btnNext.Text = My.Resources.SPLICEDATA_BTN_NEXT
        ' Enabled later by setDisplayInfo only when there are at least two images.
        Me.btnNext.Enabled = False

    End Sub
#End Region

#Region "ボタンイベント処理"

    ''
    ''' <summary>
    ''' 次へボタンイベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Try
            Call previewImage()
        Catch ex As Exception
            ' Exceptions from loading are logged and go no further than this handler.
            pbLogWriter.writeError(ex)
        End Try

    End Sub


#End Region

#Region "アクセッサ"
    ''
    ''' <summary>
    ''' 接続履歴詳細画面表示情報設定
    ''' </summary>
    ''' <param name="imageFileInfoList">接続履歴詳細画像情報リスト</param>
    ''' <param name="dateTimeString">日付時間文字列</param>
    ''' <param name="count">対象画像件数</param>
    ''' <remarks></remarks>
    Public Sub setDisplayInfo(ByVal imageFileInfoList As List(Of clsConnectionHistoryLogic.ImageFileInfo), _
                              ByVal dateTimeString As String, _
                              ByVal count As Integer)

        Me.imageFileInfoList = imageFileInfoList
        csvImageCount = count
        lblDate.Text = dateTimeString
        ' Starting from -1 makes the following previewImage call display entry 0.
        imageIndex = -1

        If count > 1 Then
            btnNext.Enabled = True
        Else
            btnNext.Enabled = False
        End If

        'プレビュー表示
        Call previewImage()

    End Sub

#End Region

#Region "画像ファイル表示処理"
    ''
    ''' <summary>
    ''' 画像ファイル表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub previewImage()

        ' The panel is detached from its old image before disposal, so it never holds a disposed
        ' image; this frees each bitmap before the next one loads.
        If Not pnlImageHistory1.BackgroundImage Is Nothing Then
            Dim oldImage1 As System.Drawing.Image = pnlImageHistory1.BackgroundImage
            pnlImageHistory1.BackgroundImage = Nothing
            oldImage1.Dispose()
        End If
        If Not pnlImageHistory2.BackgroundImage Is Nothing Then
            Dim oldImage2 As System.Drawing.Image = pnlImageHistory2.BackgroundImage
            pnlImageHistory2.BackgroundImage = Nothing
            oldImage2.Dispose()
        End If

        ' Wrap rule: with count 2 the index runs -1→0, 0→1, then 1 equals 2-1 and resets to 0.
        If csvImageCount - 1 <= imageIndex Then
            imageIndex = 0
        Else
            imageIndex = imageIndex + 1
        End If

        ' Guards the indexer; when the count exceeds the list, both panels get the placeholder
        ' resource instead.
        If imageFileInfoList.Count > imageIndex Then
            If File.Exists(imageFileInfoList(imageIndex).fileName_X) Then
                Using fs As System.IO.FileStream = _
                    New System.IO.FileStream(imageFileInfoList(imageIndex).fileName_X,
                                             System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ' The Bitmap copy is independent of the stream, so the file is released when
                    ' both Using blocks close.
                    Using img As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                        Me.pnlImageHistory2.BackgroundImage = New System.Drawing.Bitmap(img)
                    End Using
                End Using
            Else
                Dim strLog As String = "count=" & imageIndex & " X file does not exist."
                pbLogWriter.writeDebug(strLog)
                ' Only this panel falls back to the placeholder; the Y file is still checked
                ' below.
                pnlImageHistory2.BackgroundImage = My.Resources.T72M_Empty_Image
            End If

            If File.Exists(imageFileInfoList(imageIndex).fileName_Y) Then
                Using fs As System.IO.FileStream = _
                    New System.IO.FileStream(imageFileInfoList(imageIndex).fileName_Y,
                                             System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    Using img As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                        Me.pnlImageHistory1.BackgroundImage = New System.Drawing.Bitmap(img)
                    End Using
                End Using
            Else
                Dim strLog As String = "count=" & imageIndex & " Y file does not exist."
                pbLogWriter.writeDebug(strLog)
                pnlImageHistory1.BackgroundImage = My.Resources.T72M_Empty_Image
            End If

        Else
            Dim strLog As String = "count=" & imageIndex & " X,Y File does not exist."
            pbLogWriter.writeDebug(strLog)
            pnlImageHistory1.BackgroundImage = My.Resources.T72M_Empty_Image
            pnlImageHistory2.BackgroundImage = My.Resources.T72M_Empty_Image
        End If

        ' imageIndex is zero-based, so one is added for display: index 1 of 2 reads "2/2".
        lblCount.Text = IMAGE_DISPLAY_COUNTER.Replace("X", imageIndex + 1).Replace("Y", csvImageCount)

    End Sub

#End Region


End Class
