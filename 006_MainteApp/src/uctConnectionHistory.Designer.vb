<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctConnectionHistory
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

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナーで必要です。
    'コンポーネント デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctConnectionHistory))
        Me.dgvConnectionHistory = New System.Windows.Forms.DataGridView()
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
        Me.cmsConnectionHistory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiOutputCsv = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgvConnectionHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsConnectionHistory.SuspendLayout()
        Me.SuspendLayout()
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
        resources.ApplyResources(Me.dgvConnectionHistory, "dgvConnectionHistory")
        Me.dgvConnectionHistory.Name = "dgvConnectionHistory"
        Me.dgvConnectionHistory.ReadOnly = True
        Me.dgvConnectionHistory.RowHeadersVisible = False
        Me.dgvConnectionHistory.RowTemplate.Height = 21
        Me.dgvConnectionHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'cmsConnectionHistory
        '
        Me.cmsConnectionHistory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiOutputCsv})
        Me.cmsConnectionHistory.Name = "cmsConnectionHistory"
        resources.ApplyResources(Me.cmsConnectionHistory, "cmsConnectionHistory")
        '
        'cmiOutputCsv
        '
        Me.cmiOutputCsv.Name = "cmiOutputCsv"
        resources.ApplyResources(Me.cmiOutputCsv, "cmiOutputCsv")
        '
        'uctConnectionHistory
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgvConnectionHistory)
        Me.Name = "uctConnectionHistory"
        CType(Me.dgvConnectionHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsConnectionHistory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvConnectionHistory As System.Windows.Forms.DataGridView
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsConnectionHistory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiOutputCsv As System.Windows.Forms.ToolStripMenuItem
End Class
