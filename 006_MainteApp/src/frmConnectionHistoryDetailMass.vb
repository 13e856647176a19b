''' <summary>
''' Shows the splice detail of one multi-fiber record in a read-only form. The constructor fills the
''' grid column headers and caption labels from localized resources. setDisplayInfo then adds one
''' grid row per fiber, puts the data number in the window title, and shows the left/right irregular
''' values only when there is more than one fiber. Each call adds rows and a title suffix without
''' clearing the previous ones, so it should be called once per form.
''' </summary>
Public Class frmConnectionHistoryDetailMass
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        dgvSpliceDataMass.Columns("clmNo").HeaderText = ""
        dgvSpliceDataMass.Columns("clmOffset").HeaderText = My.Resources.SPLICEDATA_DGV_DETAIL_OFFSET
        dgvSpliceDataMass.Columns("clmCutL").HeaderText = My.Resources.SPLICEDATA_DGV_DETAIL_CUT_L
        dgvSpliceDataMass.Columns("clmCutR").HeaderText = My.Resources.SPLICEDATA_DGV_DETAIL_CUT_R
        dgvSpliceDataMass.Columns("clmGap").HeaderText = My.Resources.SPLICEDATA_DGV_DETAIL_GAP
        dgvSpliceDataMass.Columns("clmLoss").HeaderText = My.Resources.SPLICEDATA_DGV_DETAIL_LOSS

        lblLabelFiber.Text = My.Resources.SPLICEDATA_LBL_DETAIL_FIBER
        lblLabelIrregular.Text = My.Resources.SPLICEDATA_LBL_DETAIL_IRREGULAR
        lblLabelL.Text = My.Resources.SPLICEDATA_LBL_DETAIL_L
        lblLabelR.Text = My.Resources.SPLICEDATA_LBL_DETAIL_R
        lblLabelDataNo.Text = My.Resources.SPLICEDATA_LBL_DETAIL_DATA_NO
        lblLabelDate.Text = My.Resources.SPLICEDATA_LBL_DETAIL_DATE
        lblLabelMemo.Text = My.Resources.SPLICEDATA_LBL_DETAIL_MEMO

    End Sub

    ''' <summary>
    ''' ラベルに表示する内容をフォームにセットする。
    ''' </summary>
    ''' <param name="displayInfo">スプライススプライスデータ情報（マス）クラスフォーム用</param>
    Public Sub setDisplayInfo(ByVal displayInfo As clsSpliceDataLogic.spliceDataDisplayInfoForMass)
        ' Reads the first fiberNum entries of fiberLossList, so the list must hold at least that
        ' many; a fiberNum of 0 adds no rows.
        For i As Integer = 0 To displayInfo.fiberNum - 1
            dgvSpliceDataMass.Rows.Add(displayInfo.fiberLossList(i).index, _
                                       displayInfo.fiberLossList(i).offset, _
                                       displayInfo.fiberLossList(i).cutL, _
                                       displayInfo.fiberLossList(i).cutR, _
                                       displayInfo.fiberLossList(i).gap, _
                                       displayInfo.fiberLossList(i).loss)
        Next
        ' Called after the loop so that every added row is passed to it.
        fitRowsToFont(dgvSpliceDataMass)
        ' Appends to the current title, so a title of "Detail" with dataNo 12 becomes "Detail
        ' [12]".
        Text = Text & " [" & displayInfo.dataNo & "]"
        lblIrregularL.Text = displayInfo.irregularLeft
        lblIrregularR.Text = displayInfo.irregularRight
        ' The irregular values and their captions are hidden only for exactly one fiber; any other
        ' count, including 0, shows them.
        If displayInfo.fiberNum = 1 Then
            lblIrregularL.Visible = False
            lblIrregularR.Visible = False
            lblLabelIrregular.Visible = False
            lblLabelL.Visible = False
            lblLabelR.Visible = False
        Else
            lblIrregularL.Visible = True
            lblIrregularR.Visible = True
            lblLabelIrregular.Visible = True
            lblLabelL.Visible = True
            lblLabelR.Visible = True
        End If
        ' Doubling "&" stops the label from treating it as a mnemonic marker, so "A&B" displays as
        ' written.
        lblSpliceName.Text = displayInfo.fiber.Replace("&", "&&")
        lblDataNo.Text = displayInfo.dataNo
        lblDate.Text = displayInfo.dateString
        lblTime.Text = displayInfo.timeString
        lblMemo.Text = displayInfo.memo.Replace("&", "&&")
    End Sub
End Class
