Imports common


''' <summary>
''' 接続データ・ファイバデータ更新サービス
''' </summary>
''' <remarks></remarks>
Public Class clsGetSpliceDataFiberDataUpdateService
    Inherits clsAbstractBaseService

    ' ===========================================================================
    ' 定数定義
    ' ===========================================================================
    ''' <summary>リクエストID値</summary>
    Private Const REQUEST_ID As String = "GetSpliceDataFiberDataUpdate"

    ''' <summary>データバージョン下限</summary>
    Private Const DATA_VERSION_MIN As Integer = 1

    ''' <summary>データバージョン上限</summary>
    Private Const DATA_VERSION_MAX As Integer = 99999

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    '''
    ''' <param name="proxyUri">プロクシサーバURL [ex) http://proxy-service.local:10080]</param>
    ''' <param name="proxyId">プロクシログインID</param>
    ''' <param name="proxyPassword">プロクシパスワード</param>
    '''
    ''' <remarks>
    ''' </remarks>
    Public Sub New(Optional ByVal proxyUri As String = "", Optional ByVal proxyId As String = "", Optional ByVal proxyPassword As String = "")

        ' Each service builds its own clsHttp from the proxy settings. Empty proxy arguments are
        ' passed to clsHttp unchanged, and clsHttp decides what they mean.
        MyBase.New()
        http = New clsHttp(proxyUri, proxyId, proxyPassword)

    End Sub

    '''**************************************************************************************
    ''' <summary>
    ''' サーバとHTTP送受信(XML)実施
    ''' </summary>
    ''' <param name="baseUrl">サーバURL</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>
    ''' True  ：サーバ間通信結果正常<br></br>
    ''' False ：サーバ間通信結果異常<br></br>
    '''          詳細は model.resStatus（およびmodel.xxxx）を参照
    ''' </returns>
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsGetSpliceDataFiberDataUpdateModel) As Boolean

        ' The request id is appended with no separator, so baseUrl must already end with the path
        ' separator. The same REQUEST_ID is also written into the request header and checked
        ' against the response id.
        Dim url As String = baseUrl + REQUEST_ID
        Dim reqData As String = getReqXml(model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

        ' A Nothing response also lands here, because Trim returns an empty string for it.
        ' resStatus is not set on this path.
        If Trim(resData) = "" Then
            log.writeDebug("empty resData")
            Return False
        End If

        If Not analyzeResXml(resData, model) Then
            log.writeDebug("analyzeResXml() => false")
            Return False
        End If

        Return True

    End Function

    '''**************************************************************************************
    ''' <summary>
    ''' サーバ送信用リクエストXML編集
    ''' </summary>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>
    ''' リクエストXML
    ''' </returns>
    Private Function getReqXml(ByVal model As clsGetSpliceDataFiberDataUpdateModel) As String

        Dim xd As New System.Xml.XmlDocument
        Dim fiberdataversionElement As System.Xml.XmlElement
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, REQUEST_ID, model)

        ' 接続データバージョン
        Dim splicedataversionElement As System.Xml.XmlElement = createXmlElement(xd, "splicedataversion", model.splicedataCurrentVersion)
        root.AppendChild(splicedataversionElement)

        ' ファイバデータバージョン
        fiberdataversionElement = createXmlElement(xd, "fiberdataversion", model.fiberdataCurrentVersion)
        root.AppendChild(fiberdataversionElement)

        reqData = xd.InnerXml

        Return reqData

    End Function

    '''**************************************************************************************
    ''' <summary>
    ''' サーバ応答XML解析
    ''' </summary>
    ''' <param name="resData">サーバ応答XML</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>
    ''' True  ：サーバ間通信・アプリケーション処理正常<br></br>
    ''' False ：サーバ間通信・アプリケーション処理異常<br></br>
    '''         詳細は model.resStatus(ZYYY形式)を参照
    ''' </returns>
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsGetSpliceDataFiberDataUpdateModel) As Boolean

        Dim xd As New System.Xml.XmlDocument
        ' Whitespace before an XML declaration makes LoadXml fail, so it is stripped first.
        If Not loadResXml(xd, resData) Then
            Return False
        End If

        ' [response]
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        '/////////////////////////////////////////////////////
        ' ヘッダ解析
        '/////////////////////////////////////////////////////
        If Not analyzeResCommonXml(root, REQUEST_ID, model) Then
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        '/////////////////////////////////////////////////////
        ' 個別部解析
        '/////////////////////////////////////////////////////
        Dim node As System.Xml.XmlNode = Nothing
        Dim wk As String = ""

        ' 接続データ最新状態解析
        node = root.SelectSingleNode("/billion/response/splicedata/islatest")
        ' The XPath is absolute, so the document root must be billion with a response child. A
        ' missing islatest node leaves wk empty, and an empty wk falls into the error branch.
        If Not node Is Nothing Then
            wk = node.InnerText
        End If
        If Trim(wk) = "0" Then
            Dim wkSpliceDataLatestVersion As String

            ' [新版の場合...]
            ' 接続データ最新バージョン値解析
            wkSpliceDataLatestVersion = root.SelectSingleNode("/billion/response/splicedata/latestversion").InnerText.Trim

            ' 数値外の場合はエラー
            If Not IsNumeric(wkSpliceDataLatestVersion) Then
                setLastErrorMsg("XML解析 [接続データ最新バージョン不明] => " + wkSpliceDataLatestVersion)
                model.resStatus = "CERR"
                Return False
            End If

            ' 数値規定範囲のデータバージョンの場合
            If Not ((CInt(wkSpliceDataLatestVersion) >= DATA_VERSION_MIN) And (CInt(wkSpliceDataLatestVersion) <= DATA_VERSION_MAX)) Then
                setLastErrorMsg("XML解析 [接続データ最新バージョン不明] => " + wkSpliceDataLatestVersion)
                model.resStatus = "CERR"
                Return False
            End If

            ' 最新バージョン設定
            model.splicedataLatestVersion = CInt(wkSpliceDataLatestVersion)

            model.splicedataIsLatest = False
        ElseIf Trim(wk) = "1" Then

            ' [最新の場合...]
            ' 最新バージョン値に現バージョンを設定
            model.splicedataLatestVersion = model.splicedataCurrentVersion

            ' 最新ステータス設定
            model.splicedataIsLatest = True

        Else
            setLastErrorMsg("XML解析 [接続データ最新バージョンフラグ不明] => " + wk)
            model.resStatus = "CERR"
            Return False
        End If

        ' ファイバデータ最新状態解析
        wk = ""
        ' wk was reset just above, so a missing fiberdata flag is not mistaken for the splice data
        ' flag. By this point the splice data fields are already in the model, even if fiber
        ' parsing fails below.
        node = root.SelectSingleNode("/billion/response/fiberdata/islatest")
        If Not node Is Nothing Then
            wk = node.InnerText
        End If
        If Trim(wk) = "0" Then
            Dim Wk_latestVersion As String

            ' [新版の場合...]
            ' ファイバデータ最新バージョン値解析
            Wk_latestVersion = root.SelectSingleNode("/billion/response/fiberdata/latestversion").InnerText.Trim

            ' 数値外の場合はエラー
            If Not IsNumeric(Wk_latestVersion) Then
                setLastErrorMsg("XML解析 [ファイバデータ最新バージョン不明] => " + Wk_latestVersion)
                model.resStatus = "CERR"
                Return False
            End If

            ' 数値規定範囲のデータバージョンの場合
            If Not ((CInt(Wk_latestVersion) >= DATA_VERSION_MIN) And (CInt(Wk_latestVersion) <= DATA_VERSION_MAX)) Then
                setLastErrorMsg("XML解析 [ファイバデータ最新バージョン不明] => " + Wk_latestVersion)
                model.resStatus = "CERR"
                Return False
            End If

            ' 最新バージョン設定
            model.fiberdataLatestVersion = CInt(Wk_latestVersion)
            model.fiberdataIsLatest = False
        ElseIf Trim(wk) = "1" Then

            ' [最新の場合...]
            ' 最新バージョン値に現バージョンを設定
            model.fiberdataLatestVersion = model.fiberdataCurrentVersion

            ' 最新ステータス設定
            model.fiberdataIsLatest = True

        Else
            setLastErrorMsg("XML解析 [ファイバデータ最新バージョンフラグ不明] => " + wk)
            model.resStatus = "CERR"
            Return False
        End If

        ' アクセス許可フラグ
        Dim isaccessepermit As String = ""

        ' アクセス許可フラグ解析
        node = root.SelectSingleNode("/billion/response/isaccessepermit")
        If Not node Is Nothing Then
            isaccessepermit = node.InnerText.Trim
        End If

        ' Only "0" and "1" are accepted. A missing node or any other text fails with CERR.
        If isaccessepermit = "1" Then
            ' アクセス許可
            model.updatePermissionFlg = False     ' サーバ間通信のみの場合は更新しない

        ElseIf isaccessepermit = "0" Then
            ' アクセス不許可
            model.updatePermissionFlg = True      ' サーバ間通信のみの場合は更新あり

        Else
            setLastErrorMsg("XML解析 [アクセス許可フラグ不明] => " + isaccessepermit)
            model.resStatus = "CERR"
            Return False

        End If

        ' True means both version flags and the permission flag were valid. The model then holds a
        ' latest version for both data kinds, and when a flag is "1" that version equals the
        ' current one.
        Return True

    End Function

End Class
