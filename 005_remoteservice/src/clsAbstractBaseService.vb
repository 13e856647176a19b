Imports System.Text
Imports System.Xml

''' <summary>
''' Base for services that identify the device by bid, serial number, type and current firmware and
''' maintenance app versions. Each subclass sets http in its constructor before any request is sent.
''' </summary>
Public MustInherit Class clsAbstractBaseService

    Protected http As clsHttp = Nothing
    Private Const XML_PROJCT_NAME As String = "billion"
    Private Const BOUNDARY_PREFIX As String = "----------"

    ''' <summary>
    ''' Only setLastErrorMsg writes this and nothing clears it on success, so read it only after a
    ''' call has returned False.
    ''' </summary>
    Private lastErrorMsg As String = ""
    Protected log As clsRemoteServiceLogWriter = clsRemoteServiceLogWriter.getInstance

    '-----------------------------------------------------------------------
    '機能：エラー発生時の処理（内部処理のみで呼び出される
    '引数：String msg(エラーメッセージ)
    '戻値：なし
    '備考：なし
    '-----------------------------------------------------------------------
    Protected Sub setLastErrorMsg(ByVal msg As String)
        log.writeDebug("setLastErrorMsg():" & msg)
        lastErrorMsg = msg
    End Sub

    '-----------------------------------------------------------------------
    '機能：WebサービスのエラーメッセージのGETTER
    '引数：なし
    '戻値：String
    '備考：なし
    '-----------------------------------------------------------------------
    Public Function getLastErrorMsg() As String
        log.writeDebug("getLastErrorMsg():" & lastErrorMsg)
        Return lastErrorMsg
    End Function

    ''' <summary>
    ''' Loads the reply into doc, with leading whitespace trimmed. A reply that is not XML is
    ''' logged and gives False.
    ''' </summary>
    Protected Function loadResXml(ByVal doc As XmlDocument, ByVal resData As String) As Boolean
        Try
            doc.LoadXml(resData.TrimStart)
        Catch ex As XmlException
            log.writeDebug("LoadXml() => " & ex.Message)
            Return False
        End Try
        Return True
    End Function

    '-----------------------------------------------------------------------
    '機能：webサービスの共通ヘッダ部を作成する
    '引数：XmlDocument doc
    '戻値：XmlElement
    '-----------------------------------------------------------------------
    Protected Function getReqCommonXml(ByVal doc As System.Xml.XmlDocument,
                                       ByVal id As String,
                                       ByVal model As clsBaseModel) As XmlElement
        ' The declaration must be the first node of the document, so it is appended before the
        ' root element.
        Dim xmlDec As XmlDeclaration = doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        doc.AppendChild(xmlDec)

        Dim billionEle As XmlElement = doc.CreateElement(XML_PROJCT_NAME)
        doc.AppendChild(billionEle)

        ' The request element is returned so that each service can append its own block after the
        ' six common fields, which are sent in this order.
        Dim reqEle As XmlElement = doc.CreateElement("request")
        billionEle.AppendChild(reqEle)

        Dim reqIdEle As XmlElement
        ' id carries the service name, and the reply must echo it back or analyzeResCommonXml
        ' rejects it.
        reqIdEle = createXmlElement(doc, "id", id)
        reqEle.AppendChild(reqIdEle)

        Dim bidEle As XmlElement
        bidEle = createXmlElement(doc, "bid", model.bid)
        reqEle.AppendChild(bidEle)

        Dim serialEle As XmlElement
        serialEle = createXmlElement(doc, "serialno", model.serialNo)
        reqEle.AppendChild(serialEle)

        Dim typeEle As XmlElement
        typeEle = createXmlElement(doc, "type", model.fusionSplicerType)
        reqEle.AppendChild(typeEle)

        Dim firmwareVersionEle As XmlElement
        firmwareVersionEle = createXmlElement(doc, "firmwareversion", model.nowFirmwareVersion)
        reqEle.AppendChild(firmwareVersionEle)

        Dim mainteAppVersionEle As XmlElement
        mainteAppVersionEle = createXmlElement(doc, "mainteaplversion", model.nowMainteAppVersion)
        reqEle.AppendChild(mainteAppVersionEle)

        Return reqEle
    End Function

    '-----------------------------------------------------------------------
    '機能：webサービスのボディ部を作成する
    '引数：XmlDocument doc
    '戻値：XmlElement
    '-----------------------------------------------------------------------
    Protected Function createXmlElement(ByVal doc As XmlDocument,
                                        ByVal xmlId As String,
                                        ByVal text As String) As XmlElement
        ' A text node is escaped when the document is serialized, so values holding & or < stay
        ' plain text.
        Dim ele As XmlElement = doc.CreateElement(xmlId)
        Dim article As XmlText = doc.CreateTextNode(text)
        ele.AppendChild(article)
        Return ele
    End Function

    '-----------------------------------------------------------------------
    '機能：HTTPリクエストデータ（共通）を生成する
    '引数：String 電文を格納するStringBuilderクラス
    '戻値：なし（データはStringBuilderクラスに追記される）
    '-----------------------------------------------------------------------
    Protected Sub getReqCommonData(ByVal sb As StringBuilder,
                                   ByVal id As String,
                                   ByVal boundary As String,
                                   ByVal model As clsBaseModel)
        'リクエストデータ生成
        sb.Append("--" & boundary & vbCrLf)
        ' Each part is "--" plus the boundary and CRLF, then a header line, a blank line and the
        ' value. The last value gets no trailing CRLF, so callers start their next part with
        ' vbCrLf & "--" & boundary.
        sb.Append("Content-Disposition: form-data; name=""id""" & vbCrLf & vbCrLf)
        sb.Append(id)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""bid""" & vbCrLf & vbCrLf)
        sb.Append(model.bid)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""serialno""" & vbCrLf & vbCrLf)
        sb.Append(model.serialNo)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""type""" & vbCrLf & vbCrLf)
        sb.Append(model.fusionSplicerType)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""firmwareversion""" & vbCrLf & vbCrLf)
        sb.Append(model.nowFirmwareVersion)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""mainteaplversion""" & vbCrLf & vbCrLf)
        sb.Append(model.nowMainteAppVersion)
    End Sub

    ''' <summary>
    ''' Returns False when status, echoed id, firmware flag or sales area flag is rejected.
    ''' resStatus then holds the server's status code or "CERR" for a reply this side refused.
    ''' </summary>
    Protected Overridable Function analyzeResCommonXml(ByVal root As System.Xml.XmlElement,
                                        ByVal id As String,
                                        ByVal model As clsBaseModel) As Boolean

        ' The tag is searched at any depth and the first match wins. A missing status gives "" and
        ' fails the "0000" check.
        Dim status As String = getElementText(root, "status")
        model.resStatus = status

        ' Only "0000" is accepted, and resStatus keeps the server's own code so callers can tell
        ' it apart from "CERR".
        If Trim(status) <> "0000" Then
            setLastErrorMsg("XML解析 [処理ステータスエラー] " & status)
            model.resStatus = status
            Return False
        End If

        Dim resId As String = getElementText(root, "id")
        If Trim(resId) <> id Then
            setLastErrorMsg("XML解析 [ID不正] " & id & " -> " & resId)
            model.resStatus = "CERR"
            Return False
        End If

        ' These are absolute paths, so they match only under billion/response. A missing firmware
        ' flag reads as "" and fails below.
        Dim nodeLatestF As XmlNode = root.SelectSingleNode("/billion/response/firmware/islatest")
        Dim latestF As String = ""
        If Not nodeLatestF Is Nothing Then
            latestF = nodeLatestF.InnerText
        End If

        If Trim(latestF) = "0" Then
            Dim latestFVer As String = root.SelectSingleNode("/billion/response/firmware/latestversion").InnerText
            model.newFirmwareVersion = latestFVer
            model.isLatest = False
        ElseIf Trim(latestF) = "1" Then
            ' When the device is already up to date, the new version equals the current one, so
            ' callers can compare the two directly.
            model.newFirmwareVersion = model.nowFirmwareVersion
            model.isLatest = True
        Else
            setLastErrorMsg("XML解析 [最新バージョン不明] => " & latestF)
            model.resStatus = "CERR"
            Return False
        End If

        ' Unlike the firmware flag, a missing or unknown flag here is tolerated, and
        ' newMainteAppVersion and isLatestMainteApp keep their previous values.
        Dim nodeLatestM As XmlNode = root.SelectSingleNode("/billion/response/mainteapl/islatest")
        Dim latestM As String = ""
        If Not nodeLatestM Is Nothing Then
            latestM = nodeLatestM.InnerText
        End If

        If Trim(latestM) = "0" Then
            Dim latestMVer As String = root.SelectSingleNode("/billion/response/mainteapl/latestversion").InnerText
            model.newMainteAppVersion = latestMVer
            model.isLatestMainteApp = False
        ElseIf Trim(latestM) = "1" Then
            model.newMainteAppVersion = model.nowMainteAppVersion
            model.isLatestMainteApp = True
        End If

        Dim isOutsidesalesarea As String = ""
        Dim nodeOsal As XmlNode = root.SelectSingleNode("/billion/response/isoutsidesalesarea")
        If Not nodeOsal Is Nothing Then
            isOutsidesalesarea = nodeOsal.InnerText
        End If

        ' The element is optional: absent or empty leaves isOutsideSalesArea unchanged. The value
        ' is not trimmed, so only an exact "0" or "1" passes. Any other value fails with "CERR"
        ' and is only logged, with lastErrorMsg left as it was.
        If isOutsidesalesarea <> "" Then
            If isOutsidesalesarea = "0" Then
                model.isOutsideSalesArea = False
            ElseIf isOutsidesalesarea = "1" Then
                model.isOutsideSalesArea = True
            Else
                log.writeDebug("isOutsideSalesArea is invalid.")
                model.resStatus = "CERR"
                Return False
            End If
        End If


        Return True
    End Function

    '-----------------------------------------------------------------------
    '機能：バウンダリーを生成する
    '引数：なし
    '戻値：String（バウンダリー）
    '-----------------------------------------------------------------------
    Protected Function getBoundary() As String
        ' The boundary is the dash prefix plus the tick count, for example tick 123456 gives
        ' "----------123456".
        Dim sb As New System.Text.StringBuilder
        sb.Append(BOUNDARY_PREFIX)
        sb.Append(Environment.TickCount.ToString())
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the InnerText of the first descendant with this tag name at any depth, or "" when
    ''' there is none, never Nothing.
    ''' </summary>
    Protected Function getElementText(ByVal root As XmlElement, ByVal tagName As String) As String
        Dim res As String = ""
        Dim ndl As XmlNodeList = root.GetElementsByTagName(tagName)
        If ndl.Count > 0 Then
            res = ndl.Item(0).InnerText
        End If
        Return res
    End Function

End Class
