<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.tabSettings = New System.Windows.Forms.TabControl()
        Me.tbpProxy = New System.Windows.Forms.TabPage()
        Me.gpbOtherInfo = New System.Windows.Forms.GroupBox()
        Me.cmbDevice = New System.Windows.Forms.ComboBox()
        Me.lblCaptureDevice = New System.Windows.Forms.Label()
        Me.gpbProxy = New System.Windows.Forms.GroupBox()
        Me.btnProxy = New System.Windows.Forms.Button()
        Me.chkEnableProxyServer = New System.Windows.Forms.CheckBox()
        Me.txtProxyPort = New System.Windows.Forms.TextBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtProxyPassword = New System.Windows.Forms.TextBox()
        Me.txtProxyUsername = New System.Windows.Forms.TextBox()
        Me.txtProxyServerAddress = New System.Windows.Forms.TextBox()
        Me.lblServerAddress = New System.Windows.Forms.Label()
        Me.tbpDetail = New System.Windows.Forms.TabPage()
        Me.gpbCenterServerInfo = New System.Windows.Forms.GroupBox()
        Me.txtBaseUri = New System.Windows.Forms.TextBox()
        Me.lblBaseUri = New System.Windows.Forms.Label()
        Me.gpbFusionSplicerInfo = New System.Windows.Forms.GroupBox()
        Me.txtFirmwareVersion = New System.Windows.Forms.TextBox()
        Me.lblFirmwareVersion = New System.Windows.Forms.Label()
        Me.txtFusionSplicerType = New System.Windows.Forms.TextBox()
        Me.lblFusionSplicerType = New System.Windows.Forms.Label()
        Me.txtBid = New System.Windows.Forms.TextBox()
        Me.lblIdentificationNo = New System.Windows.Forms.Label()
        Me.lblWriteTimeout = New System.Windows.Forms.Label()
        Me.lblReadTimeout = New System.Windows.Forms.Label()
        Me.txtWriteTimeout = New System.Windows.Forms.TextBox()
        Me.txtReadTimeout = New System.Windows.Forms.TextBox()
        Me.txtSerialNo = New System.Windows.Forms.TextBox()
        Me.lblSerialNo = New System.Windows.Forms.Label()
        Me.txtBaudRate = New System.Windows.Forms.TextBox()
        Me.lblBaudRate = New System.Windows.Forms.Label()
        Me.lblPortName = New System.Windows.Forms.Label()
        Me.cmbPortName = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.tabSettings.SuspendLayout()
        Me.tbpProxy.SuspendLayout()
        Me.gpbOtherInfo.SuspendLayout()
        Me.gpbProxy.SuspendLayout()
        Me.tbpDetail.SuspendLayout()
        Me.gpbCenterServerInfo.SuspendLayout()
        Me.gpbFusionSplicerInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.tbpProxy)
        Me.tabSettings.Controls.Add(Me.tbpDetail)
        resources.ApplyResources(Me.tabSettings, "tabSettings")
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.SelectedIndex = 0
        '
        'tbpProxy
        '
        Me.tbpProxy.Controls.Add(Me.gpbOtherInfo)
        Me.tbpProxy.Controls.Add(Me.gpbProxy)
        resources.ApplyResources(Me.tbpProxy, "tbpProxy")
        Me.tbpProxy.Name = "tbpProxy"
        Me.tbpProxy.UseVisualStyleBackColor = True
        '
        'gpbOtherInfo
        '
        Me.gpbOtherInfo.Controls.Add(Me.cmbDevice)
        Me.gpbOtherInfo.Controls.Add(Me.lblCaptureDevice)
        resources.ApplyResources(Me.gpbOtherInfo, "gpbOtherInfo")
        Me.gpbOtherInfo.Name = "gpbOtherInfo"
        Me.gpbOtherInfo.TabStop = False
        '
        'cmbDevice
        '
        Me.cmbDevice.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDevice, "cmbDevice")
        Me.cmbDevice.Name = "cmbDevice"
        '
        'lblCaptureDevice
        '
        resources.ApplyResources(Me.lblCaptureDevice, "lblCaptureDevice")
        Me.lblCaptureDevice.Name = "lblCaptureDevice"
        '
        'gpbProxy
        '
        Me.gpbProxy.Controls.Add(Me.btnProxy)
        Me.gpbProxy.Controls.Add(Me.chkEnableProxyServer)
        Me.gpbProxy.Controls.Add(Me.txtProxyPort)
        Me.gpbProxy.Controls.Add(Me.lblPort)
        Me.gpbProxy.Controls.Add(Me.lblPassword)
        Me.gpbProxy.Controls.Add(Me.lblUserName)
        Me.gpbProxy.Controls.Add(Me.txtProxyPassword)
        Me.gpbProxy.Controls.Add(Me.txtProxyUsername)
        Me.gpbProxy.Controls.Add(Me.txtProxyServerAddress)
        Me.gpbProxy.Controls.Add(Me.lblServerAddress)
        resources.ApplyResources(Me.gpbProxy, "gpbProxy")
        Me.gpbProxy.Name = "gpbProxy"
        Me.gpbProxy.TabStop = False
        '
        'btnProxy
        '
        resources.ApplyResources(Me.btnProxy, "btnProxy")
        Me.btnProxy.Name = "btnProxy"
        Me.btnProxy.UseVisualStyleBackColor = True
        '
        'chkEnableProxyServer
        '
        resources.ApplyResources(Me.chkEnableProxyServer, "chkEnableProxyServer")
        Me.chkEnableProxyServer.Name = "chkEnableProxyServer"
        Me.chkEnableProxyServer.UseVisualStyleBackColor = True
        '
        'txtProxyPort
        '
        resources.ApplyResources(Me.txtProxyPort, "txtProxyPort")
        Me.txtProxyPort.Name = "txtProxyPort"
        '
        'lblPort
        '
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.Name = "lblPort"
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.Name = "lblPassword"
        '
        'lblUserName
        '
        resources.ApplyResources(Me.lblUserName, "lblUserName")
        Me.lblUserName.Name = "lblUserName"
        '
        'txtProxyPassword
        '
        resources.ApplyResources(Me.txtProxyPassword, "txtProxyPassword")
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.UseSystemPasswordChar = True
        '
        'txtProxyUsername
        '
        resources.ApplyResources(Me.txtProxyUsername, "txtProxyUsername")
        Me.txtProxyUsername.Name = "txtProxyUsername"
        '
        'txtProxyServerAddress
        '
        resources.ApplyResources(Me.txtProxyServerAddress, "txtProxyServerAddress")
        Me.txtProxyServerAddress.Name = "txtProxyServerAddress"
        '
        'lblServerAddress
        '
        resources.ApplyResources(Me.lblServerAddress, "lblServerAddress")
        Me.lblServerAddress.Name = "lblServerAddress"
        '
        'tbpDetail
        '
        Me.tbpDetail.Controls.Add(Me.gpbCenterServerInfo)
        Me.tbpDetail.Controls.Add(Me.gpbFusionSplicerInfo)
        resources.ApplyResources(Me.tbpDetail, "tbpDetail")
        Me.tbpDetail.Name = "tbpDetail"
        Me.tbpDetail.UseVisualStyleBackColor = True
        '
        'gpbCenterServerInfo
        '
        Me.gpbCenterServerInfo.Controls.Add(Me.txtBaseUri)
        Me.gpbCenterServerInfo.Controls.Add(Me.lblBaseUri)
        resources.ApplyResources(Me.gpbCenterServerInfo, "gpbCenterServerInfo")
        Me.gpbCenterServerInfo.Name = "gpbCenterServerInfo"
        Me.gpbCenterServerInfo.TabStop = False
        '
        'txtBaseUri
        '
        resources.ApplyResources(Me.txtBaseUri, "txtBaseUri")
        Me.txtBaseUri.Name = "txtBaseUri"
        '
        'lblBaseUri
        '
        resources.ApplyResources(Me.lblBaseUri, "lblBaseUri")
        Me.lblBaseUri.Name = "lblBaseUri"
        '
        'gpbFusionSplicerInfo
        '
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtFirmwareVersion)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblFirmwareVersion)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtFusionSplicerType)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblFusionSplicerType)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtBid)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblIdentificationNo)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblWriteTimeout)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblReadTimeout)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtWriteTimeout)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtReadTimeout)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtSerialNo)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblSerialNo)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.txtBaudRate)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblBaudRate)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.lblPortName)
        Me.gpbFusionSplicerInfo.Controls.Add(Me.cmbPortName)
        resources.ApplyResources(Me.gpbFusionSplicerInfo, "gpbFusionSplicerInfo")
        Me.gpbFusionSplicerInfo.Name = "gpbFusionSplicerInfo"
        Me.gpbFusionSplicerInfo.TabStop = False
        '
        'txtFirmwareVersion
        '
        resources.ApplyResources(Me.txtFirmwareVersion, "txtFirmwareVersion")
        Me.txtFirmwareVersion.Name = "txtFirmwareVersion"
        '
        'lblFirmwareVersion
        '
        resources.ApplyResources(Me.lblFirmwareVersion, "lblFirmwareVersion")
        Me.lblFirmwareVersion.Name = "lblFirmwareVersion"
        '
        'txtFusionSplicerType
        '
        resources.ApplyResources(Me.txtFusionSplicerType, "txtFusionSplicerType")
        Me.txtFusionSplicerType.Name = "txtFusionSplicerType"
        '
        'lblFusionSplicerType
        '
        resources.ApplyResources(Me.lblFusionSplicerType, "lblFusionSplicerType")
        Me.lblFusionSplicerType.Name = "lblFusionSplicerType"
        '
        'txtBid
        '
        resources.ApplyResources(Me.txtBid, "txtBid")
        Me.txtBid.Name = "txtBid"
        '
        'lblIdentificationNo
        '
        resources.ApplyResources(Me.lblIdentificationNo, "lblIdentificationNo")
        Me.lblIdentificationNo.Name = "lblIdentificationNo"
        '
        'lblWriteTimeout
        '
        resources.ApplyResources(Me.lblWriteTimeout, "lblWriteTimeout")
        Me.lblWriteTimeout.Name = "lblWriteTimeout"
        '
        'lblReadTimeout
        '
        resources.ApplyResources(Me.lblReadTimeout, "lblReadTimeout")
        Me.lblReadTimeout.Name = "lblReadTimeout"
        '
        'txtWriteTimeout
        '
        resources.ApplyResources(Me.txtWriteTimeout, "txtWriteTimeout")
        Me.txtWriteTimeout.Name = "txtWriteTimeout"
        '
        'txtReadTimeout
        '
        resources.ApplyResources(Me.txtReadTimeout, "txtReadTimeout")
        Me.txtReadTimeout.Name = "txtReadTimeout"
        '
        'txtSerialNo
        '
        resources.ApplyResources(Me.txtSerialNo, "txtSerialNo")
        Me.txtSerialNo.Name = "txtSerialNo"
        '
        'lblSerialNo
        '
        resources.ApplyResources(Me.lblSerialNo, "lblSerialNo")
        Me.lblSerialNo.Name = "lblSerialNo"
        '
        'txtBaudRate
        '
        resources.ApplyResources(Me.txtBaudRate, "txtBaudRate")
        Me.txtBaudRate.Name = "txtBaudRate"
        '
        'lblBaudRate
        '
        resources.ApplyResources(Me.lblBaudRate, "lblBaudRate")
        Me.lblBaudRate.Name = "lblBaudRate"
        '
        'lblPortName
        '
        resources.ApplyResources(Me.lblPortName, "lblPortName")
        Me.lblPortName.Name = "lblPortName"
        '
        'cmbPortName
        '
        Me.cmbPortName.FormattingEnabled = True
        Me.cmbPortName.Items.AddRange(New Object() {resources.GetString("cmbPortName.Items"), resources.GetString("cmbPortName.Items1")})
        resources.ApplyResources(Me.cmbPortName, "cmbPortName")
        Me.cmbPortName.Name = "cmbPortName"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.tabSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.tabSettings.ResumeLayout(False)
        Me.tbpProxy.ResumeLayout(False)
        Me.gpbOtherInfo.ResumeLayout(False)
        Me.gpbOtherInfo.PerformLayout()
        Me.gpbProxy.ResumeLayout(False)
        Me.gpbProxy.PerformLayout()
        Me.tbpDetail.ResumeLayout(False)
        Me.gpbCenterServerInfo.ResumeLayout(False)
        Me.gpbCenterServerInfo.PerformLayout()
        Me.gpbFusionSplicerInfo.ResumeLayout(False)
        Me.gpbFusionSplicerInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabSettings As System.Windows.Forms.TabControl
    Friend WithEvents tbpProxy As System.Windows.Forms.TabPage
    Friend WithEvents gpbProxy As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableProxyServer As System.Windows.Forms.CheckBox
    Friend WithEvents txtProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyServerAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblServerAddress As System.Windows.Forms.Label
    Friend WithEvents tbpDetail As System.Windows.Forms.TabPage
    Friend WithEvents gpbCenterServerInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtBaseUri As System.Windows.Forms.TextBox
    Friend WithEvents lblBaseUri As System.Windows.Forms.Label
    Friend WithEvents gpbFusionSplicerInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtFirmwareVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblFirmwareVersion As System.Windows.Forms.Label
    Friend WithEvents txtFusionSplicerType As System.Windows.Forms.TextBox
    Friend WithEvents lblFusionSplicerType As System.Windows.Forms.Label
    Friend WithEvents txtBid As System.Windows.Forms.TextBox
    Friend WithEvents lblIdentificationNo As System.Windows.Forms.Label
    Friend WithEvents lblWriteTimeout As System.Windows.Forms.Label
    Friend WithEvents lblReadTimeout As System.Windows.Forms.Label
    Friend WithEvents txtWriteTimeout As System.Windows.Forms.TextBox
    Friend WithEvents txtReadTimeout As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents txtBaudRate As System.Windows.Forms.TextBox
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents lblPortName As System.Windows.Forms.Label
    Friend WithEvents cmbPortName As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents gpbOtherInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDevice As System.Windows.Forms.ComboBox
    Friend WithEvents lblCaptureDevice As System.Windows.Forms.Label
    Friend WithEvents btnProxy As System.Windows.Forms.Button
End Class
