Imports common

''' <summary>
''' メンテナンスアプリケーション(L-Win)取得サービス
''' </summary>
Public Class clsGetMaintenanceApplicationService
    Inherits clsAbstractBaseService

    ' ===========================================================================
    ' メンバー関数
    ' ===========================================================================
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="proxyUri">プロクシサーバURL [ex) http://proxy-service.local:10080]</param>
    ''' <param name="proxyId">プロクシログインID</param>
    ''' <param name="proxyPassword">プロクシパスワード</param>
    '''<remarks></remarks>
    Public Sub New(Optional ByVal proxyUri As String = "", Optional ByVal proxyId As String = "", Optional ByVal proxyPassword As String = "")
        MyBase.New()
        http = New clsHttp(proxyUri, proxyId, proxyPassword)

    End Sub

    ''' <summary>
    ''' サーバとHTTP送受信(XML)実施
    ''' </summary>
    ''' <param name="baseUrl">サーバURL</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>True  ：サーバ間通信結果正常
    '''          False ：サーバ間通信結果異常 詳細は model.resStatus（およびmodel.xxxx）を参照</returns>
    '''<remarks></remarks>
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsGetMaintenanceApplicationModel) As Boolean

        ' The operation name appears here, in getReqXml and in analyzeResXml. The response id is
        ' checked against it, so all three must match.
        Dim url As String = baseUrl + "GetMaintenanceApplication"
        Dim reqData As String = getReqXml(model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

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

    ''' <summary>
    ''' サーバ送信用リクエストXML編集
    ''' </summary>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>リクエストXML</returns>
    '''<remarks></remarks>

    Private Function getReqXml(ByVal model As clsGetMaintenanceApplicationModel) As String
        Dim xd As New System.Xml.XmlDocument
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "GetMaintenanceApplication", model)

        ' Version and language code are nested under getmaintenanceapplication, not placed
        ' directly under the common root.
        Dim maintenanceApplicationElement As System.Xml.XmlElement = xd.CreateElement("getmaintenanceapplication")
        root.AppendChild(maintenanceApplicationElement)


        Dim versionElemnt As System.Xml.XmlElement = createXmlElement(xd, "mainteaplversion", model.maintenanceApplicationVersion)
        maintenanceApplicationElement.AppendChild(versionElemnt)


        Dim languageElemnt As System.Xml.XmlElement = createXmlElement(xd, "languagecode", model.languageCode)
        maintenanceApplicationElement.AppendChild(languageElemnt)


        reqData = xd.InnerXml

        Return reqData

    End Function

    ''' <summary>
    ''' サーバ応答XML解析
    ''' </summary>
    ''' <param name="resData">サーバ応答XML</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>True  ：サーバ間通信・アプリケーション処理正常
    '''          False ：サーバ間通信・アプリケーション処理異常 詳細は model.resStatus(ZYYY形式)を参照</returns>
    '''<remarks></remarks>

    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsGetMaintenanceApplicationModel) As Boolean
        Dim xd As New System.Xml.XmlDocument
        ' Whitespace before an XML declaration makes LoadXml fail, so it is stripped first.
        Try
            xd.LoadXml(resData.TrimStart)
        Catch ex As System.Xml.XmlException
            setLastErrorMsg("XML解析 [応答XML不正] => " + ex.Message)
            model.resStatus = "CERR"
            Return False
        End Try

        ' [response]
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        '/////////////////////////////////////////////////////
        ' ヘッダ解析
        '/////////////////////////////////////////////////////
        If Not analyzeResCommonXml(root, "GetMaintenanceApplication", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        Dim isLatest As String
        Dim latestVer As String
        Dim pageUrl As String
        Dim url As String

        ' Only "0" or "1" is accepted. Anything else, including an empty value, fails with CERR
        ' before any download field is written.
        isLatest = Trim(getElementText(root, "islatestmainteapl"))
        If Trim(isLatest) = "0" Then
            model.isLatestMaintenanceApplication = False
        ElseIf Trim(isLatest) = "1" Then
            model.isLatestMaintenanceApplication = True
        Else
            setLastErrorMsg("XML解析 [最新メンテナンスアプリケーションステータス不明] => " + isLatest)
            model.resStatus = "CERR"
            Return False
        End If

        ' 最新メンテナンスアプリケーションバージョン解析
        latestVer = Trim(getElementText(root, "latestmainteaplversion"))

        ' ダウンロードURL(ダウンロードページURL)解析
        pageUrl = Trim(getElementText(root, "pageurl"))


        ' ダウンロードURL(ファイル格納URL)解析
        url = Trim(getElementText(root, "url"))

        ' 最新アプリ情報
        model.latestMaintenanceApplicationVersion = latestVer
        model.downloadPageUrl = pageUrl
        model.downloadUrl = url

        ' True means only that the flag was valid. The version and URLs may still be empty.
        Return True

    End Function

End Class
