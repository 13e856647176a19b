<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionHistoryDetailMass
    Inherits System.Windows.Forms.Form

    'フォームがデスポーズをオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionHistoryDetailMass))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblLabelDate = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblLabelDataNo = New System.Windows.Forms.Label()
        Me.lblLabelFiber = New System.Windows.Forms.Label()
        Me.lblLabelIrregular = New System.Windows.Forms.Label()
        Me.lblLabelL = New System.Windows.Forms.Label()
        Me.lblIrregularR = New System.Windows.Forms.Label()
        Me.lblDataNo = New System.Windows.Forms.Label()
        Me.lblSpliceName = New System.Windows.Forms.Label()
        Me.lblIrregularL = New System.Windows.Forms.Label()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblLabelMemo = New System.Windows.Forms.Label()
        Me.lblLabelR = New System.Windows.Forms.Label()
        Me.dgvSpliceDataMass = New System.Windows.Forms.DataGridView()
        Me.clmNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmOffset = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCutL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCutR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmGap = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLoss = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSpliceDataMass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLabelDate
        '
        resources.ApplyResources(Me.lblLabelDate, "lblLabelDate")
        Me.lblLabelDate.Name = "lblLabelDate"
        '
        'lblDate
        '
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDate.Name = "lblDate"
        '
        'lblLabelDataNo
        '
        resources.ApplyResources(Me.lblLabelDataNo, "lblLabelDataNo")
        Me.lblLabelDataNo.Name = "lblLabelDataNo"
        '
        'lblLabelFiber
        '
        resources.ApplyResources(Me.lblLabelFiber, "lblLabelFiber")
        Me.lblLabelFiber.Name = "lblLabelFiber"
        '
        'lblLabelIrregular
        '
        resources.ApplyResources(Me.lblLabelIrregular, "lblLabelIrregular")
        Me.lblLabelIrregular.Name = "lblLabelIrregular"
        '
        'lblLabelL
        '
        resources.ApplyResources(Me.lblLabelL, "lblLabelL")
        Me.lblLabelL.Name = "lblLabelL"
        '
        'lblIrregularR
        '
        resources.ApplyResources(Me.lblIrregularR, "lblIrregularR")
        Me.lblIrregularR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrregularR.Name = "lblIrregularR"
        '
        'lblDataNo
        '
        resources.ApplyResources(Me.lblDataNo, "lblDataNo")
        Me.lblDataNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDataNo.Name = "lblDataNo"
        '
        'lblSpliceName
        '
        resources.ApplyResources(Me.lblSpliceName, "lblSpliceName")
        Me.lblSpliceName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSpliceName.Name = "lblSpliceName"
        '
        'lblIrregularL
        '
        resources.ApplyResources(Me.lblIrregularL, "lblIrregularL")
        Me.lblIrregularL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrregularL.Name = "lblIrregularL"
        '
        'lblMemo
        '
        resources.ApplyResources(Me.lblMemo, "lblMemo")
        Me.lblMemo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMemo.Name = "lblMemo"
        '
        'lblTime
        '
        resources.ApplyResources(Me.lblTime, "lblTime")
        Me.lblTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTime.Name = "lblTime"
        '
        'lblLabelMemo
        '
        resources.ApplyResources(Me.lblLabelMemo, "lblLabelMemo")
        Me.lblLabelMemo.Name = "lblLabelMemo"
        '
        'lblLabelR
        '
        resources.ApplyResources(Me.lblLabelR, "lblLabelR")
        Me.lblLabelR.Name = "lblLabelR"
        '
        'dgvSpliceDataMass
        '
        resources.ApplyResources(Me.dgvSpliceDataMass, "dgvSpliceDataMass")
        Me.dgvSpliceDataMass.AllowUserToAddRows = False
        Me.dgvSpliceDataMass.AllowUserToDeleteRows = False
        Me.dgvSpliceDataMass.AllowUserToResizeColumns = False
        Me.dgvSpliceDataMass.AllowUserToResizeRows = False
        Me.dgvSpliceDataMass.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvSpliceDataMass.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSpliceDataMass.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSpliceDataMass.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSpliceDataMass.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmNo, Me.clmOffset, Me.clmCutL, Me.clmCutR, Me.clmGap, Me.clmLoss})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpliceDataMass.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSpliceDataMass.Name = "dgvSpliceDataMass"
        Me.dgvSpliceDataMass.ReadOnly = True
        Me.dgvSpliceDataMass.RowHeadersVisible = False
        Me.dgvSpliceDataMass.RowTemplate.Height = 18
        Me.dgvSpliceDataMass.RowTemplate.ReadOnly = True
        '
        'clmNo
        '
        Me.clmNo.FillWeight = 30.0!
        resources.ApplyResources(Me.clmNo, "clmNo")
        Me.clmNo.Name = "clmNo"
        Me.clmNo.ReadOnly = True
        Me.clmNo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmOffset
        '
        Me.clmOffset.FillWeight = 60.0!
        resources.ApplyResources(Me.clmOffset, "clmOffset")
        Me.clmOffset.Name = "clmOffset"
        Me.clmOffset.ReadOnly = True
        Me.clmOffset.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmOffset.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmCutL
        '
        Me.clmCutL.FillWeight = 60.0!
        resources.ApplyResources(Me.clmCutL, "clmCutL")
        Me.clmCutL.Name = "clmCutL"
        Me.clmCutL.ReadOnly = True
        Me.clmCutL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmCutL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmCutR
        '
        Me.clmCutR.FillWeight = 60.0!
        resources.ApplyResources(Me.clmCutR, "clmCutR")
        Me.clmCutR.Name = "clmCutR"
        Me.clmCutR.ReadOnly = True
        Me.clmCutR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmCutR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmGap
        '
        Me.clmGap.FillWeight = 60.0!
        resources.ApplyResources(Me.clmGap, "clmGap")
        Me.clmGap.Name = "clmGap"
        Me.clmGap.ReadOnly = True
        Me.clmGap.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmGap.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmLoss
        '
        Me.clmLoss.FillWeight = 60.0!
        resources.ApplyResources(Me.clmLoss, "clmLoss")
        Me.clmLoss.Name = "clmLoss"
        Me.clmLoss.ReadOnly = True
        Me.clmLoss.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmLoss.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frmConnectionHistoryDetailMass
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.dgvSpliceDataMass)
        Me.Controls.Add(Me.lblLabelR)
        Me.Controls.Add(Me.lblLabelMemo)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblMemo)
        Me.Controls.Add(Me.lblIrregularL)
        Me.Controls.Add(Me.lblSpliceName)
        Me.Controls.Add(Me.lblDataNo)
        Me.Controls.Add(Me.lblIrregularR)
        Me.Controls.Add(Me.lblLabelL)
        Me.Controls.Add(Me.lblLabelIrregular)
        Me.Controls.Add(Me.lblLabelFiber)
        Me.Controls.Add(Me.lblLabelDataNo)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblLabelDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionHistoryDetailMass"
        CType(Me.dgvSpliceDataMass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLabelDate As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblLabelDataNo As System.Windows.Forms.Label
    Friend WithEvents lblLabelFiber As System.Windows.Forms.Label
    Friend WithEvents lblLabelIrregular As System.Windows.Forms.Label
    Friend WithEvents lblLabelL As System.Windows.Forms.Label
    Friend WithEvents lblIrregularR As System.Windows.Forms.Label
    Friend WithEvents lblDataNo As System.Windows.Forms.Label
    Friend WithEvents lblSpliceName As System.Windows.Forms.Label
    Friend WithEvents lblIrregularL As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblLabelMemo As System.Windows.Forms.Label
    Friend WithEvents lblLabelR As System.Windows.Forms.Label
    Friend WithEvents dgvSpliceDataMass As System.Windows.Forms.DataGridView
    Friend WithEvents clmNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmOffset As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmCutL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmCutR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmGap As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLoss As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
