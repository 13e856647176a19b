''' <summary>
''' Detail dialog for one splice record. The constructor builds the designer controls, then fills
''' the caption and the fixed captions and unit labels from localized resources. setDisplayInfo then
''' copies the fields of a spliceDataDisplayInfoForPlus into the value labels. The constructor sets
''' only fixed text, so setDisplayInfo must be called before showing, or the value labels keep
''' whatever text they had.
''' </summary>
Public Class frmConnectionHistoryDetailZ1CPlus

    ''' ------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' ------------------------------------------------------------------
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Must come after InitializeComponent, because the labels exist only once that call has
        ' created them.
        Me.Text = My.Resources.SPLICEDATA_FRM_DETAIL

        lblLabelCutL.Text = My.Resources.SPLICEDATA_LBL_DETAIL_CUT_L
        ' The left and right cut angles share one degree-unit resource, so editing it changes both
        ' units.
        lblLabelCutLUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG
        lblLabelCutR.Text = My.Resources.SPLICEDATA_LBL_DETAIL_CUT_R
        lblLabelCutRUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DEG
        lblLabelOffset.Text = My.Resources.SPLICEDATA_LBL_DETAIL_OFFSET
        lblLabelOffsetUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_UM
        lblLabelArcCount.Text = My.Resources.SPLICEDATA_LBL_DETAIL_ARC_COUNT
        lblLabelArcCountUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_CNT
        lblLabelEstimationLoss.Text = My.Resources.SPLICEDATA_LBL_DETAIL_ESTIMATION_LOSS
        lblLabelEstimationLossUnit.Text = My.Resources.SPLICEDATA_LBL_DETAIL_UNIT_DB
        lblLabelFiber.Text = My.Resources.SPLICEDATA_LBL_DETAIL_FIBER
        lblLabelDate.Text = My.Resources.SPLICEDATA_LBL_DETAIL_DATE
        lblLabelTime.Text = My.Resources.SPLICEDATA_LBL_DETAIL_TIME
        lblLabelMemo.Text = My.Resources.SPLICEDATA_LBL_DETAIL_MEMO

    End Sub

    ''' -------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 接続データの詳細情報表示項目　設定
    ''' </summary>
    ''' <param name="displayInfo">詳細情報</param>
    ''' -------------------------------------------------------------------------------------------------------------------
    Public Sub setDisplayInfo(ByVal displayInfo As clsSpliceDataLogic.spliceDataDisplayInfoForPlus)

        ' Values are shown as given, with no formatting here; units come from the separate unit
        ' labels set in the constructor.
        lblAngleLeft.Text = displayInfo.cleave_angle_left         ' 切り角度L
        lblAngleRight.Text = displayInfo.cleave_angle_right       ' 切り角度R
        lblAlign.Text = displayInfo.fiber_offset      ' オフセット
        lblArcCount.Text = displayInfo.arc_count    ' アーク放電回数
        lblLoss.Text = displayInfo.estimated_loss        ' 推定損失
        ' This value sits under the fiber caption but takes the record's name field.
        lblSpliceType.Text = displayInfo.name              ' 融着タイプ
        ' Date and time arrive as separate preformatted strings and are shown unchanged.
        lblDate.Text = displayInfo.dateString                 ' 日付
        lblTime.Text = displayInfo.timeString                 ' 時刻
        lblMemo.Text = displayInfo.memo                     ' メモ

    End Sub

End Class
