' Shows one splice record's values in a detail dialog and, when the record has a data number of 1
' or more, finds its captured JPEG images in the background so the user can step through them.
' setDisplayInfo fills the labels and starts bgwUpdateData. Its DoWork calls getImageFiles, which
' lists the files matching the record's timestamp through the com service, requests each one and
' stores the results in imagePathList. updateImg then moves onto the UI thread and shows the first
' image. After that, each Next click advances the shared ImgIdx and wraps back to the first image.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports com_service

Public Class frmConnectionHistoryDetailPlus

    '-----------------------------------------------------------------------
    ' Private/Protected
    '-----------------------------------------------------------------------
    ''' <summary>
    ''' 表示情報
    ''' </summary>
    ''' <remarks></remarks>
    Private displayInfo As clsSpliceDataLogic.spliceDataDisplayInfoForPlus

    ''' <summary>
    ''' Imageパス一覧
    ''' </summary>
    ''' <remarks></remarks>
    Private imagePathList As List(Of ImageHistoryInfo) = Nothing

    ''' <summary>
    ''' カレントImageインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Private ImgIdx As Integer = 0

    ''' <summary>
    ''' 設定情報へのアクセスを行うクラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper


    '-----------------------------------------------------------------------
    ' Publicクラス
    '-----------------------------------------------------------------------
    Public Class ImageHistoryInfo
        ''' <summary>
        ''' fileName holds the name returned by the FT110 request, which previewImage opens directly
        ''' as a path; fileSize and creationTime come from the size, date and time columns of the
        ''' listing line.
        ''' </summary>
        Property fileName As String = ""
        Property fileSize As Integer = 0
        Property creationTime As Date = Nothing
    End Class

    '-----------------------------------------------------------------------
    ' Publicメソッド
    '-----------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'デザイナーサポートのために必要な呼び出しです。
        InitializeComponent()

        Me.Text = My.Resources.SPLICEDATA_FRM_DETAIL

        Me.lblLabelArcCount.Text = My.Resources.SPLICEDATA_LBL_DETAIL_ARC_COUNT_PLUS
        Me.lblLabelArcCountUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_CNT

        Me.lblLabelName.Text = My.Resources.SPLICEDATA_LBL_DETAIL_NAME

        Me.lblLabelCleaveAngle.Text = My.Resources.SPLICEDATA_LBL_DETAIL_CLEAVE_ANGLE
        Me.lblLabelL.Text = My.Resources.SPLICEDATA_LBL_DETAIL_L
        Me.lblLabelR.Text = My.Resources.SPLICEDATA_LBL_DETAIL_R
        Me.lblLabelCleaveAngleUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG

        Me.lblLabelFiberOffset.Text = My.Resources.SPLICEDATA_LBL_DETAIL_FIBER_OFFSET
        Me.lblLabelFiberOffsetTo.Text = My.Resources.SPLICEDATA_LBL_DETAIL_TO
        Me.lblLabelFiberOffsetUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM

        Me.lblLabelCoreAngle.Text = My.Resources.SPLICEDATA_LBL_DETAIL_CORE_ANGLE
        Me.lblLabelCoreAngleTo.Text = My.Resources.SPLICEDATA_LBL_DETAIL_TO
        Me.lblLabelCoreAngleUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG

        Me.lblLabelConcentricity.Text = My.Resources.SPLICEDATA_LBL_DETAIL_CONCENTRICITY
        Me.lblLabelConcentricityL.Text = My.Resources.SPLICEDATA_LBL_DETAIL_L
        Me.lblLabelConcentricityR.Text = My.Resources.SPLICEDATA_LBL_DETAIL_R
        Me.lblLabelConcentricityUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM

        Me.lblLabelEstimatedLoss.Text = My.Resources.SPLICEDATA_LBL_DETAIL_ESTIMATED_LOSS
        Me.lblLabelEstimatedLossUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DB

        Me.lblLabelCoreOffset.Text = My.Resources.SPLICEDATA_LBL_DETAIL_CORE_OFFSET_PLUS
        Me.lblLabelCoreOffsetUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM

        Me.lblLabelMemo.Text = My.Resources.SPLICEDATA_LBL_DETAIL_MEMO

        Me.lblLabelTemperature.Text = My.Resources.SPLICEDATA_LBL_DETAIL_TEMPERATURE
        ' Fahrenheit is only the initial caption; setDisplayInfo switches it to Celsius when the
        ' record's temperatureUnit is 0.
        Me.lblLabelTemperatureUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_F

        Me.lblLabelAirPressure.Text = My.Resources.SPLICEDATA_LBL_DETAIL_AIR_PRESSURE
        Me.lblLabelAirPressureUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_HP

        Me.lblLabelPowerSupply.Text = My.Resources.SPLICEDATA_LBL_DETAIL_POWER_SUPPLY
        Me.btnNext.Text = My.Resources.SPLICEDATA_BTN_NEXT
        Me.lblLabelImageName.Text = My.Resources.IMAGEHISTORY_LBL_FILE_NAME
        Me.lblLabelImageSize.Text = My.Resources.IMAGEHISTORY_LBL_FILE_SIZE

    End Sub

    ''' <summary>
    ''' 表示情報設定
    ''' </summary>
    ''' <param name="info">表示情報</param>
    ''' <remarks></remarks>
    Public Sub setDisplayInfo(info As clsSpliceDataLogic.spliceDataDisplayInfoForPlus)
        ' Kept because getImageFiles later reads the record's date and time fields from it on the
        ' worker thread.
        Me.displayInfo = info

        Me.lblArcCount.Text = displayInfo.arc_count
        Me.lblName.Text = displayInfo.name
        Me.lblCleaveAngleL.Text = displayInfo.cleave_angle_left
        Me.lblCleaveAngleR.Text = displayInfo.cleave_angle_right
        Me.lblFiberOffset.Text = displayInfo.fiber_offset
        Me.lblCoreAngle.Text = displayInfo.core_angle
        Me.lblConcentricityL.Text = displayInfo.concentricity_left
        Me.lblConcentricityR.Text = displayInfo.concentricity_right
        Me.lblEstimatedLoss.Text = displayInfo.estimated_loss
        Me.lblCoreOffset.Text = displayInfo.core_offset
        Me.lblMemo.Text = displayInfo.memo

        Me.lblTemperature.Text = displayInfo.temperature

        ' A temperatureUnit of 0 selects Celsius, and any other value selects Fahrenheit.
        If displayInfo.temperatureUnit = 0 Then
            Me.lblLabelTemperatureUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_C
        Else
            Me.lblLabelTemperatureUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_F
        End If

        Me.lblAirPressure.Text = displayInfo.air_pressure
        Me.lblPowerSupply.Text = displayInfo.power_supply

        Me.lblFiberOffsetBefore.Text = displayInfo.fiber_offset_before
        Me.lblCoreAngleBefore.Text = displayInfo.core_angle_before

        Me.lblErrInfo.Text = displayInfo.err_info

        ' Only records with data_no of at least 1 get the image panel; otherwise the panel is
        ' hidden and no search runs.
        If displayInfo.data_no >= 1 Then
            Try
                ' RunWorkerAsync throws if the worker is already running, so a repeated call while
                ' busy skips starting a new search.
                If Not (bgwUpdateData.IsBusy) Then
                    bgwUpdateData.RunWorkerAsync()
                End If
            Catch ex As Exception
                pbLogWriter.writeError(ex)
            End Try

            Me.SplitContainer1.Panel2.Show()
            ' Next stays disabled until updateImg finds more than one image.
            Me.btnNext.Enabled = False

        Else
            Me.SplitContainer1.Panel2.Hide()
            ' Shrinks the form by the hidden panel's height so no blank area remains.
            Me.Height = Me.Height - SplitContainer1.Panel2.Height
        End If

    End Sub

    '-----------------------------------------------------------------------
    ' Privateメソッド
    '-----------------------------------------------------------------------

    ''' <summary>
    ''' 次の画像をプレビューする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub previewImage()

        ' The index advances first and then wraps. With 3 images, index 2 becomes 3, which is not
        ' less than Count, so it resets to 0. The list must hold at least one entry.
        Me.ImgIdx = Me.ImgIdx + 1
        If Me.imagePathList.Count <= Me.ImgIdx Then
            Me.ImgIdx = 0
        End If

        Try
            'キャプチャー画像を表示
            If Me.pnlImageHistory.BackgroundImage IsNot Nothing Then
                ' Disposes the previous bitmap before replacing it, so each click does not keep
                ' the last image's resources alive.
                Me.pnlImageHistory.BackgroundImage.Dispose()
                Me.pnlImageHistory.BackgroundImage = Nothing
            End If
            Using ms As New FileStream(Me.imagePathList(Me.ImgIdx).fileName, FileMode.Open, FileAccess.Read)
                Using img As Image = Image.FromStream(ms)
                    ' A GDI+ image read from a stream needs that stream kept open, so it is copied
                    ' into a new Bitmap. This lets both Using blocks close the file.
                    Me.pnlImageHistory.BackgroundImage = New Bitmap(img)
                End Using
            End Using

            Me.lblImageName.Text = Path.GetFileName(Me.imagePathList(Me.ImgIdx).fileName)
            ' Shows the raw byte count from the listing's size column, with no unit formatting.
            Me.lblImageSize.Text = Me.imagePathList(Me.ImgIdx).fileSize.ToString()

        Catch ex As Exception
            ' Passes the error to the caller; updateImg logs it there.
            Throw ex
        End Try

    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        previewImage()
    End Sub

    Private Function getImageFiles() As List(Of ImageHistoryInfo)
        Dim rtn As New List(Of ImageHistoryInfo)

        Dim dirPath As String = ""
        Dim searchLine As String = ""

        Dim com As New clsComServiceHelper
        Dim cmdRes As clsCmdResInfo

        ' Builds the timestamp prefix, with "20" added in front of the two-digit year. For
        ' example, year 16, month 3, day 5, 09:07:02 gives "2016_03_05_090702".
        searchLine = "20" & Me.displayInfo.year.ToString().PadLeft(2, "0"c) & "_" & Me.displayInfo.month.ToString().PadLeft(2, "0"c) & "_" & Me.displayInfo.day.ToString().PadLeft(2, "0"c) & "_" & Me.displayInfo.hour.ToString().PadLeft(2, "0"c) & Me.displayInfo.min.ToString().PadLeft(2, "0"c) & Me.displayInfo.sec.ToString().PadLeft(2, "0"c)
        ' Lists the JPEG files whose names start with that timestamp. A non-OK result returns
        ' Nothing, which DoWork treats the same as an empty list.
        cmdRes = com.doCommand("FL000" & searchLine & "*.jpg", Nothing, Nothing, Nothing, Nothing, "0")
        If cmdRes.result <> com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            '画像がない場合はComサービス側でエラーとなる
            Return Nothing
        End If

        Dim resLines() As String
        ' Each line of the response is parsed separately in the loop below.
        resLines = Split(cmdRes.resText, vbCrLf)

        Dim fileInfo As ImageHistoryInfo
        Dim lineParams() As String

        Dim isNextLoop As Boolean

        Dim lineRegex As New Regex("\s+")
        Dim directoryName As String = ""
        Dim getCmd As String
        For i As Integer = 0 To resLines.Length - 1
            isNextLoop = False
            Call pbLogWriter.writeDebug(resLines(i))

            If resLines(i).Contains("<directory>") Then
                ' The text after the first backslash becomes the prefix for the FT110 requests of
                ' the files that follow. Without a backslash, IndexOf gives -1 and the whole line
                ' is kept.
                directoryName = resLines(i).Substring(resLines(i).IndexOf("\") + 1)
            Else
                ' A line equal to "FLE00" ends parsing, and any lines after it are ignored.
                If resLines(i) = "FLE00" Then
                    '解析終端
                    Exit For
                Else
                    ' A file line is expected to split on whitespace into exactly date, time, size
                    ' and name. A name containing spaces, or a line with leading whitespace, gives
                    ' a different count and is skipped.
                    lineParams = lineRegex.Split(resLines(i))

                    If lineParams.Length <> 4 Then
                        'フィルタにより排除するライン（例：ディレクトリ等）
                        '"FL000\" + "<directory>" or "      <DIR>"
                        '2016\/12\/14   10:07"    <DIR>              ."
                        '2016\/12\/14   10:07"    <DIR>              .."
                        isNextLoop = True

                    End If

                    If Not (isNextLoop) Then

                        getCmd = "FT110" & directoryName & lineParams(3)

                        ' Requests each file separately. A non-OK result is skipped without an
                        ' entry, so the list can be shorter than the listing.
                        cmdRes = com.doCommand(getCmd, Nothing, Nothing, Nothing, Nothing, "0")

                        If cmdRes.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then

                            fileInfo = New ImageHistoryInfo

                            fileInfo.fileName = cmdRes.resFileName
                            ' Convert.ToInt32 and DateTime.Parse (current culture) throw on
                            ' malformed columns. The exception leaves DoWork and reaches
                            ' RunWorkerCompleted as e.Error.
                            fileInfo.fileSize = Convert.ToInt32(lineParams(2))
                            fileInfo.creationTime = DateTime.Parse(lineParams(0) & " " & lineParams(1))

                            rtn.Add(fileInfo)

                        End If
                    End If
                End If
            End If
        Next

        Return rtn

    End Function

    Private Sub bgwUpdateData_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwUpdateData.DoWork

        ' Runs on the worker thread and assigns the shared list before updateImg reads it on the
        ' UI thread.
        Me.imagePathList = getImageFiles()

        ' A missing or empty result leaves the panel blank and Next disabled.
        If Me.imagePathList Is Nothing OrElse Me.imagePathList.Count = 0 Then
            Return
        End If

        ' Cancellation is checked once, between the search and the display.
        If bgwUpdateData.CancellationPending Then
            e.Cancel = True
            Return
        End If

        ' Control returns here only after the first image is shown on the UI thread.
        updateImg()

    End Sub

    Private Sub bgwUpdateData_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        '念のため全体をTry～Catch～Finallyで囲い、例外が発生してもアプリが終了しないようにする
        Try
            ' Exceptions raised in DoWork arrive here. A clsMainteAppException shows its own
            ' message, while any other exception shows the generic undefined-error message.
            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    'クライアント向けに用意された例外 : Error.Messageの内容を表示
                    Call pbLogWriter.writeError(e.Error)
                    Call common.modUtil.showErrMsgbox(Me, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                ElseIf TypeOf e.Error Is Exception Then
                    Call pbLogWriter.writeError(e.Error)
                    '想定外のエラー
                    Call common.modUtil.showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                End If
            ElseIf e.Cancelled Then
                'キャンセル
            Else
                '正常終了
            End If

        Catch ex As Exception
            Call pbLogWriter.writeError(ex)
        Finally
        End Try

    End Sub


    Private Delegate Sub updateImg_Delegate()
    Private Sub updateImg()

        ' Invoke blocks the worker thread until this method has run again on the UI thread.
        If Me.InvokeRequired Then
            Dim d As New updateImg_Delegate(AddressOf updateImg)
            Me.Invoke(d)
        Else

            Try

                If Me.imagePathList.Count > 1 Then
                    Me.btnNext.Enabled = True
                End If

                ' Starting at -1 makes previewImage's increment land on index 0, the first image.
                ImgIdx = -1
                previewImage()

            Catch ex As Exception
                ' Errors from loading an image are only logged here and are not shown to the user.
                Call pbLogWriter.writeError(ex)
            End Try

        End If

    End Sub

End Class
