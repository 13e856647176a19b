<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctSoftwareUpdate
    Inherits uctBase

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctSoftwareUpdate))
        Me.lblSoftwareUpdateDetail = New System.Windows.Forms.Label()
        Me.txtFirmwareUpdateLog = New System.Windows.Forms.TextBox()
        Me.pgbSoftwareUpdate = New System.Windows.Forms.ProgressBar()
        Me.lblLatestVersion = New System.Windows.Forms.Label()
        Me.lblLabelLatestSoftwareVersion = New System.Windows.Forms.Label()
        Me.lblCurrentVersion = New System.Windows.Forms.Label()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.lblLabelCurrentSoftwareVersion = New System.Windows.Forms.Label()
        Me.lblFirmwareUpdateMessage = New System.Windows.Forms.Label()
        Me.bgwSoftwareUpdate = New System.ComponentModel.BackgroundWorker()
        Me.lblFontUpdate = New System.Windows.Forms.Label()
        Me.btnFontUpdate = New System.Windows.Forms.Button()
        Me.bgwFontUpdate = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'lblSoftwareUpdateDetail
        '
        resources.ApplyResources(Me.lblSoftwareUpdateDetail, "lblSoftwareUpdateDetail")
        Me.lblSoftwareUpdateDetail.Name = "lblSoftwareUpdateDetail"
        '
        'txtFirmwareUpdateLog
        '
        resources.ApplyResources(Me.txtFirmwareUpdateLog, "txtFirmwareUpdateLog")
        Me.txtFirmwareUpdateLog.Name = "txtFirmwareUpdateLog"
        Me.txtFirmwareUpdateLog.ReadOnly = True
        '
        'pgbSoftwareUpdate
        '
        resources.ApplyResources(Me.pgbSoftwareUpdate, "pgbSoftwareUpdate")
        Me.pgbSoftwareUpdate.MarqueeAnimationSpeed = 5000
        Me.pgbSoftwareUpdate.Name = "pgbSoftwareUpdate"
        Me.pgbSoftwareUpdate.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'lblLatestVersion
        '
        resources.ApplyResources(Me.lblLatestVersion, "lblLatestVersion")
        Me.lblLatestVersion.Name = "lblLatestVersion"
        '
        'lblLabelLatestSoftwareVersion
        '
        resources.ApplyResources(Me.lblLabelLatestSoftwareVersion, "lblLabelLatestSoftwareVersion")
        Me.lblLabelLatestSoftwareVersion.Name = "lblLabelLatestSoftwareVersion"
        '
        'lblCurrentVersion
        '
        resources.ApplyResources(Me.lblCurrentVersion, "lblCurrentVersion")
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        '
        'btnUpdate
        '
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'lblLabelCurrentSoftwareVersion
        '
        resources.ApplyResources(Me.lblLabelCurrentSoftwareVersion, "lblLabelCurrentSoftwareVersion")
        Me.lblLabelCurrentSoftwareVersion.Name = "lblLabelCurrentSoftwareVersion"
        '
        'lblFirmwareUpdateMessage
        '
        resources.ApplyResources(Me.lblFirmwareUpdateMessage, "lblFirmwareUpdateMessage")
        Me.lblFirmwareUpdateMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirmwareUpdateMessage.Name = "lblFirmwareUpdateMessage"
        '
        'bgwSoftwareUpdate
        '
        Me.bgwSoftwareUpdate.WorkerReportsProgress = True
        Me.bgwSoftwareUpdate.WorkerSupportsCancellation = True
        '
        'lblFontUpdate
        '
        resources.ApplyResources(Me.lblFontUpdate, "lblFontUpdate")
        Me.lblFontUpdate.Name = "lblFontUpdate"
        '
        'btnFontUpdate
        '
        resources.ApplyResources(Me.btnFontUpdate, "btnFontUpdate")
        Me.btnFontUpdate.Name = "btnFontUpdate"
        Me.btnFontUpdate.UseVisualStyleBackColor = True
        '
        'bgwFontUpdate
        '
        Me.bgwFontUpdate.WorkerReportsProgress = True
        Me.bgwFontUpdate.WorkerSupportsCancellation = True
        '
        'uctSoftwareUpdate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblSoftwareUpdateDetail)
        Me.Controls.Add(Me.txtFirmwareUpdateLog)
        Me.Controls.Add(Me.pgbSoftwareUpdate)
        Me.Controls.Add(Me.lblLatestVersion)
        Me.Controls.Add(Me.lblFontUpdate)
        Me.Controls.Add(Me.lblLabelLatestSoftwareVersion)
        Me.Controls.Add(Me.lblCurrentVersion)
        Me.Controls.Add(Me.btnFontUpdate)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.lblLabelCurrentSoftwareVersion)
        Me.Controls.Add(Me.lblFirmwareUpdateMessage)
        Me.Name = "uctSoftwareUpdate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSoftwareUpdateDetail As System.Windows.Forms.Label
    Friend WithEvents txtFirmwareUpdateLog As System.Windows.Forms.TextBox
    Friend WithEvents pgbSoftwareUpdate As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLatestVersion As System.Windows.Forms.Label
    Friend WithEvents lblLabelLatestSoftwareVersion As System.Windows.Forms.Label
    Friend WithEvents lblCurrentVersion As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents lblLabelCurrentSoftwareVersion As System.Windows.Forms.Label
    Friend WithEvents lblFirmwareUpdateMessage As System.Windows.Forms.Label
    Friend WithEvents bgwSoftwareUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblFontUpdate As System.Windows.Forms.Label
    Friend WithEvents btnFontUpdate As System.Windows.Forms.Button
    Friend WithEvents bgwFontUpdate As System.ComponentModel.BackgroundWorker

End Class
