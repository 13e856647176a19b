Imports common

''' <summary>
''' シリアルログインサービス
''' </summary>
Public Class clsSerialLoginService
    Inherits clsAbstractBaseService

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="proxyUri">プロクシサーバURL [ex) http://proxy-service.local:10080]</param>
    ''' <param name="proxyId">プロクシログインID</param>
    ''' <param name="proxyPassword">プロクシパスワード</param>
    Public Sub New(Optional ByVal proxyUri As String = "", Optional ByVal proxyId As String = "", Optional ByVal proxyPassword As String = "")
        MyBase.New()
        http = New clsHttp(proxyUri, proxyId, proxyPassword)
    End Sub

    ''' <summary>
    ''' サーバとHTTP送受信(XML)実施
    ''' </summary>
    ''' <returns>True：正常 False：異常 詳細は model.resStatus を参照</returns>
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsSerialLoginModel) As Boolean

        Dim url As String = baseUrl + "SerialLogin"
        Dim xd As New System.Xml.XmlDocument
        getReqCommonXml(xd, "SerialLogin", model)
        Dim resData As String = http.sendHttpRequest(url, xd.InnerXml)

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
    ''' サーバ応答XML解析
    ''' </summary>
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsSerialLoginModel) As Boolean
        Dim xd As New System.Xml.XmlDocument
        If Not loadResXml(xd, resData) Then
            Return False
        End If
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        If Not analyzeResCommonXml(root, "SerialLogin", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            Return False
        End If

        ' 接続先URI（空なら変更なし）
        model.baseuri = Trim(getElementText(root, "baseuri"))

        Return True

    End Function

End Class
