''' <summary>
''' 前回融着データ詳細のフォーム
''' </summary>
Public Class frmConnectionHistoryDetail
    ''' <summary>
    ''' InitializeComponent must run first, because it creates the labels that the lines below fill
    ''' in.
    ''' </summary>
    Sub New()

        InitializeComponent()

        ' setDisplayInfo appends the data number to this title, so the text set here is the base
        ' caption.
        Me.Text = My.Resources.Resources.SPLICEDATA_FRM_DETAIL

        ' Each caption label is paired with a unit label, and several unit labels share one
        ' resource. Cut angles and deform use degrees, while offset, eccentricity and core offset
        ' use micrometres.
        Me.lblLabelCutL.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_CUT_L
        Me.lblLabelCutLUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG
        Me.lblLabelCutR.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_CUT_R
        Me.lblLabelCutRUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG
        Me.lblLabelOffset.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_OFFSET
        Me.lblLabelOffsetUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM
        Me.lblLabelDeform.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_DEFORM
        Me.lblLabelDeformUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG
        Me.lblLabelEctL.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_ECT_L
        Me.lblLabelEctLUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM
        Me.lblLabelEctR.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_ECT_R
        Me.lblLabelEctRUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM
        Me.lblLabelCoreOffset.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_CORE_OFFSET
        Me.lblLabelCoreOffsetUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM
        Me.lblLabelArcCount.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_ARC_COUNT
        Me.lblLabelArcCountUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_CNT
        Me.lblLabelEstimationLoss.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_ESTIMATION_LOSS
        Me.lblLabelEstimationLossUnit.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DB
        Me.lblLabelAlignMethod.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_ALIGN_METHOD
        Me.lblLabelFiber.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_FIBER
        Me.lblLabelDate.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_DATE
        Me.lblLabelTime.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_TIME
        Me.lblLabelMemo.Text = My.Resources.Resources.SPLICEDATA_LBL_DETAIL_MEMO

    End Sub

    ''' <summary>
    ''' 前回融着の詳細を設定
    ''' </summary>
    ''' <param name="displayInfo">前回融着</param>
    Public Sub setDisplayInfo(ByVal displayInfo As clsSpliceDataLogic.spliceDataDisplayInfo)
        ' Values are shown as the display info holds them. No formatting or range checks are done
        ' here.
        Me.lblAngleLeft.Text = displayInfo.cutL
        Me.lblAngleRight.Text = displayInfo.cutR
        Me.lblAlign.Text = displayInfo.offset
        Me.lblDeform.Text = displayInfo.deform
        Me.lblEccentricLeft.Text = displayInfo.ectL
        Me.lblEccentricRight.Text = displayInfo.ectR
        Me.lblCoreOffset.Text = displayInfo.coreOffset
        Me.lblArcCount.Text = displayInfo.arcCount
        Me.lblLoss.Text = displayInfo.estimationLoss
        ' A WinForms label can treat "&" as a mnemonic prefix, so it is doubled to show a literal
        ' ampersand. For example, "A&B" becomes "A&&B" and displays as "A&B". alignMethod, fiber
        ' and memo must not be Nothing, or Replace throws.
        Me.lblAdjustType.Text = displayInfo.alignMethod.Replace("&", "&&")
        Me.lblSpliceType.Text = displayInfo.fiber.Replace("&", "&&")
        Me.lblDate.Text = displayInfo.dateString
        Me.lblTime.Text = displayInfo.timeString
        Me.lblMemo.Text = displayInfo.memo.Replace("&", "&&")

        ' Each call appends to the current title. With dataNo "12", the title becomes "<base>
        ' [12]", and a second call would add another bracket, so call this once per form instance.
        Me.Text = Me.Text + " [" + displayInfo.dataNo + "]"

    End Sub

End Class
