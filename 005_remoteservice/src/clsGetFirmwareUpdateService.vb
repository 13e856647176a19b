Imports common

''' <summary>
''' ファームアップ情報取得サービス(H009)
''' </summary>
Public Class clsGetFirmwareUpdateService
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
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsGetFirmwareUpdateModel) As Boolean

        ' The operation name is repeated in getReqXml and analyzeResXml, and it must match the id
        ' the server returns.
        Dim url As String = baseUrl + "GetFirmwareUpdate"
        Dim reqData As String = getReqXml(model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

        ' Trim also turns a Nothing response into an empty string.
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

    Private Function getReqXml(ByVal model As clsGetFirmwareUpdateModel) As String
        Dim xd As New System.Xml.XmlDocument
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "GetFirmwareUpdate", model)

        ' No fields beyond the common header are sent.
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

    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsGetFirmwareUpdateModel) As Boolean
        Dim xd As New System.Xml.XmlDocument
        If Not loadResXml(xd, resData) Then
            Return False
        End If

        ' [response]
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        '/////////////////////////////////////////////////////
        ' ヘッダ解析
        '/////////////////////////////////////////////////////
        If Not analyzeResCommonXml(root, "GetFirmwareUpdate", model) Then
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        '/////////////////////////////////////////////////////
        ' 個別部解析
        '/////////////////////////////////////////////////////

        Dim url As String = Trim(getElementText(root, "url"))
        Dim updateLimitCount As String
        Dim wk As String

        '----------------------------------------------------------
        ' url
        '----------------------------------------------------------
        If Trim(url) = "" Then
            ' ダウンロードURLなし
            log.writeDebug("empty url")
            ' An empty url returns False without this method setting resStatus or any model field.
            Return False
        End If

        '----------------------------------------------------------
        ' メンテナンスアプリケーションバージョンアップフラグ
        '----------------------------------------------------------
        wk = Trim(getElementText(root, "mainteaplversionupflg"))
        ' Only "0" or "1" is accepted. Any other value, including an empty one, returns False with
        ' CERR.
        If wk = "0" Then
            model.mainteAppVersionUpFlg = False
        ElseIf wk = "1" Then
            model.mainteAppVersionUpFlg = True
        Else
            log.writeDebug("mainteAppVersionUpFlg is invalid.")
            model.resStatus = "CERR"
            Return False
        End If
        

        '----------------------------------------------------------
        ' latestVer & 更新可否
        '----------------------------------------------------------
        If model.isLatest Then
            ' 収集設定ファイルの最新バージョンとDBのバージョンが同一の場合
            model.canUpdate = False
            ' model.isLatest is read from the model as it was set before this call, not from the
            ' response. canUpdate is its inverse, and downloadUrl is stored in both branches.
            model.downloadUrl = url
        Else
            model.canUpdate = True
            model.downloadUrl = url
        End If

        '----------------------------------------------------------
        ' updatepermissionflg
        '----------------------------------------------------------
        wk = Trim(getElementText(root, "updatepermissionflg"))
        If wk = "0" Then
            model.updatePermissionFlg = False
        ElseIf wk = "1" Then
            model.updatePermissionFlg = True
        Else
            log.writeDebug("updatePermissionFlg is invalid.")
            model.resStatus = "CERR"
            Return False
        End If

        '----------------------------------------------------------
        ' updatelimitcount
        '----------------------------------------------------------
        updateLimitCount = Trim(getElementText(root, "updatelimitcount"))
        ' TryParse only validates here. Its parsed value is discarded, and Convert.ToInt32
        ' converts the text again. Text out of Int32 range, such as "3000000000", fails TryParse.
        If Int32.TryParse(updateLimitCount, 0) Then
            model.updateLimitCount = Convert.ToInt32(updateLimitCount)
        Else
            log.writeDebug("updateLimitCount is invalid.")
            model.resStatus = "CERR"
            Return False
        End If

        '----------------------------------------------------------
        ' designtablenumber（設計・テーブル番号）
        '----------------------------------------------------------
        wk = Trim(getElementText(root, "designtablenumber"))
        ' The design table number is stored as text without validation, and an empty value is
        ' allowed.
        model.designTableNumber = wk

        Return True

    End Function

End Class
