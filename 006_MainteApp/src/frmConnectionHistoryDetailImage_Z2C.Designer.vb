<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionHistoryDetailImage_Z2C
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionHistoryDetailImage_Z2C))
        Me.pnlImageHistory = New System.Windows.Forms.Panel
        Me.pnlImageHistory1 = New System.Windows.Forms.Panel
        Me.pnlImageHistory2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblRight = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.pnlImageHistory.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlImageHistory
        '
        Me.pnlImageHistory.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlImageHistory, "pnlImageHistory")
        Me.pnlImageHistory.Controls.Add(Me.pnlImageHistory1)
        Me.pnlImageHistory.Controls.Add(Me.pnlImageHistory2)
        Me.pnlImageHistory.Name = "pnlImageHistory"
        '
        'pnlImageHistory1
        '
        Me.pnlImageHistory1.BackColor = System.Drawing.SystemColors.ControlText
        Me.pnlImageHistory1.BackgroundImage = My.Resources.Resources.Z2C_Empty_Image
        resources.ApplyResources(Me.pnlImageHistory1, "pnlImageHistory1")
        Me.pnlImageHistory1.Name = "pnlImageHistory1"
        '
        'pnlImageHistory2
        '
        Me.pnlImageHistory2.BackColor = System.Drawing.SystemColors.ControlText
        Me.pnlImageHistory2.BackgroundImage = My.Resources.Resources.Z2C_Empty_Image
        resources.ApplyResources(Me.pnlImageHistory2, "pnlImageHistory2")
        Me.pnlImageHistory2.Name = "pnlImageHistory2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'lblCount
        '
        resources.ApplyResources(Me.lblCount, "lblCount")
        Me.lblCount.Name = "lblCount"
        '
        'lblDate
        '
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'frmConnectionHistoryDetailImage_Z2C
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblRight)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.pnlImageHistory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionHistoryDetailImage_Z2C"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.pnlImageHistory.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlImageHistory As System.Windows.Forms.Panel
    Friend WithEvents pnlImageHistory1 As System.Windows.Forms.Panel
    Friend WithEvents pnlImageHistory2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
End Class
