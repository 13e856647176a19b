' A settings dialog: its constructor shows the stored proxy and capture-device values in the
' controls, and OK or Apply writes them back. Saving runs in a fixed order: the camera choice is
' saved first and can cancel the rest, then the proxy info is stored, and then, if the center
' service is permitted, a serial login is tried to set the connected state. The proxy button reads
' the Windows Internet Settings registry values through GetProxy and copies any host and port it
' finds into the text boxes.
Imports common
Imports System.Net
Imports Microsoft.Win32
Imports DShowLib


Public Class frmSettings
    ''' <summary>
    ''' Main form given to the constructor; passed on to serialLogin and to the capture stop/start
    ''' calls.
    ''' </summary>
    Dim frm As frmMainteApp

    'Instance of Acess Helper
    Dim settingInfoAccessHelper As New clsSettingInfoAccessHelper

    'Instance of Remote Service Helper
    Dim remoteServiceHelper As New clsRemoteServiceHelper

    'Instance of DshowLib Logic
    Dim dShowLibLogic As clsDShowLibLogic = clsDShowLibLogic.getInstance()

    ''' <summary>
    ''' Order matters: the controls are labelled, then filled from stored proxy and camera settings,
    ''' and only then is the detail tab taken off the tab control.
    ''' </summary>
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm

        '----------------------
        ' Set display text
        '----------------------
        Me.Text = My.Resources.SETTINGS_FRM_TITLE

        ' Tab pages are looked up by key; if no page has that name, the indexer returns Nothing
        ' and setting Text throws.
        Me.tabSettings.TabPages("tbpProxy").Text = My.Resources.SETTINGS_TAB_PROXY
        Me.tabSettings.TabPages("tbpDetail").Text = My.Resources.SETTINGS_TAB_DETAILS

        Me.gpbProxy.Text = My.Resources.SETTINGS_GPB_PROXY
        Me.chkEnableProxyServer.Text = My.Resources.SETTINGS_CHK_ENABLE_PROXY_SERVER
        Me.lblServerAddress.Text = My.Resources.SETTINGS_LBL_SERVER_ADDRESS
        Me.lblUserName.Text = My.Resources.SETTINGS_LBL_USER_NAME
        Me.lblPassword.Text = My.Resources.SETTINGS_LBL_PASSWORD
        Me.lblPort.Text = My.Resources.SETTINGS_LBL_PORT

        Me.gpbCenterServerInfo.Text = My.Resources.SETTINGS_GPB_CENTER_SERVER_INFO
        Me.lblBaseUri.Text = My.Resources.SETTINGS_LBL_BASE_URI

        Me.gpbFusionSplicerInfo.Text = My.Resources.SETTINGS_GPB_FUSION_SPLICER_INFO
        Me.lblSerialNo.Text = My.Resources.SETTINGS_LBL_SERIAL_NO
        Me.lblIdentificationNo.Text = My.Resources.SETTINGS_LBL_IDENTIFICATION_NO
        Me.lblFusionSplicerType.Text = My.Resources.SETTINGS_LBL_FUSION_SPLICER_TYPE
        Me.lblFirmwareVersion.Text = My.Resources.SETTINGS_LBL_SOFTWARE_VERSION
        Me.lblPortName.Text = My.Resources.SETTINGS_LBL_PORT_NAME
        Me.lblBaudRate.Text = My.Resources.SETTINGS_LBL_BAUDRATE
        Me.lblReadTimeout.Text = My.Resources.SETTINGS_LBL_READ_TIMEOUT
        Me.lblWriteTimeout.Text = My.Resources.SETTINGS_LBL_WRITE_TIMEOUT

        Me.gpbOtherInfo.Text = My.Resources.SETTINGS_GPB_OTHER_INFO
        Me.lblCaptureDevice.Text = My.Resources.SETTINGS_LBL_CAPTURE_DEVICE

        Me.btnOk.Text = My.Resources.SETTINGS_BTN_OK
        Me.btnCancel.Text = My.Resources.SETTINGS_BTN_CANCEL
        Me.btnApply.Text = My.Resources.SETTINGS_BTN_APPLY

        Me.btnProxy.Text = My.Resources.SETTINGS_BTN_PROXY

        'init proxy settings
        initProxySettings()

        'init camera device settings
        initCameraDeviceSettings()

        'remove detail setting
        Me.tabSettings.TabPages.Remove(Me.tbpDetail)

    End Sub


    ''' <summary>
    ''' If saveCameraSettings returns False (a recording is running), Exit Try skips the proxy save
    ''' and Close, so the dialog stays open with nothing saved; Finally still restores the cursor.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            'save camera setting
            If Not saveCameraSettings() Then
                Exit Try
            End If

            'save proxy server setting
            applyProxySettings(frm)

            ' Reached only after both saves; login failures are caught inside applyProxySettings,
            ' so they show a message but do not stop the dialog from closing.
            Me.Close()

        Catch ex As Exception
            ' Application exceptions show their own message; any other exception shows the generic
            ' text. Both are logged first.
            If TypeOf ex Is clsMainteAppException Then
                pbLogWriter.writeError(ex)
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Else
                pbLogWriter.writeError(ex)
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            End If

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving, so only values already written by Apply are kept.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.Close()

        Catch ex As Exception
            If TypeOf ex Is clsMainteAppException Then
                pbLogWriter.writeError(ex)
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")

            Else
                pbLogWriter.writeError(ex)
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same save sequence as OK, but the dialog stays open afterwards.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Try

            Me.Cursor = Cursors.WaitCursor

            'save camera setting
            If Not saveCameraSettings() Then
                Exit Try
            End If

            'save proxy server setting
            applyProxySettings(frm)

        Catch ex As Exception
            If TypeOf ex Is clsMainteAppException Then
                pbLogWriter.writeError(ex)
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")

            Else
                pbLogWriter.writeError(ex)
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            End If

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Importing from the browser settings is possible only while the proxy is enabled.
    ''' </summary>
    Private Sub chkEnableProxyServer_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableProxyServer.CheckedChanged
        'change status of auto detect check box
        Me.btnProxy.Enabled = Me.chkEnableProxyServer.Checked
    End Sub

    ''' <summary>
    ''' Stores the proxy fields. When center service permission is set, it also tests the new
    ''' settings with a serial login and records whether the center service is reachable.
    ''' </summary>
    Private Sub applyProxySettings(ByVal frm As frmMainteApp)
        Dim uri As String = ""

        'set uri by using ProxyServerAddress and port
        If Trim(Me.txtProxyServerAddress.Text) = "" AndAlso Trim(Me.txtProxyPort.Text) = "" Then
            uri = ""

        Else
            uri = Trim(Me.txtProxyServerAddress.Text) + ":" + Trim(Me.txtProxyPort.Text)
        End If

        'save proxy Info
        Me.settingInfoAccessHelper.setProxyInfo(Me.chkEnableProxyServer.Checked, uri, Trim(Me.txtProxyUsername.Text), Me.txtProxyPassword.Text)

        ' Without permission no login is tried and the connected flag is left as it was.
        If settingInfoAccessHelper.getMainteAppStatusInfo.centerServicePermission = False Then
        Else      'when permission of center server is true

            ' The login result itself is not used; success means only that no exception was
            ' thrown.
            Try
                ' serial login
                Dim clsSerialLoginModel = remoteServiceHelper.serialLogin(frm)

            Catch ex As clsMainteAppException
                ' Each failure path clears the connected flag, shows an information message and
                ' returns before the flag could be set to True.
                settingInfoAccessHelper.setCenterServiceConnected(False)
                showInfoMsgbox(ex.Message, My.Resources.COMMON_MSG_INFO_CAPTION)
                Exit Sub

            Catch webEx As System.Net.WebException

                settingInfoAccessHelper.setCenterServiceConnected(False)

                ' Response is Nothing when no HTTP reply arrived (for example a name lookup
                ' failure), hence the TryCast and null check; only a 407 reply gets the
                ' proxy-authentication message.
                Dim httpWebResponse As HttpWebResponse = TryCast(webEx.Response, HttpWebResponse)

                If httpWebResponse IsNot Nothing AndAlso httpWebResponse.StatusCode = HttpStatusCode.ProxyAuthenticationRequired Then
                    showInfoMsgbox(Me, My.Resources.COMMON_MSG_ERR_PROXY_AUTH, My.Resources.COMMON_MSG_ERR_CAPTION)
                Else
                    showInfoMsgbox(My.Resources.COMMON_MSG_INFO_NETWORK_ISNOT_AVAILABLE, My.Resources.COMMON_MSG_INFO_CAPTION)
                End If

                Exit Sub

            Catch ex As Exception

                settingInfoAccessHelper.setCenterServiceConnected(False)
                showInfoMsgbox(My.Resources.COMMON_MSG_INFO_NETWORK_ISNOT_AVAILABLE, My.Resources.COMMON_MSG_INFO_CAPTION)
                Exit Sub

            End Try

            ' Reached only when serialLogin returned normally.
            settingInfoAccessHelper.setCenterServiceConnected(True)

        End If

    End Sub

    ''' <summary>
    ''' Fills the detail tab from stored settings and lists the serial ports present on this
    ''' machine.
    ''' </summary>
    Private Sub loadDetailSettings()
        Dim fixedMainteAppInfo As clsSettingInfo.clsFixedMainteAppInfo = settingInfoAccessHelper.getFixedMainteAppInfo()
        Dim connectedFusionSplicerInfo As clsSettingInfo.clsConnectedFusionSplicerInfo = settingInfoAccessHelper.getConnectedFusionSplicerInfo()
        Dim portNames() As String
        Dim serialComSettingInfo As clsSettingInfo.clsSerialComSettingInfo = settingInfoAccessHelper.getSerialComSettingInfo()

        'set fixed Mainte App
        Me.txtBaseUri.Text = fixedMainteAppInfo.baseUrl

        'set connected FusionSplicer info
        Me.txtSerialNo.Text = connectedFusionSplicerInfo.serialNo
        Me.txtBid.Text = connectedFusionSplicerInfo.bid
        Me.txtFusionSplicerType.Text = connectedFusionSplicerInfo.fusionSplicerType
        Me.txtFirmwareVersion.Text = connectedFusionSplicerInfo.firmwareVersion

        'get all available port name
        portNames = IO.Ports.SerialPort.GetPortNames
        ' The combo box is bound to the current port list; the stored port is selected only if it
        ' still exists in that list.
        Me.cmbPortName.DataSource = portNames

        If portNames.Contains(serialComSettingInfo.portName) Then
            Me.cmbPortName.SelectedItem = serialComSettingInfo.portName
        End If

        Me.txtBaudRate.Text = serialComSettingInfo.baudRate.ToString
        Me.txtReadTimeout.Text = serialComSettingInfo.readTimeout.ToString
        Me.txtWriteTimeout.Text = serialComSettingInfo.writeTimeout.ToString

    End Sub

    ''' <summary>
    ''' Writes the detail tab back. Non-numeric baud rate or timeout text makes CInt throw, and with
    ''' no port selected SelectedItem is Nothing, so ToString throws.
    ''' </summary>
    Private Sub saveDetailSettings()

        Call settingInfoAccessHelper.setBaseUrl(Me.txtBaseUri.Text)
        Call settingInfoAccessHelper.setFirmwareVersion(Me.txtFirmwareVersion.Text)

        'set serial communication settings
        Call settingInfoAccessHelper.setPortName(Me.cmbPortName.SelectedItem.ToString)
        Call settingInfoAccessHelper.setBaudRate(CInt(Me.txtBaudRate.Text))

        Call settingInfoAccessHelper.setSerialTimeout(CInt(Me.txtReadTimeout.Text), CInt(Me.txtWriteTimeout.Text))
    End Sub

    ''' <summary>
    ''' Returns False only when the device was changed while a recording runs; in that case nothing
    ''' is stored.
    ''' </summary>
    Private Function saveCameraSettings() As Boolean

        Dim ret As Boolean = True

        ' set camera device in ini file
        If Not Me.cmbDevice.SelectedItem Is Nothing Then
            ' An unchanged device causes no write and no capture restart.
            If Not Me.settingInfoAccessHelper.getFixedMainteAppInfo.captureDevice = Me.cmbDevice.SelectedItem.ToString Then

                If Me.dShowLibLogic.isRunningRecoding Then
                    showInfoMsgbox(My.Resources.COMMON_MSG_INFO_RUNNING_RECORDING, My.Resources.COMMON_MSG_INFO_CAPTION)

                    ret = False

                ElseIf Me.dShowLibLogic.isRunningCapture Then
                    ' A running capture is stopped and started again after the new device name has
                    ' been stored.
                    pbLogWriter.writeInfomation("[setCaptureDevice](camera restart)" & Me.cmbDevice.SelectedItem.ToString)

                    Me.settingInfoAccessHelper.setCaptureDevice(Me.cmbDevice.SelectedItem.ToString)
                    Me.dShowLibLogic.stopCapture(Me.frm)
                    Me.dShowLibLogic.startCapture(Me.frm)

                Else
                    pbLogWriter.writeInfomation("[setCaptureDevice]" & Me.cmbDevice.SelectedItem.ToString)

                    Me.settingInfoAccessHelper.setCaptureDevice(Me.cmbDevice.SelectedItem.ToString)
                End If

            End If

        End If

        Return ret

    End Function

    Private Sub initProxySettings()
        Dim proxyInfo As clsSettingInfo.clsProxyInfo = settingInfoAccessHelper.getProxyInfo()

        'init proxy server address , port and auto detect 
        Me.btnProxy.Enabled = False

        Me.chkEnableProxyServer.Checked = proxyInfo.proxyEnabled


        Dim ipAddress As String = ""
        Dim port As String = ""

        Dim uriSplit() = proxyInfo.proxyUri.Split(":"c)

        If uriSplit.Length = 2 Then
            ipAddress = uriSplit(0)
            port = uriSplit(1)

        ElseIf uriSplit.Length = 1 Then
            ipAddress = uriSplit(0)

        End If

        Me.txtProxyServerAddress.Text = ipAddress
        Me.txtProxyPort.Text = port
        Me.txtProxyUsername.Text = proxyInfo.proxyId
        Me.txtProxyPassword.Text = proxyInfo.proxyPassword

    End Sub

    ''' <summary>
    ''' Loads the detail tab values through loadDetailSettings.
    ''' </summary>
    Private Sub initDetailSettings()
        loadDetailSettings()

    End Sub

    ''' <summary>
    ''' Lists the DirectShow video input devices and selects the stored device if it is non-blank
    ''' and present, otherwise the first device.
    ''' </summary>
    Private Sub initCameraDeviceSettings()
        Try
            Dim fixedMainteAppInfo As clsSettingInfo.clsFixedMainteAppInfo = settingInfoAccessHelper.getFixedMainteAppInfo()
            Dim lists As List(Of DShowLib.DSUtility.FILTERINFORMATION) = DShowLib.DSUtility.EnumFilters(DShowLib.DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory)
            Dim i As Integer

            'clear device list
            Me.cmbDevice.Items.Clear()

            ' create instance of fusion splicer type logic
            Dim fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic

            ' check connect allow
            If fusionSplicerTypeLogic.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) _
                    OrElse fusionSplicerTypeLogic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then

                ' For splicer types matched by either check, the device list stays empty, so
                ' saveCameraSettings later finds no selection and stores nothing.
                Exit Sub

            End If

            'set all available devices
            If Not lists Is Nothing Then
                For i = 0 To lists.Count - 1
                    Me.cmbDevice.Items.Add(lists(i).Name)
                Next

                'set default device name
                If Not Trim(fixedMainteAppInfo.captureDevice) = "" _
                        AndAlso Me.cmbDevice.Items.Contains(fixedMainteAppInfo.captureDevice) Then
                    Me.cmbDevice.SelectedItem = fixedMainteAppInfo.captureDevice
                Else
                    Me.cmbDevice.SelectedIndex = 0
                End If

            End If

        Catch ex As DShowLib.DSUtilityException.DSException
            ' exit with no instance created
        End Try
    End Sub


    Private Function validateInputValue() As Boolean
        Dim ret As Boolean = False

        Return ret
    End Function

    ''' <summary>
    ''' Reads the current user's Internet Settings. If the ProxyEnable value is absent it reads as
    ''' 0, and if the ProxyServer value is absent it reads as "default". The host and port come back
    ''' through the ByRef parameters.
    ''' </summary>
    Public Function GetProxy(ByRef ProxyEnable As Integer, ByRef proxyServer As String, ByRef proxyPort As String) As Boolean
        Dim ret As Boolean = True

        Try
            '-------------------------
            ' get Proxy environment
            '-------------------------
            '
            'HKEY_CURRENT_USER\Software\\Microsoft\\Windows\\CurrentVersion\\Internet Settings

            Dim regValue As Integer = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\\Microsoft\\Windows\\CurrentVersion\\Internet Settings", "ProxyEnable", 0), Integer)
            Dim proxySvValue As String = DirectCast(Registry.GetValue("HKEY_CURRENT_USER\Software\\Microsoft\\Windows\\CurrentVersion\\Internet Settings", "ProxyServer", "default"), String)

            ProxyEnable = regValue

            pbLogWriter.writeInfomation("ProxyServer:Port  " & proxySvValue)

            'エラーで呼ばれる為、本処理ではSplitを３パターンにする
            'http=proxy.xxx.co.jp:1234;https=sproxy.xxx.co.jp:4321;
            '   Or
            'http=proxy.xxx.co.jp:1234
            '   Or
            'proxy.ini:1234
            '
            Dim splitData() As String = Split(proxySvValue, ";")
            ' Per-protocol list such as "http=a:1;https=b:2": the http entry "a:1" is used. If the
            ' first entry is not http, the function returns True before the outputs are cleared,
            ' so they keep the caller's values.
            If splitData.Length > 1 Then
                If splitData(0).IndexOf("http=") = 0 Then
                    proxySvValue = splitData(0).Replace("http=", "")
                Else
                    pbLogWriter.writeInfomation("Proxy disabled")
                    GetProxy = ret
                    Exit Function
                End If

            ElseIf splitData.Length = 1 Then
                ' A single entry "http=a:1" becomes "a:1". A lone https, ftp or socks entry
                ' returns early with the outputs unchanged, and a plain "a:1" passes through as
                ' is.
                If proxySvValue.IndexOf("http=") = 0 Then
                    proxySvValue = proxySvValue.Replace("http=", "")

                ElseIf proxySvValue.IndexOf("https=") = 0 Then
                    pbLogWriter.writeInfomation("Proxy disabled")
                    GetProxy = ret
                    Exit Function

                ElseIf proxySvValue.IndexOf("ftp=") = 0 Then
                    pbLogWriter.writeInfomation("Proxy disabled")
                    GetProxy = ret
                    Exit Function

                ElseIf proxySvValue.IndexOf("socks=") = 0 Then
                    pbLogWriter.writeInfomation("Proxy disabled")
                    GetProxy = ret
                    Exit Function
                End If

            End If

            'Proxyサーバー部の設定を取得
            Dim splitProxySv() As String = Split(proxySvValue, ":")

            proxyServer = ""
            proxyPort = ""

            ' "default" is the value used when ProxyServer was absent, so the server stays empty.
            If Not splitProxySv(0) = "default" Then
                proxyServer = splitProxySv(0)
            End If

            ' "a" gives a server only, and "a:1" gives server and port. Any other count is logged,
            ' the port stays empty, and ret keeps its initial True.
            If splitProxySv.Length = 1 Then
                ret = True

            ElseIf splitProxySv.Length = 2 Then
                proxyPort = splitProxySv(1)
                ret = True
            Else
                pbLogWriter.writeDebug("ProxySv NG=" & proxySvValue)
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            ret = False

            ' The exception is rethrown, so callers get the exception rather than a False result.
            Throw

        End Try
        GetProxy = ret
    End Function


    ''' <summary>
    ''' Copies only non-empty host and port values, so fields for which the registry gave nothing
    ''' keep their current text.
    ''' </summary>
    Private Sub btnProxy_Click(sender As Object, e As EventArgs) Handles btnProxy.Click
        Dim ProxyEnable As Integer = 0
        Dim proxyServer As String = ""
        Dim proxyPort As String = ""
        Dim msg As String = ""

        Try
            'IEからProxy Server情報を取得する
            If GetProxy(ProxyEnable, proxyServer, proxyPort) Then

                If proxyServer.Length > 0 Then
                    Me.txtProxyServerAddress.Text = proxyServer
                End If

                If proxyPort.Length > 0 Then
                    Me.txtProxyPort.Text = proxyPort
                End If
            End If

        Catch ex As Exception
            ' Errors from GetProxy, which logs before rethrowing, are shown to the user here.
            showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try

    End Sub
End Class
