''' <summary>
''' Shows one entry's pair of history images (X and Y) and steps through the entries with a Next
''' button. A caller passes the list, a date label and an image count to setDisplayInfo, which
''' resets the position and shows the first pair. Each Next click advances one entry and wraps back
''' to the first after the last. previewImage releases the previous bitmaps, loads both files or a
''' placeholder, and updates the counter.
''' </summary>
Public Class frmConnectionHistoryDetailImage_Z2C
 
    Private imageFileInfoList As New List(Of frmConnectionHistoryDetail_T72_Z2C.ImageFileInfo)
    ''' <summary>
    ''' -1 means nothing is shown yet, so the first previewImage call advances to 0.
    ''' </summary>
    Private imageIndex As Integer = -1
    ''' <summary>
    ''' The caller supplies this count, which may differ from the list length; it sets the wrap
    ''' point and the counter total.
    ''' </summary>
    Private csvImageCount As Integer = 0
    Private Const IMAGE_DISPLAY_COUNTER As String = "X/Y"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = My.Resources.SPLICEDATA_FRM_DETAIL
        btnNext.Text = My.Resources.SPLICEDATA_BTN_NEXT
        '初期表示
        btnNext.Enabled = False
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            Call Me.previewImage()
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub


    Public Sub setDisplayInfo(ByVal imageFileInfoList As List(Of frmConnectionHistoryDetail_T72_Z2C.ImageFileInfo), ByVal dateTimeString As String, ByVal count As Integer)
        Me.imageFileInfoList = imageFileInfoList
        Me.csvImageCount = count
        Me.lblDate.Text = dateTimeString
        imageIndex = -1

        If (count > 1) Then
            btnNext.Enabled = True
        Else
            btnNext.Enabled = False
        End If

        Call Me.previewImage()
    End Sub

    Private Sub previewImage()

        ' The image is detached before it is disposed, so the panel never paints a disposed image.
        If Not pnlImageHistory1.BackgroundImage Is Nothing Then
            Dim oldImage1 As Image = pnlImageHistory1.BackgroundImage
            pnlImageHistory1.BackgroundImage = Nothing
            oldImage1.Dispose()
        End If

        If Not pnlImageHistory2.BackgroundImage Is Nothing Then
            Dim oldImage2 As Image = pnlImageHistory2.BackgroundImage
            pnlImageHistory2.BackgroundImage = Nothing
            oldImage2.Dispose()
        End If

        ' With csvImageCount = 3 the index goes -1, 0, 1, 2, then wraps to 0; with a count of 0 or
        ' 1 it stays at 0.
        If csvImageCount - 1 <= imageIndex Then
            imageIndex = 0
        Else
            imageIndex = imageIndex + 1
        End If

        ' Positions beyond the list's end show the placeholder in both panels.
        If (imageFileInfoList.Count > imageIndex) Then
            If IO.File.Exists(imageFileInfoList(imageIndex).fileName_X) Then
                Using img As IO.FileStream = New IO.FileStream(imageFileInfoList(imageIndex).fileName_X, IO.FileMode.Open, IO.FileAccess.Read)
                    Using src As Image = Image.FromStream(img)
                        ' Copying into a new Bitmap lets the stream and source image close, so the
                        ' file is not held open.
                        pnlImageHistory2.BackgroundImage = New Bitmap(src)
                    End Using
                End Using
            Else
                pbLogWriter.writeDebug("count=" & imageIndex & " X file does not exist.")
                pnlImageHistory2.BackgroundImage = My.Resources.Z2C_Empty_Image
            End If

            If IO.File.Exists(imageFileInfoList(imageIndex).fileName_Y) Then
                Using img As IO.FileStream = New IO.FileStream(imageFileInfoList(imageIndex).fileName_Y, IO.FileMode.Open, IO.FileAccess.Read)
                    Using src As Image = Image.FromStream(img)
                        pnlImageHistory1.BackgroundImage = New Bitmap(src)
                    End Using
                End Using
            Else
                pbLogWriter.writeDebug("count=" & imageIndex & " Y file does not exist.")
                pnlImageHistory1.BackgroundImage = My.Resources.Z2C_Empty_Image
            End If

        Else
            pbLogWriter.writeDebug("count=" & imageIndex & " X,Y File does not exist.")
            pnlImageHistory1.BackgroundImage = My.Resources.Z2C_Empty_Image
            pnlImageHistory2.BackgroundImage = My.Resources.Z2C_Empty_Image
        End If

        ' For the second of three entries this gives "2/3".
        lblCount.Text = IMAGE_DISPLAY_COUNTER.Replace("X", CStr(imageIndex + 1)).Replace("Y", CStr(csvImageCount))
    End Sub

End Class
