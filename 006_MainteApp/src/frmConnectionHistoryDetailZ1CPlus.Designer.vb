<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionHistoryDetailZ1CPlus
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionHistoryDetailZ1CPlus))
        Me.lblLabelDate = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblLabelArcCount = New System.Windows.Forms.Label()
        Me.lblLabelFiber = New System.Windows.Forms.Label()
        Me.lblLabelCutL = New System.Windows.Forms.Label()
        Me.lblLabelCutR = New System.Windows.Forms.Label()
        Me.lblLabelOffset = New System.Windows.Forms.Label()
        Me.lblLabelEstimationLoss = New System.Windows.Forms.Label()
        Me.lblLabelMemo = New System.Windows.Forms.Label()
        Me.lblArcCount = New System.Windows.Forms.Label()
        Me.lblSpliceType = New System.Windows.Forms.Label()
        Me.lblLoss = New System.Windows.Forms.Label()
        Me.lblAlign = New System.Windows.Forms.Label()
        Me.lblAngleLeft = New System.Windows.Forms.Label()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblAngleRight = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblLabelTime = New System.Windows.Forms.Label()
        Me.lblLabelCutLUnit = New System.Windows.Forms.Label()
        Me.lblLabelCutRUnit = New System.Windows.Forms.Label()
        Me.lblLabelOffsetUnit = New System.Windows.Forms.Label()
        Me.lblLabelArcCountUnit = New System.Windows.Forms.Label()
        Me.lblLabelEstimationLossUnit = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblLabelDate
        '
        resources.ApplyResources(Me.lblLabelDate, "lblLabelDate")
        Me.lblLabelDate.Name = "lblLabelDate"
        '
        'lblDate
        '
        Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'lblLabelArcCount
        '
        resources.ApplyResources(Me.lblLabelArcCount, "lblLabelArcCount")
        Me.lblLabelArcCount.Name = "lblLabelArcCount"
        '
        'lblLabelFiber
        '
        resources.ApplyResources(Me.lblLabelFiber, "lblLabelFiber")
        Me.lblLabelFiber.Name = "lblLabelFiber"
        '
        'lblLabelCutL
        '
        resources.ApplyResources(Me.lblLabelCutL, "lblLabelCutL")
        Me.lblLabelCutL.Name = "lblLabelCutL"
        '
        'lblLabelCutR
        '
        resources.ApplyResources(Me.lblLabelCutR, "lblLabelCutR")
        Me.lblLabelCutR.Name = "lblLabelCutR"
        '
        'lblLabelOffset
        '
        resources.ApplyResources(Me.lblLabelOffset, "lblLabelOffset")
        Me.lblLabelOffset.Name = "lblLabelOffset"
        '
        'lblLabelEstimationLoss
        '
        resources.ApplyResources(Me.lblLabelEstimationLoss, "lblLabelEstimationLoss")
        Me.lblLabelEstimationLoss.Name = "lblLabelEstimationLoss"
        '
        'lblLabelMemo
        '
        resources.ApplyResources(Me.lblLabelMemo, "lblLabelMemo")
        Me.lblLabelMemo.Name = "lblLabelMemo"
        '
        'lblArcCount
        '
        Me.lblArcCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblArcCount, "lblArcCount")
        Me.lblArcCount.Name = "lblArcCount"
        '
        'lblSpliceType
        '
        Me.lblSpliceType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblSpliceType, "lblSpliceType")
        Me.lblSpliceType.Name = "lblSpliceType"
        '
        'lblLoss
        '
        Me.lblLoss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblLoss, "lblLoss")
        Me.lblLoss.Name = "lblLoss"
        '
        'lblAlign
        '
        Me.lblAlign.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblAlign, "lblAlign")
        Me.lblAlign.Name = "lblAlign"
        '
        'lblAngleLeft
        '
        Me.lblAngleLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblAngleLeft, "lblAngleLeft")
        Me.lblAngleLeft.Name = "lblAngleLeft"
        '
        'lblMemo
        '
        Me.lblMemo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblMemo, "lblMemo")
        Me.lblMemo.Name = "lblMemo"
        '
        'lblAngleRight
        '
        Me.lblAngleRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblAngleRight, "lblAngleRight")
        Me.lblAngleRight.Name = "lblAngleRight"
        '
        'lblTime
        '
        Me.lblTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblTime, "lblTime")
        Me.lblTime.Name = "lblTime"
        '
        'lblLabelTime
        '
        resources.ApplyResources(Me.lblLabelTime, "lblLabelTime")
        Me.lblLabelTime.Name = "lblLabelTime"
        '
        'lblLabelCutLUnit
        '
        resources.ApplyResources(Me.lblLabelCutLUnit, "lblLabelCutLUnit")
        Me.lblLabelCutLUnit.Name = "lblLabelCutLUnit"
        '
        'lblLabelCutRUnit
        '
        resources.ApplyResources(Me.lblLabelCutRUnit, "lblLabelCutRUnit")
        Me.lblLabelCutRUnit.Name = "lblLabelCutRUnit"
        '
        'lblLabelOffsetUnit
        '
        resources.ApplyResources(Me.lblLabelOffsetUnit, "lblLabelOffsetUnit")
        Me.lblLabelOffsetUnit.Name = "lblLabelOffsetUnit"
        '
        'lblLabelArcCountUnit
        '
        resources.ApplyResources(Me.lblLabelArcCountUnit, "lblLabelArcCountUnit")
        Me.lblLabelArcCountUnit.Name = "lblLabelArcCountUnit"
        '
        'lblLabelEstimationLossUnit
        '
        resources.ApplyResources(Me.lblLabelEstimationLossUnit, "lblLabelEstimationLossUnit")
        Me.lblLabelEstimationLossUnit.Name = "lblLabelEstimationLossUnit"
        '
        'frmConnectionHistoryDetailZ1CPlus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblLabelEstimationLossUnit)
        Me.Controls.Add(Me.lblLabelArcCountUnit)
        Me.Controls.Add(Me.lblLabelOffsetUnit)
        Me.Controls.Add(Me.lblLabelCutRUnit)
        Me.Controls.Add(Me.lblLabelCutLUnit)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblLabelTime)
        Me.Controls.Add(Me.lblAngleRight)
        Me.Controls.Add(Me.lblMemo)
        Me.Controls.Add(Me.lblAngleLeft)
        Me.Controls.Add(Me.lblAlign)
        Me.Controls.Add(Me.lblLoss)
        Me.Controls.Add(Me.lblSpliceType)
        Me.Controls.Add(Me.lblArcCount)
        Me.Controls.Add(Me.lblLabelMemo)
        Me.Controls.Add(Me.lblLabelEstimationLoss)
        Me.Controls.Add(Me.lblLabelOffset)
        Me.Controls.Add(Me.lblLabelCutR)
        Me.Controls.Add(Me.lblLabelCutL)
        Me.Controls.Add(Me.lblLabelFiber)
        Me.Controls.Add(Me.lblLabelArcCount)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblLabelDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionHistoryDetailZ1CPlus"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLabelDate As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblLabelArcCount As System.Windows.Forms.Label
    Friend WithEvents lblLabelFiber As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutL As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutR As System.Windows.Forms.Label
    Friend WithEvents lblLabelOffset As System.Windows.Forms.Label
    Friend WithEvents lblLabelEstimationLoss As System.Windows.Forms.Label
    Friend WithEvents lblLabelMemo As System.Windows.Forms.Label
    Friend WithEvents lblArcCount As System.Windows.Forms.Label
    Friend WithEvents lblSpliceType As System.Windows.Forms.Label
    Friend WithEvents lblLoss As System.Windows.Forms.Label
    Friend WithEvents lblAlign As System.Windows.Forms.Label
    Friend WithEvents lblAngleLeft As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblAngleRight As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblLabelTime As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutLUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutRUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelOffsetUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelArcCountUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelEstimationLossUnit As System.Windows.Forms.Label
End Class
