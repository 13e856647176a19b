Imports common

''' <summary>
''' 融着機種ファイル取得サービス(H014)
''' </summary>
Public Class clsGetFusionSplicerTypeFileService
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
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsGetFusionSplicerTypeFileModel) As Boolean

        ' The operation name must stay the same here, in getReqXml and in analyzeResXml, because
        ' the response id is checked against it.
        Dim url As String = baseUrl + "GetFusionSplicerTypeFile"
        Dim reqData As String = getReqXml(model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

        ' Trim turns a Nothing response into an empty string, so both cases return False before
        ' any parsing.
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

    Private Function getReqXml(ByVal model As clsGetFusionSplicerTypeFileModel) As String
        Dim xd As New System.Xml.XmlDocument
        Dim fusionSplicerTypeFileElement As System.Xml.XmlElement
        Dim fileTypeElemnt As System.Xml.XmlElement
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "GetFusionSplicerTypeFile", model)

        ' The requested file type is nested under getfusionsplicertypefile, not placed directly
        ' under the common root.
        fusionSplicerTypeFileElement = xd.CreateElement("getfusionsplicertypefile")
        root.AppendChild(fusionSplicerTypeFileElement)


        fileTypeElemnt = createXmlElement(xd, "filetype", model.fileType)
        fusionSplicerTypeFileElement.AppendChild(fileTypeElemnt)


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

    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsGetFusionSplicerTypeFileModel) As Boolean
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
        If Not analyzeResCommonXml(root, "GetFusionSplicerTypeFile", model) Then
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        '/////////////////////////////////////////////////////
        ' 個別部解析
        '/////////////////////////////////////////////////////
        Dim url As String = Trim(getElementText(root, "url"))

        '----------------------------------------------------------
        ' url
        '----------------------------------------------------------
        If Trim(url) = "" Then
            ' ダウンロードURLなし
            log.writeDebug("empty url")
            ' An empty url returns False without this method setting resStatus, and downloadUrl is
            ' not written.
            Return False
        End If

        '----------------------------------------------------------
        ' down
        '----------------------------------------------------------
        model.downloadUrl = url

        ' The URL is stored after trimming but is not otherwise checked, so any non-empty text
        ' counts as success.
        Return True

    End Function

End Class
