' Shows one splice record's CSV data in a three-column grid and, when the record reports images,
' downloads those images from the connected fusion splicer in the background so that an image
' viewer form can be opened. setDisplayInfo or setDisplayInfo_T502S fills the grid, reads the
' image count from a column chosen per model, and starts bgwUpdateData. Its DoWork runs
' getImageFileList, getImageFiles and createImageFileInfoList in that order, and each step stops
' when cancellation is pending. The resulting imageFileInfoList and csvImageSheet are handed to
' the viewer forms, and the image button is enabled only when the worker completes without error
' or cancellation and the count is positive. Closing the form requests cancellation and closes any
' open viewer.
Imports common
Imports remote_service
Imports System.ComponentModel
Imports com_service

Public Class frmConnectionHistoryDetail_T72_Z2C

    ''' <summary>
    ''' Holds the full temp-folder paths of the X and Y images of one capture; either path stays
    ''' Nothing when createImageFileInfoList finds no usable partner.
    ''' </summary>
    Structure ImageFileInfo
        Public fileName_X As String
        Public fileName_Y As String
    End Structure

    ''' <summary>
    ''' スプライスデータ1つ分の画像保存番号
    ''' </summary>
    ''' <remarks></remarks>
    Private csvImageSheet As Integer = 0

    ''' <summary>表示する情報</summary>
    Private displayDataList As New List(Of String())

    ''' <summary> CSV情報保存場所（0:本体メモリ, 1:SDカード </summary>
    Private csvSaveNandOrSD As Integer = 0

    ''' <summary>
    ''' Supplies the connected splicer's type and serial number, plus the temp folder path and
    ''' command interval used during image transfer.
    ''' </summary>
    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper

    ''' <summary>共通ロジック</summary>
    Protected commonLogic As New clsCommonLogic()

    ''' <summary>
    ''' Viewer forms are created on the first button press and reset to Nothing when they close, so
    ''' at most one of each exists at a time.
    ''' </summary>
    Private imagefrm_T72C As frmConnectionHistoryDetailImage_T72 = Nothing
    Private imagefrm_Z2C As frmConnectionHistoryDetailImage_Z2C = Nothing

    ''' <summary>
    ''' Filled by the background worker and passed to the viewer form. It is cleared by each
    ''' setDisplayInfo call and at the start of each DoWork.
    ''' </summary>
    Private imageFileInfoList As New List(Of ImageFileInfo)

    ''' <summary>
    ''' Model flags are set once in the constructor. They choose the image-count column and which
    ''' viewer opens.
    ''' </summary>
    Private isZ2C As Boolean = False
    Private is72C As Boolean = False
    Private is72CPlus As Boolean = False
    Private is502S As Boolean = False
    Private isZ2CPlus As Boolean = False

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        Me.Text = My.Resources.SPLICEDATA_FRM_DETAIL
        Me.btnImage.Text = My.Resources.SPLICEDATA_BTN_IMAGE
        Me.btnImage.Enabled = False

        '機種判定
        Dim logic As New clsFusionSplicerTypeLogic
        ' Each flag queries the splicer connected at construction time; a later change of
        ' connection is not reflected in these flags.
        Me.is72C = logic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
        Me.isZ2C = logic.isZ2CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
        Me.is72CPlus = logic.is72CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
        Me.is502S = logic.isT502S(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)
        Me.isZ2CPlus = logic.isZ2CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType)

        ' Cancellation support is required for the CancelAsync call in FormClosing; the worker
        ' steps poll CancellationPending.
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
    End Sub

    ''' <summary>
    ''' Expects row 0 to hold headers, row 1 units and row 2 the first data row. Fills the grid with
    ''' one row per column from index 1, then picks the image-count column by model flags. Throws
    ''' clsMainteAppException when fewer than three rows are given or a row is shorter than the
    ''' header row.
    ''' </summary>
    Public Sub setDisplayInfo(ByVal dispSpliceData As List(Of String()), ByVal saveNandOrSD As Integer)

        Me.displayDataList = dispSpliceData
        Me.csvSaveNandOrSD = saveNandOrSD

        ' The grid and image list are reset and the columns re-added before the row-count check,
        ' so a throw leaves an empty grid with headers only.
        Me.clearDataGridView()
        Me.imageFileInfoList.Clear()

        Dim ret As Integer = 0

        ret = Me.dgvConnectionHistory.Columns.Add("spliceData", "Splice Data")
        ret = Me.dgvConnectionHistory.Columns.Add("data", "Data")
        ret = Me.dgvConnectionHistory.Columns.Add("unit", "Unit")

        Dim column As DataGridViewColumn
        For Each column In Me.dgvConnectionHistory.Columns
            column.SortMode = DataGridViewColumnSortMode.Automatic
        Next

        ' データなし
        If IsNothing(Me.displayDataList) OrElse Me.displayDataList.Count - 1 < 2 Then
            ' Count - 1 < 2 means fewer than three rows; a list holding only header and unit rows
            ' gives 1 < 2 and is rejected.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(3)")
        End If

        ' データをグリッドに設定
        Dim csvHead() As String = displayDataList(0)
        Dim csvUnit() As String = displayDataList(1)
        Dim csvBodyRow1() As String = displayDataList(2)

        ' 見出しのデータは、各行の最後に入っていることに注意
        Me.lblDate.Text = csvBodyRow1(0)

        ' Column 0 is skipped because it holds the date shown in lblDate. A 40-entry header gives
        ' 39 grid rows for indices 1 to 39. A body or unit row shorter than the header fails on
        ' indexing, which is logged and rethrown as error (4).
        For row As Integer = 1 To csvHead.Length - 1
            Try
                Dim _row As New DataGridViewRow()
                _row.CreateCells(Me.dgvConnectionHistory)

                _row.Cells(0).Value = csvHead(row)
                _row.Cells(1).Value = csvBodyRow1(row)
                _row.Cells(2).Value = csvUnit(row)

                Me.dgvConnectionHistory.Rows.Add(_row)
            Catch ex As Exception
                pbLogWriter.writeError(ex)
                Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(4)")
            End Try
        Next

        ' カラム幅の自動調整
        Me.dgvConnectionHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        fitRowsToFont(Me.dgvConnectionHistory)

        ' 画像枚数取得
        Dim csvNoStr As String = "0"

        ' The image-count column depends on model and CSV width. A header at or above the
        ' threshold selects the newer layout's index (strictly above for Z2C+). Z2C+ is tested
        ' before Z2C, so if both flags are set, the Z2C+ layout wins. For 502S, a 49-column header
        ' reads index 13 and a 48-column one reads index 11.
        If (Me.isZ2CPlus = True) Then
            ' Z2C+
            If (csvHead.Length > CSV_POSITION_CNT_ROW_Z2CPlus_SV) Then
                '5.0以降
                csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE_Z2CPlus_SV)
            Else
                csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE_Z2CPlus)
            End If
        ElseIf (Me.isZ2C = True) Then
            ' Z2C
            If (csvHead.Length >= CSV_POSITION_CNT_ROW_Z2C_SV) Then
                '5.0以降
                csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE_Z2C_SV)
            Else
                csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE_Z2C)
            End If
        ElseIf (Me.is502S = True) Then
            ' 502S
            If (csvHead.Length >= 49) Then
                csvNoStr = csvBodyRow1(13)
            Else
                csvNoStr = csvBodyRow1(11)
            End If
        ElseIf (Me.is72CPlus = True) Then
            ' 72CP
            If (csvHead.Length >= CSV_POSITION_CNT_ROW_T72CP_SV) Then
                csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE_T72CP_SV)
            Else
                csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE)
            End If
        Else
            ' 62,72,H
            csvNoStr = csvBodyRow1(CSV_POSITION_INDEX_IMAGE)
        End If

        ' A non-numeric or empty value gives 0, which skips the transfer and leaves the image
        ' button disabled.
        If Integer.TryParse(csvNoStr, csvImageSheet) = False Then
            csvImageSheet = 0
        End If

        ' If a previous transfer is still running, no new transfer is started for this record.
        If csvImageSheet > 0 AndAlso Me.bgwUpdateData.IsBusy = False Then
            Me.bgwUpdateData.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Same grid filling and validation as setDisplayInfo, but the caller's values choose the
    ''' image-count column: loginType 4 reads index 13, otherwise hca_sw True reads index 11 and
    ''' False reads index 9.
    ''' </summary>
    Public Sub setDisplayInfo_T502S(ByVal dispSpliceData As List(Of String()), ByVal saveNandOrSD As Integer, ByVal loginType As Integer, ByVal hca_sw As Boolean)
        Me.displayDataList = dispSpliceData
        Me.csvSaveNandOrSD = saveNandOrSD

        Me.clearDataGridView()
        Me.imageFileInfoList.Clear()

        Dim ret As Integer = 0

        ret = Me.dgvConnectionHistory.Columns.Add("spliceData", "Splice Data")
        ret = Me.dgvConnectionHistory.Columns.Add("data", "Data")
        ret = Me.dgvConnectionHistory.Columns.Add("unit", "Unit")

        Dim column As DataGridViewColumn
        For Each column In Me.dgvConnectionHistory.Columns
            column.SortMode = DataGridViewColumnSortMode.Automatic
        Next

        ' データなし
        If IsNothing(Me.displayDataList) OrElse Me.displayDataList.Count - 1 < 2 Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(3)")
        End If

        ' データをグリッドに設定
        Dim csvHead() As String = displayDataList(0)
        Dim csvUnit() As String = displayDataList(1)
        Dim csvBodyRow1() As String = displayDataList(2)

        ' 見出しのデータは、各行の最後に入っていることに注意
        Me.lblDate.Text = csvBodyRow1(0)

        For row As Integer = 1 To csvHead.Length - 1
            Try
                Dim _row As New DataGridViewRow()
                _row.CreateCells(Me.dgvConnectionHistory)

                _row.Cells(0).Value = csvHead(row)
                _row.Cells(1).Value = csvBodyRow1(row)
                _row.Cells(2).Value = csvUnit(row)

                Me.dgvConnectionHistory.Rows.Add(_row)
            Catch ex As Exception
                pbLogWriter.writeError(ex)
                Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED & " splice data(4)")
            End Try
        Next

        ' カラム幅の自動調整
        Me.dgvConnectionHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        fitRowsToFont(Me.dgvConnectionHistory)

        ' 画像枚数取得
        Dim csvNoStr As String = "0"

        If (loginType = 4) Then
            ' 502
            csvNoStr = csvBodyRow1(13)
        Else 'T502S(ASA,HCA共通)
            If (hca_sw = True) Then
                csvNoStr = csvBodyRow1(11)
            Else
                csvNoStr = csvBodyRow1(9)
            End If
        End If

        If Integer.TryParse(csvNoStr, csvImageSheet) = False Then
            csvImageSheet = 0
        End If

        If csvImageSheet > 0 AndAlso Me.bgwUpdateData.IsBusy = False Then
            Me.bgwUpdateData.RunWorkerAsync()
        End If


    End Sub

    ''' <summary>
    ''' Runs off the UI thread. Each step returns False after setting e.Cancel when cancellation is
    ''' pending, and an empty listing ends the work early. Exceptions from the steps reach
    ''' RunWorkerCompleted through e.Error.
    ''' </summary>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        ' Clearing first means a rerun never appends to entries left from an earlier record.
        Me.imageFileInfoList.Clear()

        '対象のファイルリストアップ
        Dim imageFileList As New List(Of String)
        If Not Me.getImageFileList(worker, e, imageFileList) Then
            Return
        End If
        If imageFileList Is Nothing OrElse imageFileList.Count = 0 Then
            pbLogWriter.writeDebug("bgwUpdateData_DoWork skip. imageFileList.Count=0")
            Return
        End If

        '対象のファイルコピー
        If Not Me.getImageFiles(worker, e, imageFileList) Then
            Return
        End If

        '画像ファイルのリストを作る。_x __yをまとめて。
        If Not Me.createImageFileInfoList(worker, e, imageFileList, Me.imageFileInfoList) Then
            Return
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A clsMainteAppException shows its own message and any other exception
    ''' shows the generic message. Cancellation changes nothing. Success, including an early return
    ''' with no files listed, enables the button whenever csvImageSheet is positive.
    ''' </summary>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted

        Try
            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    pbLogWriter.writeError(e.Error)
                    showErrMsgbox(Me, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                ElseIf TypeOf e.Error Is Exception Then
                    pbLogWriter.writeError(e.Error)
                    showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")
                End If
            ElseIf e.Cancelled Then
                Return
            Else
                If csvImageSheet > 0 Then
                    Me.btnImage.Enabled = True
                Else
                    Me.btnImage.Enabled = False
                End If
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' CancelAsync only sets a request. The worker stops at its next CancellationPending check, so
    ''' a command already in progress finishes first.
    ''' </summary>
    Private Sub frmConnectionHistoryDetail_T72_Z2C_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If (Me.bgwUpdateData.IsBusy = True) Then
                '同期解除依頼
                Me.bgwUpdateData.CancelAsync()
            End If

            ' 画像ウィンドウがあればclose
            Me.disposeImageForm()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' 「画像」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click

        ' Z2C and T502S share the Z2C viewer and T72C uses the T72 viewer; isZ2C is tested first.
        ' Any other flag combination only logs a warning.
        Try

            If (Me.isZ2C = True) Then
                'フュージョンスプライサZ2C
                Me.detailImageShow_Z2C()
            ElseIf (Me.is502S = True) Then
                'フュージョンスプライサT502S
                Me.detailImageShow_Z2C()
            ElseIf (Me.is72C = True) Then
                'フュージョンスプライサT72C
                Me.detailImageShow_T72C()
            Else
                ' 念のため
                pbLogWriter.writeWarning("btnImage_Click() cancel.")
                Exit Try
            End If


        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds two listing commands for the record's timestamp and merges the replies. It keeps each
    ''' reply line that splits on whitespace into exactly 9 fields and whose last field contains
    ''' strD, is accepted by judXY and ends in .jpg or .JPG. Each kept path is stored relative to
    ''' splice_cap, so getImageFiles can rebuild the transfer command.
    ''' </summary>
    Private Function getImageFileList(ByVal worker As BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs, ByRef imageList As List(Of String)) As Boolean

        Dim filterFilePath As String = ""
        Dim backupFilt As String = ""
        Dim regex As System.Text.RegularExpressions.Regex
        Dim serial As String = ""

        Dim dqMode As String = String.Empty

        imageList.Clear()
        '日時型の項目
        Dim strD As String = modConnectionHistoryConstants.getDatetime(Me.lblDate.Text)
        ' strD must have at least eight characters. Its first eight split 4/2/2 into the folder
        ' prefix, so "12345678..." gives "1234/56/78/".
        Dim dateDir As String = strD.Substring(0, 4) & "/" & strD.Substring(4, 2) & "/" & strD.Substring(6, 2) & "/"

        ' csvSaveNandOrSD 0 uses the main listing plus a three-level subfolder pattern. Other
        ' values use the serial-number folder, and the second listing targets that folder's date
        ' subdirectory.
        If csvSaveNandOrSD = 0 Then
            filterFilePath = "FL000splice_cap/yyyyMMddHHmmss*.jpg".Replace("yyyyMMddHHmmss", strD)
            backupFilt = "FL000splice_cap/*/*/*/yyyyMMddHHmmss*.jpg".Replace("yyyyMMddHHmmss", strD)
        Else
            'アプリ保存、CCDは含まれない
            'FL001SPLICE_APP/xxxx/splice_cap/yyyyMMddHHmmss*.jpg
            serial = Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().serialNo
            filterFilePath = "FL001SPLICE_APP/xxxx/splice_cap/yyyyMMddHHmmss*.jpg".Replace("xxxx", serial).Replace("yyyyMMddHHmmss", strD)
            backupFilt = "FL001SPLICE_APP/xxxx/splice_cap/".Replace("xxxx", serial) & dateDir
        End If

        If (worker.CancellationPending = True) Then
            e.Cancel = True
            Return False
        Else
            Dim res As clsCmdResInfo
            Dim svc As New clsComServiceHelper
            ' Each reply is checked by checkSerialComResult before its text is parsed.
            res = svc.doCommand(filterFilePath, Nothing, Nothing, Nothing, Nothing, "0")
            commonLogic.checkSerialComResult(res)

            Dim resBackup As clsCmdResInfo = svc.doCommand(backupFilt, Nothing, Nothing, Nothing, Nothing, "0")
            commonLogic.checkSerialComResult(resBackup)

            Dim arrImage() As String = Split(res.resText & resBackup.resText, vbCrLf)
            regex = New System.Text.RegularExpressions.Regex("\s+")

            ' FL000splice_cap/yyyyMMddHHmmss_x.jpg が取れてくる
            Dim i As Integer
            For i = 0 To arrImage.Length - 1
                ' Lines equal to "FLE00" are skipped before the field-count test.
                If arrImage(i) = "FLE00" Then
                    Continue For
                End If
                Dim imageData() As String = regex.Split(arrImage(i))
                If imageData.Length <> 9 Then
                    Continue For
                ElseIf imageData(8).IndexOf(strD) = -1 Then
                    Continue For
                End If
                'x or yが入っている場所が違う場合、空文字が返されてくる
                dqMode = modConnectionHistoryConstants.judXY(imageData(8))
                If dqMode = String.Empty Then
                    Continue For
                End If
                If System.IO.Path.GetExtension(imageData(8)) <> ".jpg" AndAlso System.IO.Path.GetExtension(imageData(8)) <> ".JPG" Then
                    Continue For
                Else
                    Dim fileName As String = ""
                    ' A path with a folder part keeps what follows "splice_cap/", so
                    ' "d/splice_cap/p/q/r/f_x.jpg" becomes "p/q/r/f_x.jpg". A bare name gets
                    ' dateDir prefixed, so every entry has the same relative form.
                    If imageData(8) <> System.IO.Path.GetFileName(imageData(8)) Then
                        'バックアップフォルダ付き
                        fileName = imageData(8).Substring(imageData(8).IndexOf("splice_cap/") + "splice_cap/".Length)
                    Else
                        'ファイル名のみ
                        fileName = dateDir & imageData(8)
                    End If

                    imageList.Add(fileName)
                End If
            Next

            ' Cancellation is checked again after both commands and the parsing loop, so a request
            ' made during them is honoured before the transfer starts.
            If (worker.CancellationPending = True) Then
                e.Cancel = True
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Recreates the temp splice_cap folder so files from an interrupted earlier run cannot mix in.
    ''' It then downloads each listed file into that folder, waiting commandInterval between
    ''' commands. Each list entry is overwritten in place with its bare file name, which
    ''' createImageFileInfoList matches against the downloaded files.
    ''' </summary>
    Private Function getImageFiles(ByVal worker As BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs, ByRef imageList As List(Of String)) As Boolean

        Dim tempPath As String = String.Empty

        '途中で落ちても大丈夫なように、初めにゴミを削除する。
        tempPath = IO.Path.Combine(Me.settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "splice_cap")
        If IO.Directory.Exists(tempPath) Then
            IO.Directory.Delete(tempPath, True) '一応再帰的に消しておく
        End If

        common.modUtil.makeDir(tempPath)

        ' 対象ファイルの本体からＰＣへのコピー
        Dim svc As New clsComServiceHelper
        Dim imageIdx As Integer

        For imageIdx = 0 To imageList.Count - 1
            If (worker.CancellationPending = True) Then
                e.Cancel = True
                Return False
            End If

            Dim filePath As String = String.Empty

            If csvSaveNandOrSD = 0 Then
                ' The whole "yyyyMMddHHmmss*.jpg" token is replaced, so the wildcard becomes the
                ' concrete relative path from the listing. When csvSaveNandOrSD is neither 0 nor
                ' 1, filePath stays empty.
                filePath = "FT110splice_cap/yyyyMMddHHmmss*.jpg".Replace("yyyyMMddHHmmss*.jpg", imageList(imageIdx))  '元の形式にもどす
            ElseIf csvSaveNandOrSD = 1 Then
                filePath = "FT111SPLICE_APP/xxxx/splice_cap/yyyyMMddHHmmss*.jpg".Replace("xxxx", Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo().serialNo).Replace("yyyyMMddHHmmss*.jpg", imageList(imageIdx))  '元の形式にもどす
            End If

            Dim res As clsCmdResInfo

            res = svc.doCommand(filePath, Nothing, tempPath, Nothing, Nothing, "0")
            commonLogic.checkSerialComResult(res)

            ' Only the file name is kept because the download places files directly in tempPath
            ' without subfolders.
            imageList(imageIdx) = System.IO.Path.GetFileName(imageList(imageIdx))

            System.Threading.Thread.Sleep(Me.settingInfoAccessHelper.getFixedMainteAppInfo().commandInterval)
        Next

        If (worker.CancellationPending = True) Then
            e.Cancel = True
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Groups bare names into X/Y entries by swapping the last "_x." with "_y." or the reverse.
    ''' With "n_x.jpg" and "n_y.jpg" listed, the first produces one entry holding both paths, and
    ''' "n_y.jpg" is then skipped because it is already recorded. Names with neither marker are
    ''' skipped.
    ''' </summary>
    Private Function createImageFileInfoList(ByVal worker As BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs, ByVal imageList As List(Of String), ByRef imageFileList As List(Of ImageFileInfo)) As Boolean

        Dim imageDir As String = System.IO.Path.Combine(Me.settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "splice_cap")

        Dim x_str As String = "_x."
        Dim y_str As String = "_y."

        Dim llFiles As Integer = 0

        For llFiles = 0 To imageList.Count - 1
            Dim q_str As String = ""
            Dim c_str As String = ""
            If imageList(llFiles).LastIndexOf(x_str) > -1 Then
                q_str = x_str
                c_str = y_str
            ElseIf imageList(llFiles).LastIndexOf(y_str) > -1 Then
                q_str = y_str
                c_str = x_str
            Else
                pbLogWriter.writeDebug(imageList(llFiles) & " skip")
                Continue For
            End If

            Dim nowFile As String = System.IO.Path.Combine(imageDir, imageList(llFiles))

            Dim pairNameBuilder As New System.Text.StringBuilder(imageList(llFiles))
            ' The count equals c_str.Length, which is the same three characters as q_str, so only
            ' the last occurrence is swapped: "a_x.b_x.jpg" has its last "_x." at index 5 and
            ' becomes "a_x.b_y.jpg".
            Dim pairFileName As String = pairNameBuilder.Replace(q_str, c_str, imageList(llFiles).LastIndexOf(q_str), c_str.Length).ToString
            Dim pairFilePath As String = System.IO.Path.Combine(imageDir, pairFileName)

            ' もう読み込み済？
            Dim moveOn As Boolean = True
            ' A file already stored on either side of an earlier entry is not added again.
            Dim [iF] As Integer
            For [iF] = 0 To imageFileList.Count - 1
                If imageFileList([iF]).fileName_X = nowFile OrElse imageFileList([iF]).fileName_Y = nowFile Then
                    moveOn = False
                    Exit For
                End If
            Next
            If moveOn = False Then
                Continue For
            End If

            ' ペア存在确认
            Dim isPair As Boolean = True
            ' A partner that is listed but already used by another entry is not claimed twice. The
            ' current file then gets an entry with only its own side filled.
            If imageList.Contains(pairFileName) Then
                For [iF] = 0 To imageFileList.Count - 1
                    If imageFileList([iF]).fileName_X = pairFilePath OrElse imageFileList([iF]).fileName_Y = pairFilePath Then
                        ' ペア存在しない
                        isPair = False
                        Exit For
                    End If
                Next
            Else
                ' ペア存在しない
                isPair = False
            End If

            ' X <--> Yデータ設定
            Dim imageData As ImageFileInfo = New ImageFileInfo()
            If q_str = x_str Then
                imageData.fileName_X = nowFile
                If isPair = True Then
                    imageData.fileName_Y = pairFilePath
                End If
            Else
                imageData.fileName_Y = nowFile
                If isPair = True Then
                    imageData.fileName_X = pairFilePath
                End If
            End If

            imageFileList.Add(imageData)

        Next

        If (worker.CancellationPending = True) Then
            e.Cancel = True
            Return False
        End If

        Return True

    End Function

#Region " グリッドコントロール設定 "

    ''' <summary>
    ''' When called from a non-UI thread, the call is re-run on the UI thread through Invoke,
    ''' because grid and button changes must happen on the thread that owns them.
    ''' </summary>
    Private Sub clearDataGridView()
        If Me.InvokeRequired Then
            Dim clear As New System.Windows.Forms.MethodInvoker(AddressOf clearDataGridView)
            Me.Invoke(clear)
        Else
            Me.dgvConnectionHistory.Columns.Clear()
            Me.dgvConnectionHistory.Rows.Clear()
            Me.btnImage.Enabled = False
        End If
    End Sub

#End Region

#Region " 画像表示処理 "

    ''' <summary>
    ''' The first press creates the viewer, subscribes FormClosed to reset the field, and passes the
    ''' list, date text and count. Later presses only show the existing viewer and send no new data.
    ''' </summary>
    Private Sub detailImageShow_T72C()

        If Me.imagefrm_T72C Is Nothing Then
            Me.imagefrm_T72C = New frmConnectionHistoryDetailImage_T72
            AddHandler Me.imagefrm_T72C.FormClosed, AddressOf FormClosed_imagefrm_T72C

            Me.imagefrm_T72C.setDisplayInfo(Me.imageFileInfoList, Me.lblDate.Text, Me.csvImageSheet)
            Me.imagefrm_T72C.Show()
        Else
            Me.imagefrm_T72C.Show()
        End If

    End Sub

    Private Sub detailImageShow_Z2C()

        If Me.imagefrm_Z2C Is Nothing Then
            Me.imagefrm_Z2C = New frmConnectionHistoryDetailImage_Z2C
            AddHandler Me.imagefrm_Z2C.FormClosed, AddressOf FormClosed_imagefrm_Z2C

            Me.imagefrm_Z2C.setDisplayInfo(Me.imageFileInfoList, Me.lblDate.Text, Me.csvImageSheet)
            Me.imagefrm_Z2C.Show()
        Else
            Me.imagefrm_Z2C.Show()
        End If

    End Sub
    ''' <summary>
    ''' Resetting the field lets the next button press create a fresh viewer after the user closes
    ''' this one.
    ''' </summary>
    Private Sub FormClosed_imagefrm_T72C(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Me.imagefrm_T72C = Nothing
    End Sub

    Private Sub FormClosed_imagefrm_Z2C(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Me.imagefrm_Z2C = Nothing
    End Sub

    ''' <summary>
    ''' Close raises FormClosed, whose handler also clears the field. The explicit assignment keeps
    ''' the field Nothing either way.
    ''' </summary>
    Private Sub disposeImageForm()
        If Not IsNothing(Me.imagefrm_T72C) Then
            Me.imagefrm_T72C.Close()
            Me.imagefrm_T72C = Nothing
        End If

        If Not IsNothing(Me.imagefrm_Z2C) Then
            Me.imagefrm_Z2C.Close()
            Me.imagefrm_Z2C = Nothing
        End If
    End Sub

#End Region


End Class
