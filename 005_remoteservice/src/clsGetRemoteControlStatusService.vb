Imports common

''' <summary>
''' 遠隔操作ステータス取得サービス(H015)
''' </summary>
Public Class clsGetRemoteControlStatusService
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
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsGetRemoteControlStatusModel) As Boolean


        ' The operation name must match the id checked in the response header, and baseUrl must
        ' end with the path separator.
        Dim url As String = baseUrl + "GetRemoteControlStatus"
        Dim reqData As String = getReqXml(model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

        ' Trim turns a Nothing response into an empty string, so both cases return False.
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

    Private Function getReqXml(ByVal model As clsGetRemoteControlStatusModel) As String
        Dim xd As New System.Xml.XmlDocument
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "GetRemoteControlStatus", model)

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

    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsGetRemoteControlStatusModel) As Boolean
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
        If Not analyzeResCommonXml(root, "GetRemoteControlStatus", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        Dim capture As String
        Dim polling As String
        Dim start As String
        Dim maintenanceLimitCount As String
        Dim maintenancePermissionFlg As String
        
        '----------------------------------------------------------
        ' rcstatus
        '----------------------------------------------------------
        model.rcStatus = getElementText(root, "rcstatus")

        '----------------------------------------------------------
        ' onetimepassword
        '----------------------------------------------------------
        model.onetimePassword = getElementText(root, "onetimepassword")


        ' The three intervals are read as text first. Each is written to the model only when it is
        ' present and numeric, so a missing value keeps whatever the model already held.
        start = getElementText(root, "startinterval")
        polling = getElementText(root, "pollinginterval")
        capture = getElementText(root, "captureinterval")

        'ポーリング間隔,キャプチャ間隔,開始間隔の設定
        maintenancePermissionFlg = getElementText(root, "maintenancepermissionflg")
        maintenanceLimitCount = getElementText(root, "maintenancelimitcount")
        If start <> "" Then
            If IsNumeric(start) Then
                model.startInterval = System.Int32.Parse(start)
            End If
        End If

        If polling <> "" Then
            If IsNumeric(polling) Then
                model.pollingInterval = System.Int32.Parse(polling)
            End If
        End If

        If capture <> "" Then
            If IsNumeric(capture) Then
                model.captureInterval = System.Int32.Parse(capture)
            End If
        End If

        '----------------------------------------------------------
        ' maintenancepermissionflg
        '----------------------------------------------------------
        If maintenancePermissionFlg = "0" Then
            model.maintenancePermissionFlg = False
        ElseIf maintenancePermissionFlg = "1" Then
            model.maintenancePermissionFlg = True
        Else
            log.writeDebug("maintenancePermissionFlg is invalid.")
            ' An invalid permission flag returns False without setting resStatus. By then
            ' rcStatus, the one-time password and the intervals have already been written to the
            ' model.
            Return False
        End If

        '----------------------------------------------------------
        ' maintenancelimitcount
        '----------------------------------------------------------

        If Int32.TryParse(maintenanceLimitCount, 0) Then
            ' TryParse only checks the text; its parsed value is discarded, and Convert.ToInt32
            ' converts it again. An empty count fails here.
            model.maintenanceLimitCount = Convert.ToInt32(maintenanceLimitCount)
        Else
            log.writeDebug("maintenanceLimitCount is invalid.")
            ' Like the permission flag, this failure returns without this method setting
            ' resStatus.
            Return False
        End If

        ' True means the permission flag and limit count were valid. The intervals may still hold
        ' earlier values.
        Return True

    End Function

End Class
