' Marks cells of a settings grid as read only, greys them and sets their tooltips, one column at a
' time, using the key text in column 0 of each row. setDataReadOnlyPlus uses one rule set when
' isMgrLogin is true and a stricter one otherwise. Within each set, a column whose row-0 number is
' at most HEATER_ID_NAME_MAX follows the heater rules; other columns follow rules chosen by
' comparing their row-3 value with ALIGN_METHOD_ATTN. Editable rows get a min/max tooltip,
' not-changeable rows are greyed, and unused rows also have their value replaced by NOT_USE_STR.
' Both branches finish by calling setDataReadOnlyPlus_2ndArc_AddArc with the same grid and addCol,
' so that call sees the cell states set here.
Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "プロパティ"
    ''' <summary>
    ''' プロパティのデータセットを基にデータグリッドを構成する
    ''' </summary>
    ''' <param name="dgv">対象のデータグリッド</param>
    ''' <remarks></remarks>
    Private Sub setDataReadOnlyPlus(dgv As DataGridView, Optional addCol As Integer = -1)
        ' isMgrLogin selects between two full copies of the column loop that differ only in which
        ' keys are editable, not changeable or unused. A row whose key matches no Case in the
        ' active branch keeps whatever state it already had.
        If (isMgrLogin) Then
            'トレアド用
            For Each x As DataGridViewColumn In dgv.Columns
                ' Columns 0 to 3 are skipped in both modes. Column 0 holds the row keys that every
                ' Select Case below reads, so it must stay untouched.
                If x.Index <= 3 Then
                Else
                    '指定列だけ処理
                    If addCol > 0 Then
                        ' With the default addCol of -1 (or 0), every column from 4 onward is
                        ' processed. With addCol = 5, column 4 is skipped here, column 5 is
                        ' processed and columns 6 and up are skipped. With addCol = 2, every
                        ' column above 3 fails this test, so nothing is changed.
                        If x.Index <> addCol Then
                            Continue For
                        End If
                    End If
                    ' Row 0 of each processed column must hold integer text. CInt throws on
                    ' non-numeric text and a Nothing value fails at ToString, and either one
                    ' aborts the method before the later columns and the final 2ndArc call run.
                    Dim value As Integer = CInt(dgv.Item(x.Index, 0).Value.ToString())
                    ' A row-0 value equal to HEATER_ID_NAME_MAX still takes the heater rules, and
                    ' a value one higher takes the common rules below.
                    If value <= HEATER_ID_NAME_MAX Then
                        'ヒータ
                        For Each xbase As DataGridViewRow In dgv.Rows
                            ' Only the column-0 key decides how a row is treated. This method
                            ' never sets ReadOnly back to False, so calling it again on the same
                            ' grid can add restrictions but never lift them.
                            Select Case dgv.Item(0, xbase.Index).Value.ToString()
                                ' Select Case runs only the first Case that matches.
                                ' CLEANING_ARC_TIME and REARC_TIME therefore stop here with an
                                ' editable min/max tooltip, even though they are also listed in
                                ' the unused group below. The tooltip reads the MIN label, a colon
                                ' and the row's SP_MIN_VALUE_COL_NUM cell, then a space, the MAX
                                ' label, a colon and the SP_MAX_VALUE_COL_NUM cell.
                                Case CLEANING_ARC_TIME, REARC_TIME,
                                     CLEAVE_ANGLE_LIMIT,
                                     EST_LOSS_LIMIT
                                    'ツールチップ
                                    dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & xbase.Cells(SP_MIN_VALUE_COL_NUM).Value.ToString() & " " &
                                                                            My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & xbase.Cells(SP_MAX_VALUE_COL_NUM).Value.ToString()
                                ' FIBER_DETECTION has an empty Case here, so its heater cell keeps
                                ' its current editability, colour and tooltip.
                                Case FIBER_DETECTION
                                Case PROGRAM_NUMBER,
                                     NAME_NAME,
                                     TEMPLATE,
                                     ALIGN_METHOD,
                                     AUTO_POWER,
                                     ARC_POWER,
                                     GAPSET_POSITION,
                                     ARC_TIME,
                                     CORE_ANGLE_LIMIT
                                    '設定不可

                                    Dim xdgv As DataGridViewCell = dgv(x.Index, xbase.Index)
                                    ' ReadOnly is what blocks editing in the grid; the gray colour
                                    ' and the NOT_CHANGE tooltip only show that state to the user.
                                    xdgv.ReadOnly = True
                                    xdgv.Style.ForeColor = Color.Gray
                                    xdgv.ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                ' CLEANING_ARC_TIME and REARC_TIME never reach this Case because
                                ' the first Case already matched them; every other key listed here
                                ' is treated as unused.
                                Case PREFUSION_TIME,
                                     CLEANING_ARC_TIME, REARC_TIME, GAP, OVERLAP,
                                     SPLICE_METHOD, FIBER_PULLING,
                                     FIBER_PULLING_START, FIBER_PULLING_LENGTH, LOSS_ESTIMATION_MODE,
                                     MFD_L, MFD_R, WAVELENGTH, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF,
                                     TARGET_LOSS, ATTN_COEF
                                    '未使用

                                    Dim xdgv As DataGridViewCell = dgv(x.Index, xbase.Index)
                                    xdgv.ReadOnly = True
                                    xdgv.Style.ForeColor = Color.Gray
                                    ' The cell's stored value is overwritten, so any code that
                                    ' reads this cell afterwards gets NOT_USE_STR instead of the
                                    ' loaded setting.
                                    xdgv.Value = NOT_USE_STR
                                    xdgv.ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                            End Select
                        Next xbase
                    Else
                        '共通
                        Dim value1 As String = dgv(x.Index, 3).Value.ToString()
                        ' Rows 3 and 13 are read by fixed index, so this branch needs at least 14
                        ' rows. Row 3 is compared with ALIGN_METHOD_ATTN and row 13 with
                        ' SPLICE_METHOD_QUICK. value2 is read even when the ATTN branch is taken,
                        ' where it is not used.
                        Dim value2 As String = dgv(x.Index, 13).Value.ToString()

                        ' When the align method is not ATTN, most arc and loss-estimation rows
                        ' stay editable, and TARGET_LOSS and ATTN_COEF are marked unused.
                        If value1 <> ALIGN_METHOD_ATTN Then
                            For Each xbase As DataGridViewRow In dgv.Rows
                                Select Case dgv.Item(0, xbase.Index).Value.ToString()
                                    ' The name tooltip shows the length limit SPLICE_ID_NAME_MAX,
                                    ' not the min/max cells. It starts with a space, and the name
                                    ' cell stays editable.
                                    Case NAME_NAME
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ToolTipText = " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & SPLICE_ID_NAME_MAX.ToString() & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                                    ' Each key listed here gets the min/max tooltip built from its
                                    ' own row, and editing stays allowed. For example, with 10 in
                                    ' the min cell and 300 in the max cell, the tooltip is the MIN
                                    ' label ":10 " followed by the MAX label ":300".
                                    Case ALIGN_METHOD, AUTO_POWER, ARC_TIME, PREFUSION_TIME, GAP, OVERLAP, ARC_POWER, GAPSET_POSITION,
                                         CLEANING_ARC_TIME, REARC_TIME,
                                         FIBER_DETECTION,
                                         CLEAVE_ANGLE_LIMIT, EST_LOSS_LIMIT,
                                         FIBER_PULLING, FIBER_PULLING_START, FIBER_PULLING_LENGTH, LOSS_ESTIMATION_MODE, MFD_L, MFD_R,
                                         WAVELENGTH, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & xbase.Cells(SP_MIN_VALUE_COL_NUM).Value.ToString() & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & xbase.Cells(SP_MAX_VALUE_COL_NUM).Value.ToString()
                                    ' PROGRAM_NUMBER, TEMPLATE and CORE_ANGLE_LIMIT are fixed for
                                    ' common columns in this mode.
                                    Case PROGRAM_NUMBER, TEMPLATE,
                                     CORE_ANGLE_LIMIT
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                    Case SPLICE_METHOD
                                        ' SPLICE_METHOD is locked only when row 13 equals
                                        ' SPLICE_METHOD_QUICK. Otherwise the cell is left as it
                                        ' is, without a min/max tooltip.
                                        If value2 = SPLICE_METHOD_QUICK Then
                                            'ツールチップ
                                            dgv(x.Index, xbase.Index).ReadOnly = True
                                            dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                            dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                        End If
                                    ' These two keys are unused outside ATTN alignment; the ATTN
                                    ' branch below makes them editable instead.
                                    Case TARGET_LOSS, ATTN_COEF
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).Value = NOT_USE_STR
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                                End Select
                            Next xbase
                        Else
                            ' With ATTN alignment, the arc-time, gap, overlap and loss-coefficient
                            ' rows become unused, and TARGET_LOSS and ATTN_COEF become editable.
                            For Each xbase As DataGridViewRow In dgv.Rows
                                Select Case dgv.Item(0, xbase.Index).Value.ToString()
                                    Case NAME_NAME
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ToolTipText = " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & SPLICE_ID_NAME_MAX.ToString() & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                                    Case AUTO_POWER, ARC_POWER, GAPSET_POSITION, CLEANING_ARC_TIME, REARC_TIME,
                                         FIBER_DETECTION,
                                         CLEAVE_ANGLE_LIMIT, FIBER_PULLING, FIBER_PULLING_START, FIBER_PULLING_LENGTH, LOSS_ESTIMATION_MODE, MFD_L, MFD_R,
                                         TARGET_LOSS, ATTN_COEF
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & xbase.Cells(SP_MIN_VALUE_COL_NUM).Value.ToString() & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & xbase.Cells(SP_MAX_VALUE_COL_NUM).Value.ToString()
                                    ' ALIGN_METHOD is locked here, so the row-3 value that chose
                                    ' the ATTN rules cannot be edited in this grid.
                                    Case PROGRAM_NUMBER, TEMPLATE,
                                         ALIGN_METHOD
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                    ' SPLICE_METHOD is always unused under ATTN, whatever row 13
                                    ' holds.
                                    Case ARC_TIME, PREFUSION_TIME, GAP, OVERLAP,
                                         CORE_ANGLE_LIMIT,
                                         EST_LOSS_LIMIT,
                                         SPLICE_METHOD, WAVELENGTH, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).Value = NOT_USE_STR
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                                End Select
                            Next xbase
                        End If 'If value1 <> ALIGN_METHOD_ATTN Then
                    End If 'If value <= HEATER_ID_NAME_MAX Then
                End If
            Next
        Else
            'カスタマーサービス
            For Each x As DataGridViewColumn In dgv.Columns
                ' Customer-service mode skips the same leading columns and honours addCol the same
                ' way as the branch above.
                If x.Index <= 3 Then
                Else
                    '指定列だけ処理
                    If addCol > 0 Then
                        If x.Index <> addCol Then
                            Continue For
                        End If
                    End If
                    ' Same precondition as in the other mode: row 0 must hold integer text, or the
                    ' whole method stops here.
                    Dim value As Integer = CInt(dgv.Item(x.Index, 0).Value.ToString())
                    ' Both Cases in this heater branch lock their rows, so in this mode no listed
                    ' heater row stays editable and none gets a min/max tooltip.
                    If value <= HEATER_ID_NAME_MAX Then
                        'ヒータ
                        For Each xbase As DataGridViewRow In dgv.Rows
                            Select Case dgv.Item(0, xbase.Index).Value.ToString()
                                ' CLEANING_ARC_TIME and REARC_TIME also appear in the unused Case
                                ' below, but this first match wins. They are greyed as not
                                ' changeable and keep their value rather than being replaced by
                                ' NOT_USE_STR.
                                Case PROGRAM_NUMBER,
                                     NAME_NAME,
                                     TEMPLATE,
                                     ALIGN_METHOD,
                                     AUTO_POWER,
                                     ARC_TIME,
                                     ARC_POWER,
                                     GAPSET_POSITION,
                                     CLEANING_ARC_TIME,
                                     REARC_TIME,
                                     FIBER_DETECTION,
                                     CLEAVE_ANGLE_LIMIT,
                                     EST_LOSS_LIMIT,
                                     CORE_ANGLE_LIMIT
                                    '設定不可

                                    Dim xdgv As DataGridViewCell = dgv(x.Index, xbase.Index)
                                    xdgv.ReadOnly = True
                                    xdgv.Style.ForeColor = Color.Gray
                                    xdgv.ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                ' Only the keys not already caught above are replaced by
                                ' NOT_USE_STR here.
                                Case PREFUSION_TIME,
                                     CLEANING_ARC_TIME, REARC_TIME, GAP, OVERLAP,
                                     SPLICE_METHOD, FIBER_PULLING,
                                     FIBER_PULLING_START, FIBER_PULLING_LENGTH, LOSS_ESTIMATION_MODE,
                                     MFD_L, MFD_R, WAVELENGTH, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF,
                                     TARGET_LOSS, ATTN_COEF
                                    '未使用

                                    Dim xdgv As DataGridViewCell = dgv(x.Index, xbase.Index)
                                    xdgv.ReadOnly = True
                                    xdgv.Style.ForeColor = Color.Gray
                                    ' Overwriting the value means the loaded setting is no longer
                                    ' visible in this cell.
                                    xdgv.Value = NOT_USE_STR
                                    xdgv.ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                            End Select
                        Next xbase
                    Else
                        '共通
                        Dim value1 As String = dgv(x.Index, 3).Value.ToString()

                        ' Only row 3 is read in this mode. SPLICE_METHOD is locked no matter what
                        ' splice method row 13 holds.
                        If value1 <> ALIGN_METHOD_ATTN Then
                            For Each xbase As DataGridViewRow In dgv.Rows
                                Select Case dgv.Item(0, xbase.Index).Value.ToString()
                                    ' Only these six rows stay editable for common columns without
                                    ' ATTN alignment; each shows its min/max range as a tooltip.
                                    Case ARC_TIME, PREFUSION_TIME, GAP, OVERLAP,
                                         ARC_POWER, GAPSET_POSITION
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & xbase.Cells(SP_MIN_VALUE_COL_NUM).Value.ToString() & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & xbase.Cells(SP_MAX_VALUE_COL_NUM).Value.ToString()
                                    ' Name, alignment, loss-estimation and wavelength rows are
                                    ' locked here, although the manager mode leaves them editable.
                                    Case PROGRAM_NUMBER, NAME_NAME,
                                         ALIGN_METHOD,
                                         AUTO_POWER, TEMPLATE,
                                         CLEANING_ARC_TIME,
                                         REARC_TIME,
                                         SPLICE_METHOD,
                                         FIBER_DETECTION,
                                         CLEAVE_ANGLE_LIMIT,
                                         EST_LOSS_LIMIT,
                                         CORE_ANGLE_LIMIT,
                                         LOSS_ESTIMATION_MODE,
                                         MFD_L, MFD_R, WAVELENGTH
                                        '設定不可
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                    ' Fiber pulling and the loss coefficients are blanked with
                                    ' NOT_USE_STR in this mode.
                                    Case FIBER_PULLING, FIBER_PULLING_START, FIBER_PULLING_LENGTH, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF,
                                         TARGET_LOSS, ATTN_COEF
                                        '未使用
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).Value = NOT_USE_STR
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                                End Select
                            Next xbase
                        Else
                            ' Under ATTN alignment in customer-service mode, only four rows remain
                            ' editable.
                            For Each xbase As DataGridViewRow In dgv.Rows
                                Select Case dgv.Item(0, xbase.Index).Value.ToString()
                                    ' ARC_POWER and GAPSET_POSITION stay editable in both
                                    ' alignment cases; TARGET_LOSS and ATTN_COEF are editable only
                                    ' under ATTN.
                                    Case ARC_POWER, GAPSET_POSITION,
                                         TARGET_LOSS, ATTN_COEF
                                        'ツールチップ
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & xbase.Cells(SP_MIN_VALUE_COL_NUM).Value.ToString() & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & xbase.Cells(SP_MAX_VALUE_COL_NUM).Value.ToString()
                                    ' ALIGN_METHOD is locked, so the ATTN choice that selected
                                    ' this branch cannot be changed from this grid.
                                    Case PROGRAM_NUMBER, NAME_NAME,
                                         AUTO_POWER, TEMPLATE,
                                         ALIGN_METHOD,
                                         CLEANING_ARC_TIME, REARC_TIME,
                                         FIBER_DETECTION,
                                         CLEAVE_ANGLE_LIMIT,
                                         FIBER_PULLING, FIBER_PULLING_START, FIBER_PULLING_LENGTH,
                                         LOSS_ESTIMATION_MODE,
                                         MFD_L, MFD_R
                                        '設定不可
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                                    ' Rows that are editable without ATTN, such as ARC_TIME,
                                    ' PREFUSION_TIME, GAP and OVERLAP, become unused here, and
                                    ' their values are replaced with NOT_USE_STR.
                                    Case ARC_TIME, PREFUSION_TIME,
                                         GAP, OVERLAP,
                                         CORE_ANGLE_LIMIT, EST_LOSS_LIMIT,
                                         SPLICE_METHOD, WAVELENGTH, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF
                                        '未使用
                                        dgv(x.Index, xbase.Index).ReadOnly = True
                                        dgv(x.Index, xbase.Index).Style.ForeColor = Color.Gray
                                        dgv(x.Index, xbase.Index).Value = NOT_USE_STR
                                        dgv(x.Index, xbase.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                                End Select
                            Next xbase
                        End If 'If value1 <> ALIGN_METHOD_ATTN Then
                    End If 'If value <= HEATER_ID_NAME_MAX Then
                End If
            Next
        End If
        ''' <summary>
        ''' プロパティのデータセットを基にデータグリッドを構成する_2ndArcプロパティ追加時対応
        ''' </summary>
        ''' <param name="dgv">対象のデータグリッド</param>
        ''' <remarks></remarks>
        Call setDataReadOnlyPlus_2ndArc_AddArc(dgv, addCol, "")

    End Sub
#End Region

End Class
