Imports common

''' <summary>
''' 遠隔操作通知サービス
''' </summary>
Public Class clsRemoteControlService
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
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsRemoteControlModel) As Boolean

        Dim url As String = baseUrl + "RemoteControl"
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
    ''' サーバ送信用リクエストXML編集（"1" 開始、"0" 定期通知、"R" リセット）
    ''' </summary>
    Private Function getReqXml(ByVal model As clsRemoteControlModel) As String
        Dim xd As New System.Xml.XmlDocument

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "RemoteControl", model)

        Dim remoteControlElement As System.Xml.XmlElement = xd.CreateElement("remotecontrol")
        root.AppendChild(remoteControlElement)
        remoteControlElement.AppendChild(createXmlElement(xd, "remotecontrolreq", model.remoteControlReq))

        Return xd.InnerXml
    End Function

    ''' <summary>
    ''' サーバ応答XML解析
    ''' </summary>
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsRemoteControlModel) As Boolean
        Dim xd As New System.Xml.XmlDocument
        If Not loadResXml(xd, resData) Then
            Return False
        End If
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        If Not analyzeResCommonXml(root, "RemoteControl", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            Return False
        End If

        ' "1" 受付、"0" 継続、"2" 終了、"9" 不整合（判定は呼び出し側）
        model.remoteControlRes = Trim(getElementText(root, "remotecontrolres"))
        model.commandText = getElementText(root, "commandtext")
        model.serverMessage = getElementText(root, "servermessage")

        ' コマンドファイルはファイル名とBase64のデータ
        model.commandFileName = Trim(getElementText(root, "commandfilename"))
        If model.commandFileName <> "" Then
            model.commandFileData = Convert.FromBase64String(getElementText(root, "commandfiledata"))
        End If

        ' 間隔・画像品質は数値のときだけ更新する
        Dim wk As String = getElementText(root, "pollinginterval")
        If IsNumeric(wk) Then model.pollingInterval = Integer.Parse(wk)
        wk = getElementText(root, "captureinterval")
        If IsNumeric(wk) Then model.captureInterval = Integer.Parse(wk)
        wk = getElementText(root, "imagequality")
        If IsNumeric(wk) Then model.imageQuality = Integer.Parse(wk)

        Return True

    End Function

End Class
