<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctImageHistory_T72
    Inherits MainteApp.uctBase

    'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム・デザイナーで必要です。
    'Windows フォーム・デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctImageHistory_T72))
        Me.imgImageHistory = New System.Windows.Forms.ImageList(Me.components)
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker
        Me.imgSmallIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.lblProgressImg = New System.Windows.Forms.Label
        Me.lblLabelImageName2 = New System.Windows.Forms.Label
        Me.lblImageName2 = New System.Windows.Forms.Label
        Me.cmbSelectView = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnSaveFiles = New System.Windows.Forms.Button
        Me.lblRight = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.lblImageName1 = New System.Windows.Forms.Label
        Me.lblLabelImageName1 = New System.Windows.Forms.Label
        Me.lsvImageList = New System.Windows.Forms.ListView
        Me.pnlImageHistory = New System.Windows.Forms.Panel
        Me.pnlImageHistory1 = New System.Windows.Forms.Panel
        Me.pnlImageHistory2 = New System.Windows.Forms.Panel
        Me.CheckBoxAll = New System.Windows.Forms.CheckBox
        Me.pnlImageHistory.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgImageHistory
        '
        Me.imgImageHistory.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.imgImageHistory, "imgImageHistory")
        Me.imgImageHistory.TransparentColor = System.Drawing.Color.Transparent
        '
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'imgSmallIcon
        '
        Me.imgSmallIcon.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.imgSmallIcon, "imgSmallIcon")
        Me.imgSmallIcon.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblProgressImg
        '
        resources.ApplyResources(Me.lblProgressImg, "lblProgressImg")
        Me.lblProgressImg.Name = "lblProgressImg"
        '
        'lblLabelImageName2
        '
        resources.ApplyResources(Me.lblLabelImageName2, "lblLabelImageName2")
        Me.lblLabelImageName2.Name = "lblLabelImageName2"
        '
        'lblImageName2
        '
        resources.ApplyResources(Me.lblImageName2, "lblImageName2")
        Me.lblImageName2.Name = "lblImageName2"
        '
        'cmbSelectView
        '
        resources.ApplyResources(Me.cmbSelectView, "cmbSelectView")
        Me.cmbSelectView.FormattingEnabled = True
        Me.cmbSelectView.Name = "cmbSelectView"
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
        'btnSaveFiles
        '
        resources.ApplyResources(Me.btnSaveFiles, "btnSaveFiles")
        Me.btnSaveFiles.Name = "btnSaveFiles"
        Me.btnSaveFiles.UseVisualStyleBackColor = True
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
        'lblImageName1
        '
        resources.ApplyResources(Me.lblImageName1, "lblImageName1")
        Me.lblImageName1.Name = "lblImageName1"
        '
        'lblLabelImageName1
        '
        resources.ApplyResources(Me.lblLabelImageName1, "lblLabelImageName1")
        Me.lblLabelImageName1.Name = "lblLabelImageName1"
        '
        'lsvImageList
        '
        resources.ApplyResources(Me.lsvImageList, "lsvImageList")
        Me.lsvImageList.FullRowSelect = True
        Me.lsvImageList.HideSelection = False
        Me.lsvImageList.LargeImageList = Me.imgImageHistory
        Me.lsvImageList.MultiSelect = False
        Me.lsvImageList.Name = "lsvImageList"
        Me.lsvImageList.SmallImageList = Me.imgSmallIcon
        Me.lsvImageList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lsvImageList.UseCompatibleStateImageBehavior = False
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
        Me.pnlImageHistory1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlImageHistory1, "pnlImageHistory1")
        Me.pnlImageHistory1.Name = "pnlImageHistory1"
        '
        'pnlImageHistory2
        '
        Me.pnlImageHistory2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlImageHistory2, "pnlImageHistory2")
        Me.pnlImageHistory2.Name = "pnlImageHistory2"
        '
        'CheckBoxAll
        '
        resources.ApplyResources(Me.CheckBoxAll, "CheckBoxAll")
        Me.CheckBoxAll.Name = "CheckBoxAll"
        Me.CheckBoxAll.UseVisualStyleBackColor = True
        '
        'uctImageHistory_T72
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CheckBoxAll)
        Me.Controls.Add(Me.lblProgressImg)
        Me.Controls.Add(Me.lblLabelImageName2)
        Me.Controls.Add(Me.lblImageName2)
        Me.Controls.Add(Me.cmbSelectView)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnSaveFiles)
        Me.Controls.Add(Me.lblRight)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.lblImageName1)
        Me.Controls.Add(Me.lblLabelImageName1)
        Me.Controls.Add(Me.lsvImageList)
        Me.Controls.Add(Me.pnlImageHistory)
        Me.Name = "uctImageHistory_T72"
        Me.pnlImageHistory.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblImageName1 As System.Windows.Forms.Label
    Friend WithEvents lblLabelImageName1 As System.Windows.Forms.Label
    Friend WithEvents lsvImageList As System.Windows.Forms.ListView
    Friend WithEvents pnlImageHistory As System.Windows.Forms.Panel
    Friend WithEvents imgImageHistory As System.Windows.Forms.ImageList
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents btnSaveFiles As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSelectView As System.Windows.Forms.ComboBox

    Friend WithEvents imgSmallIcon As System.Windows.Forms.ImageList
    Friend WithEvents lblLabelImageName2 As System.Windows.Forms.Label
    Friend WithEvents lblImageName2 As System.Windows.Forms.Label
    Friend WithEvents pnlImageHistory2 As System.Windows.Forms.Panel
    Friend WithEvents pnlImageHistory1 As System.Windows.Forms.Panel
    Friend WithEvents lblProgressImg As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAll As System.Windows.Forms.CheckBox
End Class
