<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctConnectionHistory_T72_Z2C
    Inherits MainteApp.uctBase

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmsConnectionHistory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiOutputCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.dgvConnectionHistory = New System.Windows.Forms.DataGridView()
        Me.btnListDisp = New System.Windows.Forms.Button()
        Me.btnDetailDisp = New System.Windows.Forms.Button()
        Me.radSD = New System.Windows.Forms.RadioButton()
        Me.radNand = New System.Windows.Forms.RadioButton()
        Me.lblLabelSelectSpliceData = New System.Windows.Forms.Label()
        Me.btnOutputCsv = New System.Windows.Forms.Button()
        Me.timerFileCmd = New System.Windows.Forms.Timer(Me.components)
        Me.btnOutputCsvAddSN = New System.Windows.Forms.Button()
        Me.cmsConnectionHistory.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvConnectionHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmsConnectionHistory
        '
        Me.cmsConnectionHistory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiOutputCsv})
        Me.cmsConnectionHistory.Name = "cmsConnectionHistory"
        Me.cmsConnectionHistory.Size = New System.Drawing.Size(180, 34)
        '
        'cmiOutputCsv
        '
        Me.cmiOutputCsv.Name = "cmiOutputCsv"
        Me.cmiOutputCsv.Size = New System.Drawing.Size(179, 30)
        Me.cmiOutputCsv.Text = "Out put Csv"
        '
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvConnectionHistory)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.AliceBlue
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOutputCsvAddSN)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnListDisp)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDetailDisp)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radSD)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radNand)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblLabelSelectSpliceData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOutputCsv)
        Me.SplitContainer1.Panel2MinSize = 30
        Me.SplitContainer1.Size = New System.Drawing.Size(1217, 789)
        Me.SplitContainer1.SplitterDistance = 600
        Me.SplitContainer1.SplitterWidth = 2
        Me.SplitContainer1.TabIndex = 1
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.White
        Me.lblDescription.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(102, 180)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(1092, 261)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "内蔵メモリ/SDを選択して｢一覧表示｣ボタンを押してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "計測結果データの取得には時間がかかる場合があります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "一覧が表示されるまで、アプリケーションおよび融着機には触らないでください。"
        '
        'dgvConnectionHistory
        '
        Me.dgvConnectionHistory.AllowUserToAddRows = False
        Me.dgvConnectionHistory.AllowUserToDeleteRows = False
        Me.dgvConnectionHistory.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvConnectionHistory.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConnectionHistory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConnectionHistory.ContextMenuStrip = Me.cmsConnectionHistory
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConnectionHistory.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvConnectionHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvConnectionHistory.Location = New System.Drawing.Point(0, 0)
        Me.dgvConnectionHistory.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.dgvConnectionHistory.Name = "dgvConnectionHistory"
        Me.dgvConnectionHistory.ReadOnly = True
        Me.dgvConnectionHistory.RowHeadersVisible = False
        Me.dgvConnectionHistory.RowTemplate.Height = 21
        Me.dgvConnectionHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvConnectionHistory.Size = New System.Drawing.Size(1217, 600)
        Me.dgvConnectionHistory.TabIndex = 0
        '
        'btnListDisp
        '
        Me.btnListDisp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnListDisp.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnListDisp.Location = New System.Drawing.Point(632, 4)
        Me.btnListDisp.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnListDisp.Name = "btnListDisp"
        Me.btnListDisp.Size = New System.Drawing.Size(117, 38)
        Me.btnListDisp.TabIndex = 3
        Me.btnListDisp.Text = "一覧表示"
        Me.btnListDisp.UseVisualStyleBackColor = True
        '
        'btnDetailDisp
        '
        Me.btnDetailDisp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDetailDisp.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDetailDisp.Location = New System.Drawing.Point(759, 4)
        Me.btnDetailDisp.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnDetailDisp.Name = "btnDetailDisp"
        Me.btnDetailDisp.Size = New System.Drawing.Size(125, 38)
        Me.btnDetailDisp.TabIndex = 4
        Me.btnDetailDisp.Text = "詳細表示"
        Me.btnDetailDisp.UseVisualStyleBackColor = True
        '
        'radSD
        '
        Me.radSD.AutoSize = True
        Me.radSD.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radSD.Location = New System.Drawing.Point(460, 8)
        Me.radSD.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.radSD.Name = "radSD"
        Me.radSD.Size = New System.Drawing.Size(61, 31)
        Me.radSD.TabIndex = 2
        Me.radSD.Text = "SD"
        Me.radSD.UseVisualStyleBackColor = True
        '
        'radNand
        '
        Me.radNand.AutoSize = True
        Me.radNand.Checked = True
        Me.radNand.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radNand.Location = New System.Drawing.Point(243, 8)
        Me.radNand.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.radNand.Name = "radNand"
        Me.radNand.Size = New System.Drawing.Size(181, 31)
        Me.radNand.TabIndex = 1
        Me.radNand.TabStop = True
        Me.radNand.Text = "Internal Memory"
        Me.radNand.UseVisualStyleBackColor = True
        '
        'lblLabelSelectSpliceData
        '
        Me.lblLabelSelectSpliceData.AutoSize = True
        Me.lblLabelSelectSpliceData.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLabelSelectSpliceData.Location = New System.Drawing.Point(27, 9)
        Me.lblLabelSelectSpliceData.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblLabelSelectSpliceData.Name = "lblLabelSelectSpliceData"
        Me.lblLabelSelectSpliceData.Size = New System.Drawing.Size(191, 30)
        Me.lblLabelSelectSpliceData.TabIndex = 0
        Me.lblLabelSelectSpliceData.Text = "Select Splice Data"
        '
        'btnOutputCsv
        '
        Me.btnOutputCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputCsv.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutputCsv.Location = New System.Drawing.Point(944, 4)
        Me.btnOutputCsv.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnOutputCsv.Name = "btnOutputCsv"
        Me.btnOutputCsv.Size = New System.Drawing.Size(117, 38)
        Me.btnOutputCsv.TabIndex = 5
        Me.btnOutputCsv.Text = "保存"
        Me.btnOutputCsv.UseVisualStyleBackColor = True
        '
        'timerFileCmd
        '
        '
        'btnOutputCsvAddSN
        '
        Me.btnOutputCsvAddSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputCsvAddSN.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutputCsvAddSN.Location = New System.Drawing.Point(1071, 4)
        Me.btnOutputCsvAddSN.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnOutputCsvAddSN.Name = "btnOutputCsvAddSN"
        Me.btnOutputCsvAddSN.Size = New System.Drawing.Size(141, 38)
        Me.btnOutputCsvAddSN.TabIndex = 6
        Me.btnOutputCsvAddSN.Text = "保存(S/N付加)"
        Me.btnOutputCsvAddSN.UseVisualStyleBackColor = True
        '
        'uctConnectionHistory_T72_Z2C
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Margin = New System.Windows.Forms.Padding(8, 6, 8, 6)
        Me.Name = "uctConnectionHistory_T72_Z2C"
        Me.Size = New System.Drawing.Size(1217, 789)
        Me.cmsConnectionHistory.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvConnectionHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsConnectionHistory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiOutputCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvConnectionHistory As System.Windows.Forms.DataGridView
    Friend WithEvents btnOutputCsv As System.Windows.Forms.Button
    Friend WithEvents lblLabelSelectSpliceData As System.Windows.Forms.Label
    Friend WithEvents radSD As System.Windows.Forms.RadioButton
    Friend WithEvents radNand As System.Windows.Forms.RadioButton
    Friend WithEvents btnDetailDisp As System.Windows.Forms.Button
    Friend WithEvents btnListDisp As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents timerFileCmd As System.Windows.Forms.Timer
    Friend WithEvents btnOutputCsvAddSN As System.Windows.Forms.Button
End Class
