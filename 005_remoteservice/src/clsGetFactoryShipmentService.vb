Imports System.Xml

''' <summary>
''' Requests locations of factory shipment binaries for a board and serial number, using the
''' account-based request header.
''' </summary>
Public Class clsGetFactoryShipmentService
    Inherits clsAbstractBaseSubstrateReplaceService

    '-----------------------------------------------------------------------
    '機能：コンストラクタ
    '戻値：なし
    '-----------------------------------------------------------------------
    Public Sub New(Optional ByVal proxyUri As String = "",
                   Optional ByVal proxyId As String = "",
                   Optional ByVal proxyPassword As String = "")
        http = New clsHttp(proxyUri, proxyId, proxyPassword)
    End Sub

    '-----------------------------------------------------------------------
    '機能：通信要求をASPサーバへ送信する
    '引数：baseUrl（ベースURL）
    '     ：clsRegistClientModel 登録要求対象モデル
    '戻値：Boolean(成否）
    '-----------------------------------------------------------------------
    Public Function sendHttp(ByVal baseUrl As String,
                             ByVal model As clsGetFactoryShipmentInfoModel) As Boolean
        ' baseUrl must end with its separator because the service name is appended directly.
        Dim url As String = baseUrl & "GetFactoryShipmentInfo"

        '規定のエンコードでリクエストを生成する
        Dim req As String
        req = getReqXml(model)
        Dim resData As String

        resData = http.sendHttpRequest(url, req)

        ' A blank or whitespace-only reply fails before parsing, without setting lastErrorMsg.
        If (Trim(resData) = "") Then
            log.writeDebug("empty resData")
            Return False
        End If

        If Not analyzeResXml(resData, model) Then
            log.writeDebug("analyzeResXml() => false")
            Return False
        End If

        Return True
    End Function

    '-----------------------------------------------------------------------
    '機能：リクエストの各サービス個別の電文を生成する
    '引数：XmlElement 電文を格納するXmlElementクラス
    '     ：XmlDocument
    '戻値：String 電文
    '-----------------------------------------------------------------------
    Private Function getReqXml(ByVal model As clsGetFactoryShipmentInfoModel) As String
        Dim doc As New System.Xml.XmlDocument
        Dim reqEle As XmlElement

        ' The common header carries only id, accountid and password, so the serial number goes in
        ' the service block below.
        reqEle = getReqCommonXml(doc, "GetFactoryShipmentInfo", model)
        Dim baseNodeEle As XmlElement
        baseNodeEle = doc.CreateElement("getfactoryshipmentinfo")
        reqEle.AppendChild(baseNodeEle)

        Dim substrateNoEle As XmlElement
        ' Elements are sent in the order substrateno, then serialno.
        substrateNoEle = createXmlElement(doc, "substrateno", model.substrateNo)
        baseNodeEle.AppendChild(substrateNoEle)

        Dim serialnoEle As XmlElement
        serialnoEle = createXmlElement(doc, "serialno", model.serialNo)
        baseNodeEle.AppendChild(serialnoEle)

        Dim reqXml As String = doc.InnerXml()
        Return reqXml
    End Function

    '-----------------------------------------------------------------------
    '機能：XML応答電文の解析
    '引数：String 応答電文
    '     ：clsRegistClientModel　登録要求対象モデル
    '戻値：Boolean（成否）
    '-----------------------------------------------------------------------
    Private Function analyzeResXml(ByVal resData As String,
                                   ByVal model As clsGetFactoryShipmentInfoModel) As Boolean

        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        ' With no resolver, external entities are not fetched. The reply is trimmed first because
        ' leading whitespace would make LoadXml throw.
        Try
            doc.LoadXml(resData.TrimStart)
        Catch ex As System.Xml.XmlException
            log.writeDebug("LoadXml() => " & ex.Message)
            Return False
        End Try
        Dim root As XmlElement = doc.DocumentElement

        If Not analyzeResCommonXml(root, "GetFactoryShipmentInfo", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            Return False
        End If

        ' Each URL is trimmed, and a missing element gives "" without failing, so callers must
        ' check each one before use.
        Dim splicerbinurl As String = Trim(getElementText(root, "splicerbinurl"))
        Dim systemdatabinurl As String = Trim(getElementText(root, "systemdatabinurl"))
        Dim languageBinUrl As String = Trim(getElementText(root, "languagebinurl"))

        ' These are assigned only after the common check passes. On failure the model keeps its
        ' previous URLs.
        model.splicerBinUrl = splicerbinurl
        model.systemDataBinUrl = systemdatabinurl
        model.languageBinUrl = languageBinUrl

        Return True
    End Function

End Class
