<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctMonitorRemote
    Inherits MainteApp.uctBase

    'uctBase overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctMonitorRemote))
        Me.timRemoteControl = New System.Windows.Forms.Timer(Me.components)
        Me.lblRemoteControlStatus = New System.Windows.Forms.Label()
        Me.lblRec = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radPermit = New System.Windows.Forms.RadioButton()
        Me.radDeny = New System.Windows.Forms.RadioButton()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblFrameBorderBottom = New System.Windows.Forms.Label()
        Me.txtOperatorMessage = New System.Windows.Forms.TextBox()
        Me.lblFrameBorderTop = New System.Windows.Forms.Label()
        Me.btnRec = New System.Windows.Forms.Button()
        Me.btnCapture = New System.Windows.Forms.Button()
        Me.lblFrameBorderCenter = New System.Windows.Forms.Label()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.lblOperatorMessage = New System.Windows.Forms.Label()
        Me.pnlSplicerCapture = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'timRemoteControl
        '
        Me.timRemoteControl.Interval = 10000
        '
        'lblRemoteControlStatus
        '
        Me.lblRemoteControlStatus.BackColor = System.Drawing.Color.LightGray
        Me.lblRemoteControlStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblRemoteControlStatus, "lblRemoteControlStatus")
        Me.lblRemoteControlStatus.Name = "lblRemoteControlStatus"
        '
        'lblRec
        '
        resources.ApplyResources(Me.lblRec, "lblRec")
        Me.lblRec.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblRec.ForeColor = System.Drawing.Color.Red
        Me.lblRec.Name = "lblRec"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radPermit)
        Me.GroupBox1.Controls.Add(Me.radDeny)
        Me.GroupBox1.Controls.Add(Me.lblMessage)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'radPermit
        '
        resources.ApplyResources(Me.radPermit, "radPermit")
        Me.radPermit.Name = "radPermit"
        Me.radPermit.UseVisualStyleBackColor = True
        '
        'radDeny
        '
        resources.ApplyResources(Me.radDeny, "radDeny")
        Me.radDeny.Checked = True
        Me.radDeny.Name = "radDeny"
        Me.radDeny.TabStop = True
        Me.radDeny.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.lblMessage.Name = "lblMessage"
        '
        'lblFrameBorderBottom
        '
        Me.lblFrameBorderBottom.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblFrameBorderBottom, "lblFrameBorderBottom")
        Me.lblFrameBorderBottom.Name = "lblFrameBorderBottom"
        '
        'txtOperatorMessage
        '
        resources.ApplyResources(Me.txtOperatorMessage, "txtOperatorMessage")
        Me.txtOperatorMessage.Name = "txtOperatorMessage"
        '
        'lblFrameBorderTop
        '
        Me.lblFrameBorderTop.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblFrameBorderTop, "lblFrameBorderTop")
        Me.lblFrameBorderTop.Name = "lblFrameBorderTop"
        '
        'btnRec
        '
        resources.ApplyResources(Me.btnRec, "btnRec")
        Me.btnRec.ForeColor = System.Drawing.Color.Red
        Me.btnRec.Name = "btnRec"
        Me.btnRec.UseVisualStyleBackColor = True
        '
        'btnCapture
        '
        resources.ApplyResources(Me.btnCapture, "btnCapture")
        Me.btnCapture.Name = "btnCapture"
        Me.btnCapture.UseVisualStyleBackColor = True
        '
        'lblFrameBorderCenter
        '
        Me.lblFrameBorderCenter.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblFrameBorderCenter, "lblFrameBorderCenter")
        Me.lblFrameBorderCenter.Name = "lblFrameBorderCenter"
        '
        'lblRight
        '
        resources.ApplyResources(Me.lblRight, "lblRight")
        Me.lblRight.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblRight.ForeColor = System.Drawing.Color.White
        Me.lblRight.Name = "lblRight"
        '
        'lblLeft
        '
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLeft.ForeColor = System.Drawing.Color.White
        Me.lblLeft.Name = "lblLeft"
        '
        'lblOperatorMessage
        '
        resources.ApplyResources(Me.lblOperatorMessage, "lblOperatorMessage")
        Me.lblOperatorMessage.Name = "lblOperatorMessage"
        '
        'pnlSplicerCapture
        '
        Me.pnlSplicerCapture.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlSplicerCapture, "pnlSplicerCapture")
        Me.pnlSplicerCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSplicerCapture.Name = "pnlSplicerCapture"
        '
        'uctMonitorRemote
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblRemoteControlStatus)
        Me.Controls.Add(Me.lblRec)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFrameBorderBottom)
        Me.Controls.Add(Me.txtOperatorMessage)
        Me.Controls.Add(Me.lblFrameBorderTop)
        Me.Controls.Add(Me.btnRec)
        Me.Controls.Add(Me.btnCapture)
        Me.Controls.Add(Me.lblFrameBorderCenter)
        Me.Controls.Add(Me.lblRight)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.lblOperatorMessage)
        Me.Controls.Add(Me.pnlSplicerCapture)
        Me.Name = "uctMonitorRemote"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radPermit As System.Windows.Forms.RadioButton
    Friend WithEvents radDeny As System.Windows.Forms.RadioButton
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnRec As System.Windows.Forms.Button
    Friend WithEvents btnCapture As System.Windows.Forms.Button
    Friend WithEvents lblRemoteControlStatus As System.Windows.Forms.Label
    Friend WithEvents txtOperatorMessage As System.Windows.Forms.TextBox
    Friend WithEvents pnlSplicerCapture As System.Windows.Forms.Panel
    Friend WithEvents timRemoteControl As System.Windows.Forms.Timer
    Friend WithEvents lblOperatorMessage As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderTop As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderBottom As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderCenter As System.Windows.Forms.Label
    Friend WithEvents lblRec As System.Windows.Forms.Label

End Class
