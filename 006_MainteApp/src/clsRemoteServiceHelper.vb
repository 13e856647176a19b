Imports remote_service
Imports MainteApp.My.Resources

''' <summary>
''' Calls the remote service over HTTP for login, remote control, updates and uploads. Each public
''' method fills a request model with the connected splicer's identity through setCommonModel and
''' creates its service object with or without proxy credentials. It then posts to the configured
''' base URL plus "coop/", turns a failure into an exception or a warning depending on the call, and
''' in most methods updates the main form through commonPostProcess.
''' </summary>
Public Class clsRemoteServiceHelper

    ''' <summary>
    ''' Source of the proxy settings, base URL, connected splicer info and version data read on
    ''' every request.
    ''' </summary>
    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper

    ''' <summary>
    ''' serialLogin compares the configured base URL with this value to decide whether a base URI
    ''' returned by the server may replace it.
    ''' </summary>
    Private Const BASE_URI_DEFAULT As String = "https://www.service.example/"

    '--------------------------------------------------------------------------------------------
    'テストコード

    Public Function serialLogin_test(ByRef serialLoginInfo As clsSerialLoginModel) As Boolean

        ' Sends the caller's model as given, without setCommonModel, and reports the raw result;
        ' it raises no exception and leaves the form untouched.
        Dim isSuccess As Boolean = False

        Dim serialLoginService As clsSerialLoginService = Nothing

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            serialLoginService = New clsSerialLoginService(proxyInfo.proxyUri _
                                                   , proxyInfo.proxyId _
                                                   , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            serialLoginService = New clsSerialLoginService("", "", "")
        End If

        'シリアルログインサービス処理実行
        '通信サービス処理実行
        isSuccess = serialLoginService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                , serialLoginInfo)

        Return isSuccess

    End Function

    '-----------------------------------------------------------------------------------

    ''' <summary>
    ''' シリアル機器向けログイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Function serialLogin(ByVal frm As frmMainteApp) As clsSerialLoginModel

        ' Filled before sending, so the request carries the serial number, BID, splicer type, and
        ' current firmware and application versions.
        Dim model = New clsSerialLoginModel()
        setCommonModel(model)

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim serialLoginService As clsSerialLoginService = Nothing
        ' With the proxy disabled, the service gets three empty strings instead of the proxy
        ' address, user and password; every request method in this class chooses the same way.
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            serialLoginService = New clsSerialLoginService(proxyInfo.proxyUri _
                                                   , proxyInfo.proxyId _
                                                   , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            serialLoginService = New clsSerialLoginService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        ' The URL is built by plain concatenation, so a base URL "X/" yields "X/coop/". Every
        ' request method here posts to that same endpoint and differs only in model and service
        ' type.
        isSuccess = serialLoginService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            ' A warning is logged for every failed login; status "0451" selects the IP-address
            ' permission message, and any other status the general login error.
            pbLogWriter.writeWarning("シリアルログイン認証エラー")
            If model.resStatus = "0451" Then
                Throw New clsMainteAppException(COMMON_MSG_ERR_SERIAL_LOGIN_PERMIT_IPADDRESS)
            End If

            Throw New clsMainteAppException(COMMON_MSG_ERR_SERIAL_LOGIN)
        End If

        ' Reached only after a successful login, so the form's login indicator is switched on only
        ' then.
        commonPostProcess(frm, model)

        If (settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl.Equals(BASE_URI_DEFAULT) AndAlso _
            model.baseuri.StartsWith("https://") AndAlso _
            BASE_URI_DEFAULT.Equals(model.baseuri) = False) Then

            settingInfoAccessHelper.setBaseUrl_ex(model.baseuri)
            pbLogWriter.writeInfomation("BaseURI change:" & model.baseuri)
        End If

        Return model

    End Function

    ''' <summary>
    ''' 遠隔操作通知
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function remoteControl(ByVal frm As frmMainteApp, ByVal rcReq As String) As clsRemoteControlModel

        Dim model = New clsRemoteControlModel()
        '共通部の設定
        setCommonModel(model)
        ' The request string is passed through unchanged in the model, alongside the common
        ' fields.
        model.remoteControlReq = rcReq
        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim remoteControlService As clsRemoteControlService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            remoteControlService = New clsRemoteControlService(proxyInfo.proxyUri _
                                                   , proxyInfo.proxyId _
                                                   , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            remoteControlService = New clsRemoteControlService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = remoteControlService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            ' Status "1003" gets the CONNECTION_OVER message, and every other failed status the
            ' general remote control error; the status goes to the warning log in both cases.
            If model.resStatus = "1003" Then
                pbLogWriter.writeWarning("遠隔操作通知エラー[" & model.resStatus & "]")
                Throw New clsMainteAppException(REMOTE_MSG_ERR_REMOTE_CONTROL_CONNECTION_OVER)
            Else
                pbLogWriter.writeWarning("遠隔操作通知エラー[" & model.resStatus & "]")
                Throw New clsMainteAppException(REMOTE_MSG_ERR_REMOTE_CONTROL)
            End If
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' 遠隔操作状態確認
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function remoteControlStatus(ByVal frm As frmMainteApp) As clsGetRemoteControlStatusModel

        ' Sends only the common fields and has no failure branch.
        Dim model = New clsGetRemoteControlStatusModel()

        '共通部の設定
        setCommonModel(model)

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim remoteControlStatusService As clsGetRemoteControlStatusService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            remoteControlStatusService = New clsGetRemoteControlStatusService(proxyInfo.proxyUri _
                                                   , proxyInfo.proxyId _
                                                   , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            remoteControlStatusService = New clsGetRemoteControlStatusService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        ' The success flag is not checked, and commonPostProcess runs either way; callers read the
        ' outcome from resStatus in the returned model, for example through
        ' checkRemoteServiceComplate.
        isSuccess = remoteControlStatusService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                     , model)

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' メンテナンスアプリケーション取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getMaintenanceApplication(ByVal frm As frmMainteApp _
                                              , ByVal appVersion As String _
                                              , ByVal languageCode As String) As clsGetMaintenanceApplicationModel

        Dim model = New clsGetMaintenanceApplicationModel()

        '共通部の設定
        setCommonModel(model)
        ' The requested version and language code travel with the common fields.
        model.maintenanceApplicationVersion = appVersion
        model.languageCode = languageCode

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim getMaintenanceApplicationService As clsGetMaintenanceApplicationService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            getMaintenanceApplicationService = New clsGetMaintenanceApplicationService(proxyInfo.proxyUri _
                                                   , proxyInfo.proxyId _
                                                   , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            getMaintenanceApplicationService = New clsGetMaintenanceApplicationService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = getMaintenanceApplicationService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                             , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            ' A failed request stops the caller with an exception and skips the form update.
            Throw New clsMainteAppException(COMMON_MSG_ERR_MAITEAPP_UPDATE)
        End If


        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' クライアント情報アップロード
    ''' </summary>
    ''' <param name="fileName">ファイル名</param>
    ''' <param name="ci">クライアント情報</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function clientInfo(ByVal frm As frmMainteApp _
                               , ByVal fileName As String _
                               , ByVal ci As Byte()) As clsClientInfoModel

        ' Sends the given bytes under the given file name; the file-path overload below funnels
        ' into this one.
        Dim model = New clsClientInfoModel

        '共通部の設定
        setCommonModel(model)
        model.fileName = fileName
        model.clientInfo = ci

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim clientInfoService As clsClientInfoService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            clientInfoService = New clsClientInfoService(proxyInfo.proxyUri _
                                                   , proxyInfo.proxyId _
                                                   , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            clientInfoService = New clsClientInfoService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = clientInfoService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                , model)

        '処理失敗の場合（不具合調査目的なのでエラーは上げない）
        If (isSuccess = False) Then
            ' A failed upload only logs a warning naming the file; the model is still returned and
            ' commonPostProcess still runs.
            pbLogWriter.writeWarning("Client info upload error" & vbCrLf & "File name : " & fileName)
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' クライアント情報アップロード
    ''' </summary>
    ''' <param name="filePath">ファイルパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function clientInfo(ByVal frm As frmMainteApp _
                               , ByVal filePath As String) As clsClientInfoModel


        Using fs = New System.IO.FileStream(filePath _
                                          , IO.FileMode.Open _
                                          , IO.FileAccess.Read)
            ' VB array bounds are inclusive, so New Byte(Length - 1) holds exactly Length bytes: a
            ' 1024-byte file gives indices 0 to 1023, and an empty file gives New Byte(-1), an
            ' empty array. CInt throws OverflowException once Length - 1 exceeds Integer.MaxValue.
            Dim ci As Byte() = New Byte(CInt(fs.Length - 1)) {}
            fs.Read(ci, 0, ci.Length)
            ' Only the file name, without its directory, goes into the request.
            Return clientInfo(frm, System.IO.Path.GetFileName(filePath), ci)
        End Using

    End Function

    ''' <summary>
    ''' クライアント情報-クライアントメッセージ送信
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="msg">メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function sendClientInfoMessage(ByVal frm As frmMainteApp _
                                   , ByVal msg As String) As clsClientInfoMessageModel

        ' Declared without an access modifier, which makes it Public in a VB class.
        Dim model = New clsClientInfoMessageModel

        '共通部の設定
        setCommonModel(model)
        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim clientInfoMessageService As clsClientInfoMessageService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            clientInfoMessageService = New clsClientInfoMessageService(proxyInfo.proxyUri _
                                                                       , proxyInfo.proxyId _
                                                                       , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            clientInfoMessageService = New clsClientInfoMessageService("", "", "")
        End If

        ' Only msg is added to the common fields; a failed send throws
        ' REMOTE_MSG_ERR_CLIENT_INFO_MESSAGE and skips the form update.
        model.msg = msg

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = clientInfoMessageService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                      , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            Throw New clsMainteAppException(REMOTE_MSG_ERR_CLIENT_INFO_MESSAGE)
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' クライアント情報-ポップアップメッセージ送信
    ''' </summary>
    ''' <param name="msg">メッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function sendClientInfoPopupMessage(ByVal frm As frmMainteApp _
                                   , ByVal msg As String) As clsClientInfoPopupMessageModel

        ' Same flow as sendClientInfoMessage with a different model and service type; a failure
        ' raises the same message as that method.
        Dim model = New clsClientInfoPopupMessageModel

        '共通部の設定
        setCommonModel(model)
        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim clientInfoMessageService As clsClientInfoPopupMessageService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            clientInfoMessageService = New clsClientInfoPopupMessageService(proxyInfo.proxyUri _
                                                                       , proxyInfo.proxyId _
                                                                       , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            clientInfoMessageService = New clsClientInfoPopupMessageService("", "", "")
        End If

        model.msg = msg

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = clientInfoMessageService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                      , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            Throw New clsMainteAppException(REMOTE_MSG_ERR_CLIENT_INFO_MESSAGE)
        End If

        commonPostProcess(frm, model)

        Return model

    End Function


    ''' <summary>
    ''' ソフトウェア更新
    ''' </summary>
    ''' <returns></returns>
    Public Function getFirmwareUpdate(ByVal frm As frmMainteApp) As clsGetFirmwareUpdateModel

        ' Sends only the common fields; the response carries the newFirmwareVersion and isLatest
        ' values that commonPostProcess stores.
        Dim model = New clsGetFirmwareUpdateModel()

        '共通部の設定
        setCommonModel(model)

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim getFirmwareUpdateService As clsGetFirmwareUpdateService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            getFirmwareUpdateService = New clsGetFirmwareUpdateService(proxyInfo.proxyUri _
                                                                     , proxyInfo.proxyId _
                                                                     , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            getFirmwareUpdateService = New clsGetFirmwareUpdateService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = getFirmwareUpdateService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                      , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            Throw New clsMainteAppException(SOFTWAREUPDATE_MSG_ERR_UPDATE)
        End If

        ' This is the only call that passes True, so only the firmware update request stores the
        ' latest firmware version and refreshes the version display.
        commonPostProcess(frm, model, True)

        Return model

    End Function

    ''' <summary>
    ''' クライアントキャプチャアップロード
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sendClientCaptureInfo(ByVal frm As frmMainteApp _
                               , ByVal capture As Byte() _
                               , ByVal commandExecutionFlg As Boolean) As clsClientCaptureModel

        ' Uploads screen capture bytes together with whether a command is executing.
        Dim model = New clsClientCaptureModel

        '共通部の設定
        setCommonModel(model)

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim clientCaptureService As clsClientCaptureService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            clientCaptureService = New clsClientCaptureService(proxyInfo.proxyUri _
                                                               , proxyInfo.proxyId _
                                                               , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            clientCaptureService = New clsClientCaptureService("", "", "")
        End If

        model.capture = capture
        ' The flag is sent as the string "1" or "0" rather than as a Boolean.
        If commandExecutionFlg Then
            model.commandExecutionFlg = "1"
        Else
            model.commandExecutionFlg = "0"
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = clientCaptureService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            Throw New clsMainteAppException(REMOTE_MSG_ERR_CLIENT_CAPTURE_INFO)
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' 輝度データ登録
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function luminanceDataRegist(ByVal frm As frmMainteApp _
                               , ByVal luminanceData As String) As clsLuminanceDataRegistModel

        Dim model = New clsLuminanceDataRegistModel

        '共通部の設定
        setCommonModel(model)

        ' The luminance data string is sent unchanged with the common fields.
        model.luminanceData = luminanceData

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim luminanceDataRegistService As clsLuminanceDataRegistService = Nothing
        If proxyInfo.proxyEnabled Then
            'プロキシあり
            luminanceDataRegistService = New clsLuminanceDataRegistService(proxyInfo.proxyUri _
                                                                           , proxyInfo.proxyId _
                                                                           , proxyInfo.proxyPassword)
        Else
            'プロキシなし
            luminanceDataRegistService = New clsLuminanceDataRegistService("", "", "")
        End If

        '通信サービス処理実行
        Dim isSuccess As Boolean = False
        isSuccess = luminanceDataRegistService.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/" _
                                                      , model)

        '処理失敗の場合
        If (isSuccess = False) Then
            ' A failed registration is only logged as a warning; the model is returned and the
            ' form is updated as after a success.
            pbLogWriter.writeWarning("輝度データ登録に失敗しました。")
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' ファームウェア更新状況通知
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function firmwareUpdateStatus(ByVal frm As frmMainteApp, ByVal oldFirmwareVersion As String, ByVal newFirmwareVersion As String, ByVal updateStatus As String) As clsFirmwareUpdateStatusModel

        Dim model As New clsFirmwareUpdateStatusModel()

        '共通部の設定
        setCommonModel(model)
        ' Both firmware versions and the status string come from the caller and are sent
        ' unchanged.
        model.fusOldFirmwareVersion = oldFirmwareVersion
        model.fusNewFirmwareVersion = newFirmwareVersion
        model.updateStatus = updateStatus


        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim service As clsFirmwareUpdateStatusService = Nothing
        If proxyInfo.proxyEnabled Then
            service = New clsFirmwareUpdateStatusService(proxyInfo.proxyUri _
                                                                    , proxyInfo.proxyId _
                                                                    , proxyInfo.proxyPassword)
        Else
            service = New clsFirmwareUpdateStatusService("", "", "")
        End If

        Dim isSuccess As Boolean = False

        '通信サービス処理実行
        isSuccess = service.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/", model)

        If isSuccess = False Then
            ' A failed notification throws before commonPostProcess, so the login indicator is not
            ' touched.
            Throw New clsMainteAppException(REMOTE_MSG_ERR_FIRMWARE_UPDATE_STATUS)
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' メンテナンス状態通知
    ''' </summary>
    ''' <param name="mainteStatus">メンテナンス状態</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function maintenanceStatus(ByVal frm As frmMainteApp, ByVal mainteStatus As String) As clsMaintenanceStatusModel

        Dim model As New clsMaintenanceStatusModel()

        '共通部の設定
        setCommonModel(model)
        ' The maintenance state string comes from the caller and is sent unchanged.
        model.maintenanceStatus = mainteStatus

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim service As clsMaintenanceStatusService = Nothing
        If proxyInfo.proxyEnabled Then
            service = New clsMaintenanceStatusService(proxyInfo.proxyUri _
                                                                    , proxyInfo.proxyId _
                                                                    , proxyInfo.proxyPassword)
        Else
            service = New clsMaintenanceStatusService("", "", "")
        End If

        Dim isSuccess As Boolean = False

        '通信サービス処理実行
        isSuccess = service.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/", model)

        If isSuccess = False Then
            ' A failure throws before the form update, the same as firmwareUpdateStatus.
            Throw New clsMainteAppException(REMOTE_MSG_ERR_MAINTENANCE_STATUS)
        End If

        commonPostProcess(frm, model)

        Return model

    End Function

    ''' <summary>
    ''' 融着接続機機種別ファイル取得
    ''' </summary>
    ''' <param name="fileType">ファイル種別</param>
    ''' <returns></returns>
    Public Function getFusionSplicerTypeFile(ByVal fileType As String) As clsGetFusionSplicerTypeFileModel

        ' Takes no form, so unlike the other requests it runs no commonPostProcess and leaves the
        ' login indicator alone.
        pbLogWriter.writeDebug("[RemoteService:融着接続機機種別ファイル取得:" & fileType & "]")

        Dim model As New clsGetFusionSplicerTypeFileModel()

        '共通部の設定
        setCommonModel(model)
        model.fileType = fileType

        '通信サービス作成
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        '通信サービスオブジェクト生成
        Dim service As clsGetFusionSplicerTypeFileService = Nothing
        If proxyInfo.proxyEnabled Then
            service = New clsGetFusionSplicerTypeFileService(proxyInfo.proxyUri _
                                                    , proxyInfo.proxyId _
                                                    , proxyInfo.proxyPassword)
        Else
            service = New clsGetFusionSplicerTypeFileService("", "", "")
        End If

        Dim isSuccess As Boolean = False

        '通信サービス処理実行
        isSuccess = service.sendHttp(settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl + "coop/", model)

        If isSuccess = False Then
            ' The response status goes only to the warning log; the exception carries the plain
            ' message.
            Dim resStatus As String = model.resStatus
            pbLogWriter.writeWarning(COMMON_MSG_ERR_GET_FUSION_SPLICER_TYPE_FILE & " Status=" & resStatus)
            Throw New clsMainteAppException(COMMON_MSG_ERR_GET_FUSION_SPLICER_TYPE_FILE)
        End If

        Return model

    End Function

    ''' <summary>
    ''' モデル設定
    ''' </summary>
    ''' <param name="model"></param>
    ''' <remarks></remarks>
    Private Sub setCommonModel(ByVal model As clsBaseModel)

        ' Read at call time, so each request reflects the splicer connected at that moment.
        Dim connectedFusionSplicer As clsSettingInfo.clsConnectedFusionSplicerInfo = settingInfoAccessHelper.getConnectedFusionSplicerInfo()

        'シリアル番号
        model.serialNo = connectedFusionSplicer.serialNo
        'BID
        model.bid = connectedFusionSplicer.bid
        '融着接続機種別
        model.fusionSplicerType = connectedFusionSplicer.fusionSplicerType
        '現在ファームウェアバージョン
        model.nowFirmwareVersion = connectedFusionSplicer.firmwareVersion
        '現在メンテナンスアプリバージョン
        model.nowMainteAppVersion = settingInfoAccessHelper.getFixedMainteAppInfo().version

    End Sub

    ''' <summary>
    ''' Runs after each request that reaches it. It optionally stores the server's latest firmware
    ''' version and latest flag and shows them, then switches the form's serial login indicator on.
    ''' </summary>
    Private Sub commonPostProcess(ByVal frm As frmMainteApp _
                                , ByVal model As clsBaseModel _
                                , Optional ByVal isSetVersion As Boolean = False)

        'ファームウェアバージョン設定
        If isSetVersion Then
            ' Stored before the screen update, because setFirmwareVersionIsLatest takes the latest
            ' version from the stored status info, not from the model.
            settingInfoAccessHelper.setLatestFirmwareVersion(model.newFirmwareVersion _
                                                               , model.isLatest)

            '現在のソフトウェアバージョンと最新かどうかの情報を画面に設定
            setFirmwareVersionIsLatest(frm, model.isLatest)
        End If

        'シリアルログイン表示を有効化する
        frm.setSerialLoginIndicator(True)

    End Sub

    ''' <summary>
    ''' ファームウェアバージョンが最新かを設定
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isLatest"></param>
    ''' <remarks></remarks>
    Private Sub setFirmwareVersionIsLatest(ByVal frm As frmMainteApp, ByVal isLatest As Boolean)

        ' When called off the UI thread, the method queues itself on the form's thread with
        ' BeginInvoke and returns without waiting. On the UI thread InvokeRequired is False, and
        ' the else branch updates the display.
        If frm.InvokeRequired Then
            Dim d As New setFirmwareVersionIsLatest_Delegate(AddressOf setFirmwareVersionIsLatest)
            frm.BeginInvoke(d, New Object() {frm, isLatest})
        Else
            Dim connectedFusionSplicer As clsSettingInfo.clsConnectedFusionSplicerInfo = _
                settingInfoAccessHelper.getConnectedFusionSplicerInfo()
            Dim mainteAppStatus As clsSettingInfo.clsMainteAppStatusInfo = _
                settingInfoAccessHelper.getMainteAppStatusInfo()
            ' Shows the connected splicer's firmware version next to the stored latest version and
            ' the latest flag.
            frm.setSoftwareVersion(connectedFusionSplicer.firmwareVersion _
                                 , mainteAppStatus.latestFirmwareVersion _
                                 , isLatest) '同期処理考慮

        End If
    End Sub

    Public Function checkRemoteServiceComplate(ByVal model As clsBaseModel) As Boolean

        Dim result As Boolean
        ' Only "0000" counts as complete; any other status gives False.
        If Not model.resStatus = "0000" Then
            result = False
        Else
            result = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' ファームウェアバージョンが最新かを設定のデリゲート
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="isLatest"></param>
    ''' <remarks></remarks>
    Private Delegate Sub setFirmwareVersionIsLatest_Delegate(ByVal frm As frmMainteApp, ByVal isLatest As Boolean)
End Class
