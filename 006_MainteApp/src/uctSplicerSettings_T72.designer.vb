<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class uctSplicerSettings_T72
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

    ''' <summary>
    ''' The same layout as uctSplicerSettings_Z2C, built in code without a resource file: four tabs
    ''' with one grid each in the upper panel; the lower panel, fixed in size, takes the setting copy
    ''' control. Tab captions and menu texts are set from the resources in Sub New.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmsSplicerSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiOutputCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tabSplicerSettings = New System.Windows.Forms.TabControl()
        Me.tbpSpliceProgram = New System.Windows.Forms.TabPage()
        Me.dgvSpliceProgram = New System.Windows.Forms.DataGridView()
        Me.tbpHeaterProgram = New System.Windows.Forms.TabPage()
        Me.dgvHeaterProgram = New System.Windows.Forms.DataGridView()
        Me.tbpOperatinSettings = New System.Windows.Forms.TabPage()
        Me.dgvOperationSettings = New System.Windows.Forms.DataGridView()
        Me.tbpFunction = New System.Windows.Forms.TabPage()
        Me.dgvFunction = New System.Windows.Forms.DataGridView()
        Me.cmsSplicerSettings.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tabSplicerSettings.SuspendLayout()
        Me.tbpSpliceProgram.SuspendLayout()
        CType(Me.dgvSpliceProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpHeaterProgram.SuspendLayout()
        CType(Me.dgvHeaterProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpOperatinSettings.SuspendLayout()
        CType(Me.dgvOperationSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpFunction.SuspendLayout()
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmsSplicerSettings
        '
        Me.cmsSplicerSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiOutputCsv, Me.cmiCopy})
        Me.cmsSplicerSettings.Name = "cmsSplicerSettings"
        Me.cmiOutputCsv.Name = "cmiOutputCsv"
        Me.cmiCopy.Name = "cmiCopy"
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
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(760, 600)
        Me.SplitContainer1.SplitterDistance = 520
        Me.SplitContainer1.Panel1.Controls.Add(Me.tabSplicerSettings)
        '
        'tabSplicerSettings
        '
        Me.tabSplicerSettings.Controls.Add(Me.tbpSpliceProgram)
        Me.tabSplicerSettings.Controls.Add(Me.tbpHeaterProgram)
        Me.tabSplicerSettings.Controls.Add(Me.tbpOperatinSettings)
        Me.tabSplicerSettings.Controls.Add(Me.tbpFunction)
        Me.tabSplicerSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSplicerSettings.HotTrack = True
        Me.tabSplicerSettings.ItemSize = New System.Drawing.Size(180, 30)
        Me.tabSplicerSettings.Name = "tabSplicerSettings"
        Me.tabSplicerSettings.SelectedIndex = 0
        Me.tabSplicerSettings.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'tbpSpliceProgram
        '
        Me.tbpSpliceProgram.BackColor = System.Drawing.Color.Transparent
        Me.tbpSpliceProgram.Controls.Add(Me.dgvSpliceProgram)
        Me.tbpSpliceProgram.Name = "tbpSpliceProgram"
        Me.tbpSpliceProgram.UseVisualStyleBackColor = True
        '
        'dgvSpliceProgram
        '
        Me.dgvSpliceProgram.AllowUserToAddRows = False
        Me.dgvSpliceProgram.AllowUserToDeleteRows = False
        Me.dgvSpliceProgram.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvSpliceProgram.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvSpliceProgram.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvSpliceProgram.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        Me.dgvSpliceProgram.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.dgvSpliceProgram.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpliceProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSpliceProgram.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvSpliceProgram.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSpliceProgram.Name = "dgvSpliceProgram"
        Me.dgvSpliceProgram.RowHeadersVisible = False
        Me.dgvSpliceProgram.RowTemplate.Height = 21
        '
        'tbpHeaterProgram
        '
        Me.tbpHeaterProgram.BackColor = System.Drawing.Color.Transparent
        Me.tbpHeaterProgram.Controls.Add(Me.dgvHeaterProgram)
        Me.tbpHeaterProgram.Name = "tbpHeaterProgram"
        Me.tbpHeaterProgram.UseVisualStyleBackColor = True
        '
        'dgvHeaterProgram
        '
        Me.dgvHeaterProgram.AllowUserToAddRows = False
        Me.dgvHeaterProgram.AllowUserToDeleteRows = False
        Me.dgvHeaterProgram.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvHeaterProgram.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvHeaterProgram.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvHeaterProgram.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        Me.dgvHeaterProgram.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.dgvHeaterProgram.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHeaterProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHeaterProgram.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvHeaterProgram.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHeaterProgram.Name = "dgvHeaterProgram"
        Me.dgvHeaterProgram.RowHeadersVisible = False
        Me.dgvHeaterProgram.RowTemplate.Height = 21
        '
        'tbpOperatinSettings
        '
        Me.tbpOperatinSettings.Controls.Add(Me.dgvOperationSettings)
        Me.tbpOperatinSettings.Name = "tbpOperatinSettings"
        Me.tbpOperatinSettings.UseVisualStyleBackColor = True
        '
        'dgvOperationSettings
        '
        Me.dgvOperationSettings.AllowUserToAddRows = False
        Me.dgvOperationSettings.AllowUserToDeleteRows = False
        Me.dgvOperationSettings.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvOperationSettings.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvOperationSettings.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvOperationSettings.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        Me.dgvOperationSettings.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.dgvOperationSettings.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOperationSettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvOperationSettings.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvOperationSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOperationSettings.Name = "dgvOperationSettings"
        Me.dgvOperationSettings.RowHeadersVisible = False
        Me.dgvOperationSettings.RowTemplate.Height = 21
        '
        'tbpFunction
        '
        Me.tbpFunction.BackColor = System.Drawing.Color.Transparent
        Me.tbpFunction.Controls.Add(Me.dgvFunction)
        Me.tbpFunction.Name = "tbpFunction"
        Me.tbpFunction.UseVisualStyleBackColor = True
        '
        'dgvFunction
        '
        Me.dgvFunction.AllowUserToAddRows = False
        Me.dgvFunction.AllowUserToDeleteRows = False
        Me.dgvFunction.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvFunction.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvFunction.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvFunction.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        Me.dgvFunction.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.dgvFunction.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFunction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFunction.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvFunction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFunction.Name = "dgvFunction"
        Me.dgvFunction.RowHeadersVisible = False
        Me.dgvFunction.RowTemplate.Height = 21
        '
        'uctSplicerSettings_T72
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "uctSplicerSettings_T72"
        Me.Size = New System.Drawing.Size(760, 600)
        Me.cmsSplicerSettings.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tabSplicerSettings.ResumeLayout(False)
        Me.tbpSpliceProgram.ResumeLayout(False)
        CType(Me.dgvSpliceProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpHeaterProgram.ResumeLayout(False)
        CType(Me.dgvHeaterProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpOperatinSettings.ResumeLayout(False)
        CType(Me.dgvOperationSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpFunction.ResumeLayout(False)
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    ''' <summary>Shared by the four grids.</summary>
    Friend WithEvents cmsSplicerSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiOutputCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

End Class
