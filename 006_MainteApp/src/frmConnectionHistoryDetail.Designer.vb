<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionHistoryDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionHistoryDetail))
        Me.lblLabelDate = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblLabelAlignMethod = New System.Windows.Forms.Label
        Me.lblLabelArcCount = New System.Windows.Forms.Label
        Me.lblLabelFiber = New System.Windows.Forms.Label
        Me.lblLabelCutL = New System.Windows.Forms.Label
        Me.lblLabelCutR = New System.Windows.Forms.Label
        Me.lblLabelOffset = New System.Windows.Forms.Label
        Me.lblLabelDeform = New System.Windows.Forms.Label
        Me.lblLabelEctL = New System.Windows.Forms.Label
        Me.lblLabelEctR = New System.Windows.Forms.Label
        Me.lblLabelEstimationLoss = New System.Windows.Forms.Label
        Me.lblLabelCoreOffset = New System.Windows.Forms.Label
        Me.lblLabelMemo = New System.Windows.Forms.Label
        Me.lblAdjustType = New System.Windows.Forms.Label
        Me.lblArcCount = New System.Windows.Forms.Label
        Me.lblSpliceType = New System.Windows.Forms.Label
        Me.lblLoss = New System.Windows.Forms.Label
        Me.lblEccentricLeft = New System.Windows.Forms.Label
        Me.lblDeform = New System.Windows.Forms.Label
        Me.lblAlign = New System.Windows.Forms.Label
        Me.lblAngleLeft = New System.Windows.Forms.Label
        Me.lblCoreOffset = New System.Windows.Forms.Label
        Me.lblMemo = New System.Windows.Forms.Label
        Me.lblAngleRight = New System.Windows.Forms.Label
        Me.lblEccentricRight = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblLabelTime = New System.Windows.Forms.Label
        Me.lblLabelCutLUnit = New System.Windows.Forms.Label
        Me.lblLabelCutRUnit = New System.Windows.Forms.Label
        Me.lblLabelDeformUnit = New System.Windows.Forms.Label
        Me.lblLabelEctRUnit = New System.Windows.Forms.Label
        Me.lblLabelEctLUnit = New System.Windows.Forms.Label
        Me.lblLabelCoreOffsetUnit = New System.Windows.Forms.Label
        Me.lblLabelOffsetUnit = New System.Windows.Forms.Label
        Me.lblLabelArcCountUnit = New System.Windows.Forms.Label
        Me.lblLabelEstimationLossUnit = New System.Windows.Forms.Label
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
        'lblLabelAlignMethod
        '
        resources.ApplyResources(Me.lblLabelAlignMethod, "lblLabelAlignMethod")
        Me.lblLabelAlignMethod.Name = "lblLabelAlignMethod"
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
        'lblLabelDeform
        '
        resources.ApplyResources(Me.lblLabelDeform, "lblLabelDeform")
        Me.lblLabelDeform.Name = "lblLabelDeform"
        '
        'lblLabelEctL
        '
        resources.ApplyResources(Me.lblLabelEctL, "lblLabelEctL")
        Me.lblLabelEctL.Name = "lblLabelEctL"
        '
        'lblLabelEctR
        '
        resources.ApplyResources(Me.lblLabelEctR, "lblLabelEctR")
        Me.lblLabelEctR.Name = "lblLabelEctR"
        '
        'lblLabelEstimationLoss
        '
        resources.ApplyResources(Me.lblLabelEstimationLoss, "lblLabelEstimationLoss")
        Me.lblLabelEstimationLoss.Name = "lblLabelEstimationLoss"
        '
        'lblLabelCoreOffset
        '
        resources.ApplyResources(Me.lblLabelCoreOffset, "lblLabelCoreOffset")
        Me.lblLabelCoreOffset.Name = "lblLabelCoreOffset"
        '
        'lblLabelMemo
        '
        resources.ApplyResources(Me.lblLabelMemo, "lblLabelMemo")
        Me.lblLabelMemo.Name = "lblLabelMemo"
        '
        'lblAdjustType
        '
        Me.lblAdjustType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblAdjustType, "lblAdjustType")
        Me.lblAdjustType.Name = "lblAdjustType"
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
        'lblEccentricLeft
        '
        Me.lblEccentricLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblEccentricLeft, "lblEccentricLeft")
        Me.lblEccentricLeft.Name = "lblEccentricLeft"
        '
        'lblDeform
        '
        Me.lblDeform.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDeform, "lblDeform")
        Me.lblDeform.Name = "lblDeform"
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
        'lblCoreOffset
        '
        Me.lblCoreOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblCoreOffset, "lblCoreOffset")
        Me.lblCoreOffset.Name = "lblCoreOffset"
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
        'lblEccentricRight
        '
        Me.lblEccentricRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblEccentricRight, "lblEccentricRight")
        Me.lblEccentricRight.Name = "lblEccentricRight"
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
        'lblLabelDeformUnit
        '
        resources.ApplyResources(Me.lblLabelDeformUnit, "lblLabelDeformUnit")
        Me.lblLabelDeformUnit.Name = "lblLabelDeformUnit"
        '
        'lblLabelEctRUnit
        '
        resources.ApplyResources(Me.lblLabelEctRUnit, "lblLabelEctRUnit")
        Me.lblLabelEctRUnit.Name = "lblLabelEctRUnit"
        '
        'lblLabelEctLUnit
        '
        resources.ApplyResources(Me.lblLabelEctLUnit, "lblLabelEctLUnit")
        Me.lblLabelEctLUnit.Name = "lblLabelEctLUnit"
        '
        'lblLabelCoreOffsetUnit
        '
        resources.ApplyResources(Me.lblLabelCoreOffsetUnit, "lblLabelCoreOffsetUnit")
        Me.lblLabelCoreOffsetUnit.Name = "lblLabelCoreOffsetUnit"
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
        'frmConnectionHistoryDetail
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblLabelEstimationLossUnit)
        Me.Controls.Add(Me.lblLabelArcCountUnit)
        Me.Controls.Add(Me.lblLabelOffsetUnit)
        Me.Controls.Add(Me.lblLabelCoreOffsetUnit)
        Me.Controls.Add(Me.lblLabelEctLUnit)
        Me.Controls.Add(Me.lblLabelEctRUnit)
        Me.Controls.Add(Me.lblLabelDeformUnit)
        Me.Controls.Add(Me.lblLabelCutRUnit)
        Me.Controls.Add(Me.lblLabelCutLUnit)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblLabelTime)
        Me.Controls.Add(Me.lblEccentricRight)
        Me.Controls.Add(Me.lblAngleRight)
        Me.Controls.Add(Me.lblMemo)
        Me.Controls.Add(Me.lblCoreOffset)
        Me.Controls.Add(Me.lblAngleLeft)
        Me.Controls.Add(Me.lblAlign)
        Me.Controls.Add(Me.lblDeform)
        Me.Controls.Add(Me.lblEccentricLeft)
        Me.Controls.Add(Me.lblLoss)
        Me.Controls.Add(Me.lblSpliceType)
        Me.Controls.Add(Me.lblArcCount)
        Me.Controls.Add(Me.lblAdjustType)
        Me.Controls.Add(Me.lblLabelMemo)
        Me.Controls.Add(Me.lblLabelCoreOffset)
        Me.Controls.Add(Me.lblLabelEstimationLoss)
        Me.Controls.Add(Me.lblLabelEctL)
        Me.Controls.Add(Me.lblLabelDeform)
        Me.Controls.Add(Me.lblLabelOffset)
        Me.Controls.Add(Me.lblLabelCutR)
        Me.Controls.Add(Me.lblLabelCutL)
        Me.Controls.Add(Me.lblLabelFiber)
        Me.Controls.Add(Me.lblLabelArcCount)
        Me.Controls.Add(Me.lblLabelAlignMethod)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblLabelDate)
        Me.Controls.Add(Me.lblLabelEctR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionHistoryDetail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLabelDate As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblLabelAlignMethod As System.Windows.Forms.Label
    Friend WithEvents lblLabelArcCount As System.Windows.Forms.Label
    Friend WithEvents lblLabelFiber As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutL As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutR As System.Windows.Forms.Label
    Friend WithEvents lblLabelOffset As System.Windows.Forms.Label
    Friend WithEvents lblLabelDeform As System.Windows.Forms.Label
    Friend WithEvents lblLabelEctL As System.Windows.Forms.Label
    Friend WithEvents lblLabelEctR As System.Windows.Forms.Label
    Friend WithEvents lblLabelEstimationLoss As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreOffset As System.Windows.Forms.Label
    Friend WithEvents lblLabelMemo As System.Windows.Forms.Label
    Friend WithEvents lblAdjustType As System.Windows.Forms.Label
    Friend WithEvents lblArcCount As System.Windows.Forms.Label
    Friend WithEvents lblSpliceType As System.Windows.Forms.Label
    Friend WithEvents lblLoss As System.Windows.Forms.Label
    Friend WithEvents lblEccentricLeft As System.Windows.Forms.Label
    Friend WithEvents lblDeform As System.Windows.Forms.Label
    Friend WithEvents lblAlign As System.Windows.Forms.Label
    Friend WithEvents lblAngleLeft As System.Windows.Forms.Label
    Friend WithEvents lblCoreOffset As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblAngleRight As System.Windows.Forms.Label
    Friend WithEvents lblEccentricRight As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblLabelTime As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutLUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelCutRUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelDeformUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelEctRUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelEctLUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreOffsetUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelOffsetUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelArcCountUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelEstimationLossUnit As System.Windows.Forms.Label
End Class
