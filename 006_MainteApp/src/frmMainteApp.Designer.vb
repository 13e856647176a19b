<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainteApp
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainteApp))
        Me.spcMain = New System.Windows.Forms.SplitContainer()
        Me.spcSide = New System.Windows.Forms.SplitContainer()
        Me.trvSidemenu = New System.Windows.Forms.TreeView()
        Me.lblHelpText = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pbxLOGO = New System.Windows.Forms.PictureBox()
        Me.pbxAbout = New System.Windows.Forms.PictureBox()
        Me.pnlHeaderTool = New System.Windows.Forms.Panel()
        Me.tstHeaderTool = New System.Windows.Forms.ToolStrip()
        Me.tsbSettings = New System.Windows.Forms.ToolStripButton()
        Me.tslSerialNoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.tslSerialNo = New System.Windows.Forms.ToolStripLabel()
        Me.tslTypeLabel = New System.Windows.Forms.ToolStripLabel()
        Me.tslType = New System.Windows.Forms.ToolStripLabel()
        Me.tslSoftwareUpdateIndicator = New System.Windows.Forms.ToolStripLabel()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.tslSerialLoginIndicator = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.tslMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslDateSync = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.tsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.imgIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.pbxIgetaLogo = New System.Windows.Forms.PictureBox()
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.SuspendLayout()
        CType(Me.spcSide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcSide.Panel1.SuspendLayout()
        Me.spcSide.Panel2.SuspendLayout()
        Me.spcSide.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.pbxLOGO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxAbout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeaderTool.SuspendLayout()
        Me.tstHeaderTool.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        CType(Me.pbxIgetaLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spcMain
        '
        Me.spcMain.BackColor = System.Drawing.SystemColors.Window
        Me.spcMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.spcMain, "spcMain")
        Me.spcMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcMain.Name = "spcMain"
        '
        'spcMain.Panel1
        '
        Me.spcMain.Panel1.BackColor = System.Drawing.Color.White
        Me.spcMain.Panel1.Controls.Add(Me.spcSide)
        '
        'spcMain.Panel2
        '
        resources.ApplyResources(Me.spcMain.Panel2, "spcMain.Panel2")
        Me.spcMain.Panel2.BackColor = System.Drawing.SystemColors.Control
        '
        'spcSide
        '
        Me.spcSide.BackColor = System.Drawing.Color.White
        Me.spcSide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.spcSide, "spcSide")
        Me.spcSide.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcSide.Name = "spcSide"
        '
        'spcSide.Panel1
        '
        resources.ApplyResources(Me.spcSide.Panel1, "spcSide.Panel1")
        Me.spcSide.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.spcSide.Panel1.Controls.Add(Me.trvSidemenu)
        '
        'spcSide.Panel2
        '
        resources.ApplyResources(Me.spcSide.Panel2, "spcSide.Panel2")
        Me.spcSide.Panel2.BackColor = System.Drawing.Color.White
        Me.spcSide.Panel2.Controls.Add(Me.lblHelpText)
        '
        'trvSidemenu
        '
        Me.trvSidemenu.BackColor = System.Drawing.Color.White
        Me.trvSidemenu.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.trvSidemenu, "trvSidemenu")
        Me.trvSidemenu.FullRowSelect = True
        Me.trvSidemenu.Name = "trvSidemenu"
        Me.trvSidemenu.ShowLines = False
        Me.trvSidemenu.ShowPlusMinus = False
        Me.trvSidemenu.ShowRootLines = False
        '
        'lblHelpText
        '
        Me.lblHelpText.AutoEllipsis = True
        Me.lblHelpText.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblHelpText, "lblHelpText")
        Me.lblHelpText.Name = "lblHelpText"
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.White
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Controls.Add(Me.pbxLOGO)
        Me.pnlHeader.Controls.Add(Me.pbxAbout)
        resources.ApplyResources(Me.pnlHeader, "pnlHeader")
        Me.pnlHeader.Name = "pnlHeader"
        '
        'lblTitle
        '
        Me.lblTitle.AutoEllipsis = True
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.BackColor = System.Drawing.Color.White
        Me.lblTitle.Name = "lblTitle"
        '
        'pbxLOGO
        '
        Me.pbxLOGO.Image = Global.MainteApp.My.Resources.Resources.logo
        resources.ApplyResources(Me.pbxLOGO, "pbxLOGO")
        Me.pbxLOGO.Name = "pbxLOGO"
        Me.pbxLOGO.TabStop = False
        '
        'pbxAbout
        '
        Me.pbxAbout.BackgroundImage = Global.MainteApp.My.Resources.Resources.IMG_INFORMATION
        resources.ApplyResources(Me.pbxAbout, "pbxAbout")
        Me.pbxAbout.Name = "pbxAbout"
        Me.pbxAbout.TabStop = False
        '
        'pnlHeaderTool
        '
        Me.pnlHeaderTool.BackColor = System.Drawing.SystemColors.Control
        Me.pnlHeaderTool.Controls.Add(Me.tstHeaderTool)
        resources.ApplyResources(Me.pnlHeaderTool, "pnlHeaderTool")
        Me.pnlHeaderTool.Name = "pnlHeaderTool"
        '
        'tstHeaderTool
        '
        Me.tstHeaderTool.AllowMerge = False
        resources.ApplyResources(Me.tstHeaderTool, "tstHeaderTool")
        Me.tstHeaderTool.BackColor = System.Drawing.SystemColors.Control
        Me.tstHeaderTool.CanOverflow = False
        Me.tstHeaderTool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tstHeaderTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSettings, Me.tslSerialNoLabel, Me.tslSerialNo, Me.tslTypeLabel, Me.tslType, Me.tslSoftwareUpdateIndicator})
        Me.tstHeaderTool.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tstHeaderTool.Name = "tstHeaderTool"
        Me.tstHeaderTool.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsbSettings
        '
        resources.ApplyResources(Me.tsbSettings, "tsbSettings")
        Me.tsbSettings.Image = Global.MainteApp.My.Resources.Resources.IMG_SETTINGS
        Me.tsbSettings.Margin = New System.Windows.Forms.Padding(0)
        Me.tsbSettings.Name = "tsbSettings"
        Me.tsbSettings.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'tslSerialNoLabel
        '
        Me.tslSerialNoLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tslSerialNoLabel, "tslSerialNoLabel")
        Me.tslSerialNoLabel.Margin = New System.Windows.Forms.Padding(95, 1, 0, 2)
        Me.tslSerialNoLabel.Name = "tslSerialNoLabel"
        Me.tslSerialNoLabel.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'tslSerialNo
        '
        resources.ApplyResources(Me.tslSerialNo, "tslSerialNo")
        Me.tslSerialNo.Name = "tslSerialNo"
        '
        'tslTypeLabel
        '
        resources.ApplyResources(Me.tslTypeLabel, "tslTypeLabel")
        Me.tslTypeLabel.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tslTypeLabel.Name = "tslTypeLabel"
        '
        'tslType
        '
        resources.ApplyResources(Me.tslType, "tslType")
        Me.tslType.Name = "tslType"
        '
        'tslSoftwareUpdateIndicator
        '
        Me.tslSoftwareUpdateIndicator.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.tslSoftwareUpdateIndicator, "tslSoftwareUpdateIndicator")
        Me.tslSoftwareUpdateIndicator.ForeColor = System.Drawing.Color.Green
        Me.tslSoftwareUpdateIndicator.Image = Global.MainteApp.My.Resources.Resources.IMG_SOFTWARE_UPDATE_GREEN
        Me.tslSoftwareUpdateIndicator.Name = "tslSoftwareUpdateIndicator"
        Me.tslSoftwareUpdateIndicator.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'stsMain
        '
        Me.stsMain.AllowMerge = False
        resources.ApplyResources(Me.stsMain, "stsMain")
        Me.stsMain.BackColor = System.Drawing.Color.White
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslSerialLoginIndicator, Me.tspProgressBar, Me.tslMessage, Me.tslDateSync})
        Me.stsMain.Name = "stsMain"
        Me.stsMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.stsMain.SizingGrip = False
        '
        'tslSerialLoginIndicator
        '
        Me.tslSerialLoginIndicator.AutoToolTip = True
        Me.tslSerialLoginIndicator.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tslSerialLoginIndicator.Image = Global.MainteApp.My.Resources.Resources.IMG_SERIAL_LOGIN_ON
        Me.tslSerialLoginIndicator.Name = "tslSerialLoginIndicator"
        resources.ApplyResources(Me.tslSerialLoginIndicator, "tslSerialLoginIndicator")
        '
        'tspProgressBar
        '
        resources.ApplyResources(Me.tspProgressBar, "tspProgressBar")
        Me.tspProgressBar.Margin = New System.Windows.Forms.Padding(6, 3, 1, 3)
        Me.tspProgressBar.MarqueeAnimationSpeed = 50
        Me.tspProgressBar.Name = "tspProgressBar"
        Me.tspProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'tslMessage
        '
        Me.tslMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslMessage.Name = "tslMessage"
        resources.ApplyResources(Me.tslMessage, "tslMessage")
        '
        'tslDateSync
        '
        Me.tslDateSync.Name = "tslDateSync"
        resources.ApplyResources(Me.tslDateSync, "tslDateSync")
        Me.tslDateSync.Spring = True
        '
        'tsProgressBar
        '
        Me.tsProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsProgressBar.Name = "tsProgressBar"
        resources.ApplyResources(Me.tsProgressBar, "tsProgressBar")
        '
        'tsLabel
        '
        resources.ApplyResources(Me.tsLabel, "tsLabel")
        Me.tsLabel.Name = "tsLabel"
        '
        'imgIcon
        '
        Me.imgIcon.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.imgIcon, "imgIcon")
        Me.imgIcon.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.White
        Me.pnlFooter.Controls.Add(Me.lblCopyright)
        Me.pnlFooter.Controls.Add(Me.pbxIgetaLogo)
        resources.ApplyResources(Me.pnlFooter, "pnlFooter")
        Me.pnlFooter.Name = "pnlFooter"
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblCopyright.Name = "lblCopyright"
        '
        'pbxIgetaLogo
        '
        resources.ApplyResources(Me.pbxIgetaLogo, "pbxIgetaLogo")
        Me.pbxIgetaLogo.Image = Global.MainteApp.My.Resources.Resources.IMG_IGETA_ALVARIA
        Me.pbxIgetaLogo.Name = "pbxIgetaLogo"
        Me.pbxIgetaLogo.TabStop = False
        '
        'frmMainteApp
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.spcMain)
        Me.Controls.Add(Me.pnlHeaderTool)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlHeader)
        Me.MinimizeBox = False
        Me.Name = "frmMainteApp"
        Me.spcMain.Panel1.ResumeLayout(False)
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcMain.ResumeLayout(False)
        Me.spcSide.Panel1.ResumeLayout(False)
        Me.spcSide.Panel2.ResumeLayout(False)
        CType(Me.spcSide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcSide.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.pbxLOGO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxAbout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeaderTool.ResumeLayout(False)
        Me.tstHeaderTool.ResumeLayout(False)
        Me.tstHeaderTool.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlFooter.PerformLayout()
        CType(Me.pbxIgetaLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Private WithEvents pnlHeaderTool As System.Windows.Forms.Panel
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents tsProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslSerialLoginIndicator As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents spcMain As System.Windows.Forms.SplitContainer
    Friend WithEvents spcSide As System.Windows.Forms.SplitContainer
    Friend WithEvents lblHelpText As System.Windows.Forms.Label
    Friend WithEvents tstHeaderTool As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents trvSidemenu As System.Windows.Forms.TreeView
    Friend WithEvents imgIcon As System.Windows.Forms.ImageList
    Friend WithEvents tslSoftwareUpdateIndicator As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslSerialNoLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslSerialNo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslTypeLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslType As System.Windows.Forms.ToolStripLabel
    Friend WithEvents pbxAbout As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents pbxIgetaLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pbxLOGO As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents tslDateSync As System.Windows.Forms.ToolStripStatusLabel

End Class
