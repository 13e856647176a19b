Imports common


''' <summary>
''' メンテナンスステータス通知サービス
''' </summary>
Public Class clsMaintenanceStatusService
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
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsMaintenanceStatusModel) As Boolean

        ' The operation name must stay identical here, in getReqXml and in analyzeResXml, because
        ' the response id is checked against it. baseUrl must end with the path separator.
        Dim url As String = baseUrl + "MaintenanceStatus"
        Dim reqData As String = getReqXml(model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

        ' Trim also turns a Nothing response into an empty string, so both cases return False
        ' without setting resStatus.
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

    Private Function getReqXml(ByVal model As clsMaintenanceStatusModel) As String
        Dim xd As New System.Xml.XmlDocument
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "MaintenanceStatus", model)

        'メンテナンスステータス
        Dim maintenanceStatusElement As System.Xml.XmlElement = xd.CreateElement("maintenancestatus")
        root.AppendChild(maintenanceStatusElement)

        ' The status value goes into a child element with the same name as its wrapper, so the
        ' request carries maintenancestatus inside maintenancestatus.
        Dim statusElement As System.Xml.XmlElement = createXmlElement(xd, "maintenancestatus", model.maintenanceStatus)
        maintenanceStatusElement.AppendChild(statusElement)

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

    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsMaintenanceStatusModel) As Boolean
        Dim xd As New System.Xml.XmlDocument
        If Not loadResXml(xd, resData) Then
            Return False
        End If

        ' [response]
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        '/////////////////////////////////////////////////////
        ' ヘッダ解析
        '/////////////////////////////////////////////////////
        If Not analyzeResCommonXml(root, "MaintenanceStatus", model) Then
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        ' Nothing in the response body is read. Success depends only on the common header check.
        Return True
    End Function

End Class
