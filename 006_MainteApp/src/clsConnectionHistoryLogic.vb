''' <summary>
''' 接続履歴ロジッククラス
''' </summary>
''' <remarks></remarks>
Public Class clsConnectionHistoryLogic

#Region "フィールド"

    ''' <summary>
    ''' [DB]局共通設定情報アクセスヘルパークラス
    ''' </summary>
    ''' <remarks></remarks>
    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper

    ''' <summary>
    ''' 共通ロジッククラス
    ''' </summary>
    ''' <remarks></remarks>
    Private commonLogic As New clsCommonLogic

    ''' <summary>
    ''' CSVのイメージシート
    ''' </summary>
    ''' <remarks></remarks>
    Private _csvImageSheet As Integer = 0

    ''' <summary>
    ''' 一覧データリスト（CSVのデータその３）（参照渡し）
    ''' </summary>
    ''' <remarks></remarks>
    Private _displayDataList As New List(Of String())

    ''' <summary>
    ''' CSVの保存先(0:端末のNAND,1:SDカード)
    ''' </summary>
    ''' <remarks></remarks>
    Private _csvSaveNandOrSD As Integer = 0

    ''' <summary>
    ''' 表示する画像のファイル名リスト（X、Ｙの両方がある場合は、それぞれ格納されている）
    ''' </summary>
    ''' <remarks></remarks>
    Private _imageFileInfoList As New List(Of ImageFileInfo)

#End Region
#Region "メソッド"

    ''' <summary>
    ''' CSVのイメージシートプロパティ
    ''' </summary>
    ''' <value>CSVのイメージシート</value>
    ''' <returns>CSVのイメージシート</returns>
    ''' <remarks></remarks>
    Public Property csvImageSheet() As Integer
        Get
            Return _csvImageSheet
        End Get
        Set(ByVal value As Integer)
            _csvImageSheet = value
        End Set
    End Property

    ''' <summary>
    ''' 一覧データリストプロパティ（CSVのデータその３）（参照渡し）
    ''' </summary>
    ''' <value>一覧データリスト</value>
    ''' <returns>一覧データリスト</returns>
    ''' <remarks></remarks>
    Public Property displayDataList() As List(Of String())
        Get
            Return _displayDataList
        End Get
        Set(ByVal value As List(Of String()))
            _displayDataList = value
        End Set
    End Property

    ''' <summary>
    ''' CSVの保存先プロパティ
    ''' </summary>
    ''' <value>CSVの保存先</value>
    ''' <returns>CSVの保存先</returns>
    ''' <remarks></remarks>
    Public Property csvSaveNandOrSD() As Integer
        Get
            ' getImageFileList treats every value other than SAVE_CSV_NAND as SD. getImageFiles
            ' builds a download command only for SAVE_CSV_NAND or SAVE_CSV_SD.
            Return _csvSaveNandOrSD
        End Get
        Set(ByVal value As Integer)
            _csvSaveNandOrSD = value
        End Set
    End Property

    ''' <summary>
    ''' 表示する画像のファイル名リストプロパティ（X、Ｙの両方がある場合は、それぞれ格納されている）
    ''' </summary>
    ''' <value>表示する画像のファイル名リスト</value>
    ''' <returns>表示する画像のファイル名リスト</returns>
    ''' <remarks></remarks>
    Public Property imageFileInfoList() As List(Of ImageFileInfo)
        Get
            Return _imageFileInfoList
        End Get
        Set(ByVal value As List(Of ImageFileInfo))
            ' createImageFileInfoList appends to whichever list is assigned here, and its
            ' duplicate checks look only at that list.
            _imageFileInfoList = value
        End Set
    End Property

    ''' <summary>
    ''' 画像ファイル情報リストをクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub imageFileInfoListClear()
        ' Clear this before building a new list. createImageFileInfoList only appends, and it
        ' skips any path already present, so stale entries would stop the same files from being
        ' added again.
        imageFileInfoList.Clear()
    End Sub

    ''' <summary>
    ''' 画像ファイル一覧を取得する
    ''' </summary>
    ''' <param name="worker">バックグラウンドワーカークラス</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="imageList">画像ファイル一覧（破壊される）</param>
    ''' <param name="lblDate">選択された日付ラベル</param>
    ''' <returns>True:取得成功,False:取得失敗</returns>
    ''' <remarks></remarks>
    Public Function getImageFileList(worker As System.ComponentModel.BackgroundWorker, _
                                     e As System.ComponentModel.DoWorkEventArgs, _
                                     ByRef imageList As List(Of String), _
                                     lblDate As String) As Boolean
        Dim cmdXY As String = ""
        Dim cmdDate As String = ""
        Dim condImgFiles As String = ""

        Dim splitImgFileList() As String
        Dim rgx As New System.Text.RegularExpressions.Regex("\s+")
        Dim directory As String = ""

        Dim cmdResInfoXY As com_service.clsCmdResInfo
        Dim cmdResInfoYM As com_service.clsCmdResInfo

        Dim imgFileName As String = String.Empty

        ' The list is emptied first, so after a successful call it holds only the relative paths
        ' found by this call.
        imageList.Clear()

        '日時を取得
        Dim imgDateYMDHMS As String = getDatetime(lblDate)
        ' imgDateYMDHMS must have at least 8 characters or Substring throws; its first eight
        ' become a day folder path, e.g. "yyyyMMddHHmmss" gives "yyyy/MM/dd/", which is used both
        ' as a listing path and as a prefix for bare file names.
        Dim imgDateYMD As String = imgDateYMDHMS.Substring(0, 4) + "/" + imgDateYMDHMS.Substring(4, 2) + "/" + imgDateYMDHMS.Substring(6, 2) + "/"

        ' On NAND, the first pattern lists matching files directly under splice_cap and the second
        ' lists them three folder levels deeper. On SD, both commands are placed under the
        ' connected splicer's serial number, and the second lists the whole day folder.
        If csvSaveNandOrSD = SAVE_CSV_NAND Then

            cmdXY = "FL000splice_cap/yyyyMMddHHmmss*.jpg".Replace("yyyyMMddHHmmss", imgDateYMDHMS)
            cmdDate = "FL000splice_cap/*/*/*/yyyyMMddHHmmss*.jpg".Replace("yyyyMMddHHmmss", imgDateYMDHMS)

        Else

            Dim selectedSerialNo As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo

            cmdXY = "FL001SPLICE_APP/xxxx/splice_cap/yyyyMMddHHmmss*.jpg".Replace("xxxx", selectedSerialNo).Replace("yyyyMMddHHmmss", imgDateYMDHMS)
            cmdDate = "FL001SPLICE_APP/xxxx/splice_cap/".Replace("xxxx", selectedSerialNo) + imgDateYMD

        End If

        '中止チェック
        If worker.CancellationPending = True Then

            ' Setting e.Cancel lets the BackgroundWorker report the run as cancelled. No command
            ' has been sent yet at this point.
            e.Cancel = True
            Return False
        End If

        'コマンドを発行する
        Dim comService As New clsComServiceHelper

        '$XXXXX/yyyyMMddHHmmss*.jpg（X,Y）
        cmdResInfoXY = comService.doCommand(cmdXY, Nothing, Nothing, Nothing, Nothing, "0")
        ' Each response goes through checkSerialComResult before its resText is used below.
        commonLogic.checkSerialComResult(cmdResInfoXY)

        '$XXXXX/*/*/*/yyyyMMddHHmmss*.jpg(XY)
        cmdResInfoYM = comService.doCommand(cmdDate, Nothing, Nothing, Nothing, Nothing, "0")
        commonLogic.checkSerialComResult(cmdResInfoYM)

        '改行で区切った一覧を配列化する
        splitImgFileList = Split(cmdResInfoXY.resText + cmdResInfoYM.resText, vbCrLf)

        '画像一覧の数ぶん繰り返し
        For i = 0 To splitImgFileList.Length - 1

            '一覧の１行目の「FLE00」の場合は、スキップさせる
            If splitImgFileList(i) = "FLE00" Then
                Continue For
            End If

            'rgx分割する
            Dim lsImgFileList() As String = rgx.Split(splitImgFileList(i))

            '１行をスプリットした結果が９以外、イメージファイルが含まれているケースのため、スキップさせる
            If lsImgFileList.Length <> 9 Then
                ' A line is split on runs of whitespace, and only lines with exactly nine fields
                ' are used; field index 8 is taken as the file name or path. A name containing a
                ' space yields more fields and is dropped.
                Continue For
            End If

            '全体の日時がファイル名に含まれているか調べる(日付のみでも対応できる)
            If lsImgFileList(8).IndexOf(imgDateYMDHMS) = -1 Then
                ' The full date-time stamp must appear in the name, which drops files from other
                ' times in the same day folder listing.
                Continue For
            End If

            'XYファイル名に、Ｘ又はＹが含まれているか調べる
            condImgFiles = judXY(lsImgFileList(8))

            'Ｘ又はＹが含まれていなかった場合
            If condImgFiles = String.Empty Then
                ' judXY's result is only tested for emptiness here; an empty result means the name
                ' has neither an X nor a Y marker.
                Continue For
            End If

            '拡張子が.jpgでないものは除外
            If System.IO.Path.GetExtension(lsImgFileList(8)) <> ".jpg" AndAlso System.IO.Path.GetExtension(lsImgFileList(8)) <> ".JPG" Then
                ' Only ".jpg" or ".JPG" pass; a mixed-case extension such as ".Jpg" is skipped.
                Continue For
            End If

            directory = ""
            'ファイル名のみかフルパスか判別する
            'フルパスの場合にはファイルのみを抽出する
            'ファイル部分を取り出した結果ファイルがかえる場合は前と同じフルパスに書き換える
            If lsImgFileList(8) = System.IO.Path.GetFileName(lsImgFileList(8)) Then
                ' A bare name is prefixed with the day folder, e.g. "name_x.jpg" becomes
                ' "yyyy/MM/dd/name_x.jpg", so it has the same form as a full path cut below.
                directory = imgDateYMD + lsImgFileList(8)
            Else
                ' For a full path, everything after "splice_cap/" is kept, giving a relative path
                ' such as "yyyy/MM/dd/name_x.jpg". A file reported by both listings is added twice
                ' here.
                directory = lsImgFileList(8).Substring(lsImgFileList(8).IndexOf("splice_cap/") + "splice_cap/".Length)
            End If

            'イメージリストに追加
            imageList.Add(directory)
        Next

        '中止チェック
        If worker.CancellationPending = True Then

            e.Cancel = True
            ' A cancel that arrives while lines are being parsed is reported after the list is
            ' already filled.
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 画像ファイル一覧を取得する
    ''' </summary>
    ''' <param name="worker">バックグラウンドワーカークラス</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="imageList">画像ファイル一覧（破壊される）</param>
    ''' <returns>True:取得成功,False:取得失敗</returns>
    ''' <remarks></remarks>
    Public Function getImageFiles(worker As System.ComponentModel.BackgroundWorker, _
                                          e As System.ComponentModel.DoWorkEventArgs, _
                                          imageList As List(Of String)) As Boolean
        Dim cmd As String

        Dim splicecapPath As String = String.Empty
        splicecapPath = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "splice_cap")

        'splice_capフォルダがあれば削除する
        If System.IO.Directory.Exists(splicecapPath) Then
            ' The folder is deleted recursively and recreated, so it holds only files fetched by
            ' this run.
            System.IO.Directory.Delete(splicecapPath, True)
        End If

        'フォルダを作成する
        common.modUtil.makeDir(splicecapPath)

        Dim comService As New clsComServiceHelper

        '画像一覧の数ぶん繰り返し
        For i = 0 To imageList.Count - 1

            '中止チェック
            If worker.CancellationPending = True Then

                ' Cancellation is checked before each download, so files already fetched stay in
                ' splicecapPath.
                e.Cancel = True
                Return False
            End If

            cmd = String.Empty

            If csvSaveNandOrSD = SAVE_CSV_NAND Then
                ' The whole placeholder "yyyyMMddHHmmss*.jpg" is replaced by the relative path
                ' from getImageFileList, e.g. "yyyy/MM/dd/name_x.jpg".
                cmd = "FT110splice_cap/yyyyMMddHHmmss*.jpg".Replace("yyyyMMddHHmmss*.jpg", imageList(i))
            ElseIf csvSaveNandOrSD = SAVE_CSV_SD Then
                cmd = "FT111SPLICE_APP/xxxx/splice_cap/yyyyMMddHHmmss*.jpg".Replace("xxxx", settingInfoAccessHelper.getConnectedFusionSplicerInfo().serialNo).Replace("yyyyMMddHHmmss*.jpg", imageList(i))
            End If

            'コマンドを発行する
            Dim cmdResInfo As com_service.clsCmdResInfo

            ' splicecapPath is passed as the third argument. createImageFileInfoList later looks
            ' for each file by its bare name directly under that folder.
            cmdResInfo = comService.doCommand(cmd, Nothing, splicecapPath, Nothing, Nothing, "0")
            commonLogic.checkSerialComResult(cmdResInfo)

            ' Each entry is overwritten in place with its bare file name. The list must therefore
            ' come from getImageFileList and be passed on to createImageFileInfoList afterwards.
            imageList(i) = System.IO.Path.GetFileName(imageList(i))

            ' The pause of commandInterval milliseconds comes after every download, including the
            ' last one.
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
        Next

        '中止チェック
        If worker.CancellationPending = True Then

            e.Cancel = True
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 画像ファイル情報リストを作成する
    ''' </summary>
    ''' <param name="worker">バックグラウンドワーカークラス</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="imageList">画像ファイル一覧</param>
    ''' <returns>True:取得成功,False:取得失敗</returns>
    ''' <remarks></remarks>
    Public Function createImageFileInfoList(worker As System.ComponentModel.BackgroundWorker, _
                                     e As System.ComponentModel.DoWorkEventArgs, _
                                     imageList As List(Of String)) As Boolean

        Dim splicecapPath As String = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "splice_cap")

        Dim xComment As String = "_x."
        Dim yComment As String = "_y."
        Dim imageFileFromTo1 As String = ""
        Dim imageFileFromTo2 As String = ""
        Dim xyfrom = ""

        '画像一覧の数ぶん繰り返し
        For i = 0 To imageList.Count - 1

            xyfrom = ""
            imageFileFromTo1 = ""

            ' The X marker is tested first, so a name containing both markers is treated as X. For
            ' "abc_x.jpg", xyfrom is "_x." and the partner marker is "_y.".
            If imageList(i).LastIndexOf(xComment) > -1 Then
                xyfrom = xComment
                imageFileFromTo1 = yComment
            ElseIf imageList(i).LastIndexOf(yComment) > -1 Then
                xyfrom = yComment
                imageFileFromTo1 = xComment
            Else
                ' Names with neither marker are logged and not added.
                pbLogWriter.writeDebug(imageList(i) + " skip")
                Continue For
            End If

            Dim imageFile1 As String = System.IO.Path.Combine(splicecapPath, imageList(i))

            Dim imageFile2 As New System.Text.StringBuilder(imageList(i))

            ' The replace covers only the three characters at the last occurrence of xyfrom, since
            ' both markers are the same length. So "abc_x.jpg" becomes "abc_y.jpg", and
            ' "a_x.b_x.jpg" becomes "a_x.b_y.jpg".
            imageFileFromTo2 = imageFile2.Replace(xyfrom, imageFileFromTo1, imageList(i).LastIndexOf(xyfrom), imageFileFromTo1.Length).ToString()

            Dim imageFile3 As String = System.IO.Path.Combine(splicecapPath, imageFileFromTo2)

            Dim addflg As Boolean = True

            For Each setFile As ImageFileInfo In imageFileInfoList
                ' If this file already appears in an entry, whether as itself or as an earlier
                ' file's partner, it is skipped. This way an X/Y pair yields a single entry.
                If setFile.fileName_X = imageFile1 OrElse setFile.fileName_Y = imageFile1 Then
                    addflg = False
                    Exit For
                End If
            Next

            If addflg = False Then
                Continue For
            End If

            Dim finish As Boolean = True

            ' The partner is paired only if it is in this batch and not already used by another
            ' entry. Otherwise the entry keeps one side, and the other field stays Nothing.
            If imageList.Contains(imageFileFromTo2) = True Then
                For Each setFile As ImageFileInfo In imageFileInfoList
                    If setFile.fileName_X = imageFile3 OrElse setFile.fileName_Y = imageFile3 Then
                        finish = False
                        Exit For
                    End If
                Next
            Else
                finish = False
            End If

            Dim setImageFileInfo As New ImageFileInfo

            ' The file found through the loop always goes into the field for its own axis, and the
            ' partner fills the other field.
            If xyfrom = xComment Then
                setImageFileInfo.fileName_X = imageFile1
                If finish = True Then
                    setImageFileInfo.fileName_Y = imageFile3
                End If
            Else
                setImageFileInfo.fileName_Y = imageFile1
                If finish = True Then
                    setImageFileInfo.fileName_X = imageFile3
                End If
            End If

            ' Entries accumulate across calls until imageFileInfoListClear is called.
            imageFileInfoList.Add(setImageFileInfo)

        Next

        '中止チェック
        If worker.CancellationPending = True Then

            ' Cancellation is checked only once the loop ends, so a cancel never leaves a partly
            ' built list from this call.
            e.Cancel = True
            Return False
        End If

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Holds full paths under the temp splice_cap folder for an X image and its Y counterpart.
    ''' Either field can be Nothing when only one side was found.
    ''' </summary>
    Public Structure ImageFileInfo
        Public fileName_X As String
        Public fileName_Y As String
    End Structure

End Class
