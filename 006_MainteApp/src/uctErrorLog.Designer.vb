<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctErrorLog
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
    Friend WithEvents dgvErrorLog As System.Windows.Forms.DataGridView
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctErrorLog))
Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Me.dgvErrorLog = New System.Windows.Forms.DataGridView()
Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
Me.cmsErrorLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.cmiOutputCsv = New System.Windows.Forms.ToolStripMenuItem()
CType(Me.dgvErrorLog, System.ComponentModel.ISupportInitialize).BeginInit()
Me.cmsErrorLog.SuspendLayout()
Me.SuspendLayout()
'
'dgvErrorLog
'
Me.dgvErrorLog.AllowUserToAddRows = False
Me.dgvErrorLog.AllowUserToDeleteRows = False
Me.dgvErrorLog.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
Me.dgvErrorLog.BackgroundColor = System.Drawing.SystemColors.Window
DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle5.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
Me.dgvErrorLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
resources.ApplyResources(Me.dgvErrorLog, "dgvErrorLog")
Me.dgvErrorLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
Me.dgvErrorLog.ContextMenuStrip = Me.cmsErrorLog
DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
Me.dgvErrorLog.DefaultCellStyle = DataGridViewCellStyle6
Me.dgvErrorLog.Name = "dgvErrorLog"
Me.dgvErrorLog.ReadOnly = True
Me.dgvErrorLog.RowHeadersVisible = False
Me.dgvErrorLog.RowTemplate.Height = 26
Me.dgvErrorLog.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
'
'bgwUpdateData
'
Me.bgwUpdateData.WorkerReportsProgress = True
Me.bgwUpdateData.WorkerSupportsCancellation = True
'
'cmsErrorLog
'
Me.cmsErrorLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiOutputCsv})
Me.cmsErrorLog.Name = "cmsConnectionHistory"
resources.ApplyResources(Me.cmsErrorLog, "cmsErrorLog")
'
'cmiOutputCsv
'
Me.cmiOutputCsv.Name = "cmiOutputCsv"
resources.ApplyResources(Me.cmiOutputCsv, "cmiOutputCsv")
'
'uctErrorLog
'
resources.ApplyResources(Me, "$this")
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.dgvErrorLog)
Me.Name = "uctErrorLog"
CType(Me.dgvErrorLog, System.ComponentModel.ISupportInitialize).EndInit()
Me.cmsErrorLog.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
    Friend WithEvents cmsErrorLog As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiOutputCsv As System.Windows.Forms.ToolStripMenuItem
End Class
