' Copies one splice program's settings from a copy-info object into a single column of the
' dgvSpliceProgram grid. The program number decides the column: if the caller's dictionary already
' lists it, that column is overwritten; otherwise a new column is appended, and its header
' continues the "Data n" numbering of the last column. Each grid row is identified by the label
' text in its first cell, and that label is matched against the row constants to pick which field
' goes into the row. The S4C variant fills fewer rows. The Plus variant also writes some
' arc-related values into every column after the fourth. Both variants finish by scrolling the
' grid to its last column.
Partial Public Class uctSplicerSettings
    Inherits uctBase

    '----------------------------------------------------------------------------------------------------
    '   Constant Declaration
    '----------------------------------------------------------------------------------------------------

#Region "Methods... Implements for Copy Data"
    ''' <summary>
    ''' Finds the target column, then walks every grid row and writes the matching Plus field into
    ''' that column. The dictionary values are one below the "col" suffix of the column names, so
    ''' the grid's columns must be named "col" plus a number for the lookup to work.
    ''' </summary>
    Private Sub setCopyDataRowValuePlus(ByVal copyDataInfo As frmAddSpliceProgramPlus.clsCopyDataInfoPlus, _
                              ByVal programNumberList As Dictionary(Of String, Integer), ByVal sCopyHeaderName As String)

        Dim iColmn As Integer = 0
        ' A known program number reuses its column. For example, a dictionary value of 3 targets
        ' the column named "col4", whose existing values are overwritten.
        If programNumberList.ContainsKey(copyDataInfo.sProgramNumberVal) Then
            iColmn = programNumberList(copyDataInfo.sProgramNumberVal) + 1
        Else
            ' An unknown program number gets a new column numbered one past the current column
            ' count. With 5 columns, the new one is named "col6".
            iColmn = dgvSpliceProgram.Columns.Count + 1

            '名前にData　の記載があれば栓
            Dim sHeader As String = dgvSpliceProgram.Columns(dgvSpliceProgram.Columns.Count - 1).HeaderText
            ' The new header is derived from the last column's header. "Data 7" loses its prefix,
            ' gives 7, and becomes "Data 8". A header that is already numeric, such as "12",
            ' becomes "Data 13". Any other header is reused with "Data " removed.
            sHeader = sHeader.Replace("Data ", "")
            If IsNumeric(sHeader) Then
                sHeader = "Data " & (System.Convert.ToInt32(sHeader) + 1).ToString
            End If

            ' The grid is switched to cell selection before the Add because DataGridView rejects
            ' automatically sortable columns while a column-select mode is active, and a new text
            ' column starts out automatically sortable.
            dgvSpliceProgram.ClearSelection()
            dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgvSpliceProgram.Columns.Add("col" & iColmn.ToString, sHeader)
            dgvSpliceProgram.Columns("col" & iColmn.ToString).Width = 150
            ' Turning sorting off keeps header clicks from reordering the labeled rows, since
            ' every row depends on its first-cell label.
            dgvSpliceProgram.Columns("col" & iColmn.ToString).SortMode = DataGridViewColumnSortMode.NotSortable
        End If

        ' Every row's first cell must hold a value, or the ToString call fails. Rows whose label
        ' matches no case are left unchanged.
        For Each row As DataGridViewRow In dgvSpliceProgram.Rows
            Select Case row.Cells(0).Value.ToString
                Case PROGRAM_NUMBER
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sProgramNumberVal
                Case NAME_NAME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sNameNameVal
                Case TEMPLATE
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sTemplateVal
                Case ALIGN_METHOD
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sAlignMethodVal

                Case AUTO_POWER
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sAutoPowerVal
                Case ARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sArcTimeVal
                Case PREFUSION_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sPrefuseTimeVal
                Case GAP
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sGapVal
                Case OVERLAP
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sOverlapVal
                Case ARC_POWER
                    ' Arc power is shown relative to Standard. A value of 0 or more gets an
                    ' explicit plus sign, so "3" becomes "Standard+3". A negative value already
                    ' carries its minus sign, so "-2" becomes "Standard-2". The text must parse as
                    ' an integer, or Convert.ToInt32 throws.
                    If (0 <= System.Convert.ToInt32(copyDataInfo.sArcPowerVal)) Then
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard+" & copyDataInfo.sArcPowerVal
                    Else
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard" & copyDataInfo.sArcPowerVal
                    End If
                    'E5AS---------------------------------------------------------------------------ここから
                Case GAPSET_POSITION
                    ' The gap-set position uses the same signed Standard format as arc power, so
                    ' "0" becomes "Standard+0".
                    If (0 <= System.Convert.ToInt32(copyDataInfo.sGapsetPositionVal)) Then
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard+" & copyDataInfo.sGapsetPositionVal
                    Else
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard" & copyDataInfo.sGapsetPositionVal
                    End If
                Case CLEANING_ARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sCleaningArcTimeVal
                Case REARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sRearcTimeVal

                    'E5AS---------------------------------------------------------------------------ここまで

                Case SPLICE_METHOD
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sSpliceMethodVal

                    'E3S---------------------------------------------------------------------------ここから
                Case FIBER_DETECTION
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sFiberDetectionVal
                    'E3S---------------------------------------------------------------------------ここまで
                Case CLEAVE_ANGLE_LIMIT
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sCleaveAngleLimitVal
                Case CORE_ANGLE_LIMIT
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sCoreAngleLimitVal
                Case EST_LOSS_LIMIT
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sEstLossLimitVal

                Case FIBER_PULLING
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sFiberPullingVal
                Case FIBER_PULLING_START
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sFiberPullingStartVal
                Case FIBER_PULLING_LENGTH
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sFiberPullingLengthVal

                    'E5----------------------------------------------------------------------------ここから
                Case LOSS_ESTIMATION_MODE
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sLossEstimationModeVal
                Case MFD_L
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMFDLVal
                Case MFD_R
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMFDRVal
                Case WAVELENGTH
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sWavelengthVal
                Case MINIMUM_LOSS
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMinimumLossVal
                Case EST_LOSS_COEF
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sEstLossCoefVal
                Case MFD_MISMATCH_COEF
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMFDMismatchCoefVal
                Case TARGET_LOSS
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sTargetLossVal
                Case ATTN_COEF
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sAttnCoefVal
                    'E5----------------------------------------------------------------------------ここまで
                Case SECOND_ARC
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.s2ndArcVal
                Case SECOND_ARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.s2ndArcTimeVal
                Case SECOND_ARC_TIME_ON
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.s2ndArcTimeOnVal
                Case SECOND_ARC_TIME_OFF
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.s2ndArcTimeOffVal
                Case SECOND_ARC_POWER
                    If (0 <= System.Convert.ToInt32(copyDataInfo.s2ndArcPowerVal)) Then
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard+" & copyDataInfo.s2ndArcPowerVal
                    Else
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard" & copyDataInfo.s2ndArcPowerVal
                    End If

                Case SECOND_ARC_WAITING_TIME
                    ' Unlike the cases above, this value is written into every column whose index
                    ' is above 3, not only the target column. In a grid of 6 columns, for example,
                    ' columns 4 and 5 both receive it, and columns 0 to 3 are left as they were.
                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        If col.Index > 3 Then
                            dgvSpliceProgram.Item(col.Index, row.Index).Value = copyDataInfo.s2ndArcWaitingTimeVal
                        End If

                    Next
                Case ADD_ARC_TIME

                    ' The add-arc time is likewise written into every column after the fourth.
                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        If col.Index > 3 Then
                            dgvSpliceProgram.Item(col.Index, row.Index).Value = copyDataInfo.sAddArcTimeVal
                        End If

                    Next
                Case ADD_ARC_TIME_ON
                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        If col.Index > 3 Then
                            dgvSpliceProgram.Item(col.Index, row.Index).Value = copyDataInfo.sAddArcTimeOnVal
                        End If

                    Next
                Case ADD_ARC_TIME_OFF
                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        If col.Index > 3 Then
                            dgvSpliceProgram.Item(col.Index, row.Index).Value = copyDataInfo.sAddArcTimeOffVal
                        End If

                    Next
                Case ADD_ARC_POWER
                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        If col.Index > 3 Then
                            ' The sign in the stored text is stripped and then added back
                            ' explicitly, so the result is the same whether or not the input
                            ' carries a sign. Both "+3" and "3" become "Standard+3", and "-2"
                            ' becomes "Standard-2". This value is also written into every column
                            ' after the fourth.
                            If (0 <= System.Convert.ToInt32(copyDataInfo.sAddArcPowerVal)) Then
                                dgvSpliceProgram.Item(col.Index, row.Index).Value = "Standard+" & copyDataInfo.sAddArcPowerVal.Replace("+", "")
                            Else
                                dgvSpliceProgram.Item(col.Index, row.Index).Value = "Standard-" & copyDataInfo.sAddArcPowerVal.Replace("-", "")
                            End If
                        End If

                    Next
                Case ADD_ARC_WAITING_TIME
                    ' The add-arc waiting time is the last value written into every column after
                    ' the fourth.
                    For Each col As DataGridViewColumn In dgvSpliceProgram.Columns

                        If col.Index > 3 Then
                            dgvSpliceProgram.Item(col.Index, row.Index).Value = copyDataInfo.sAddArcWaitingTimeVal
                        End If

                    Next
            End Select
        Next
        ' The grid always scrolls so its last column comes first in view, even when an existing
        ' column was the one overwritten.
        dgvSpliceProgram.FirstDisplayedScrollingColumnIndex = dgvSpliceProgram.Columns.Count - 1
    End Sub

    ''' <summary>
    ''' Same column selection and header numbering as the Plus variant, but for the S4C copy-info
    ''' type. It covers a smaller set of rows, and every value goes only into the target column.
    ''' </summary>
    Private Sub setCopyDataRowValueS4C(ByVal copyDataInfo As frmAddSpliceProgramS4C.clsCopyDataInfoS4C, _
                                  ByVal programNumberList As Dictionary(Of String, Integer), ByVal sCopyHeaderName As String)

        Dim iColmn As Integer = 0
        ' As in the Plus variant, an existing program number maps to the column whose "col" suffix
        ' is one above the dictionary value.
        If programNumberList.ContainsKey(copyDataInfo.sProgramNumberVal) Then
            iColmn = programNumberList(copyDataInfo.sProgramNumberVal) + 1
        Else
            ' A new column number is one past the column count, so the name cannot clash with a
            ' column that was added earlier in the same way.
            iColmn = dgvSpliceProgram.Columns.Count + 1

            '名前にData　の記載があれば栓
            Dim sHeader As String = dgvSpliceProgram.Columns(dgvSpliceProgram.Columns.Count - 1).HeaderText
            ' "Data 4" in the last header becomes "Data 5". A non-numeric remainder is used as the
            ' header without its "Data " prefix.
            sHeader = sHeader.Replace("Data ", "")
            If IsNumeric(sHeader) Then
                sHeader = "Data " & (System.Convert.ToInt32(sHeader) + 1).ToString
            End If

            ' Cell selection is set before the Add for the same reason as in the Plus variant:
            ' column-select modes reject the automatically sortable new column.
            dgvSpliceProgram.ClearSelection()
            dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgvSpliceProgram.Columns.Add("col" & iColmn.ToString, sHeader)
            dgvSpliceProgram.Columns("col" & iColmn.ToString).Width = 150
            dgvSpliceProgram.Columns("col" & iColmn.ToString).SortMode = DataGridViewColumnSortMode.NotSortable
        End If

        For Each row As DataGridViewRow In dgvSpliceProgram.Rows
            ' Labels that are handled only by the Plus variant, such as the auto power and align
            ' method rows, keep their existing cell values here.
            Select Case row.Cells(0).Value.ToString
                Case PROGRAM_NUMBER
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sProgramNumberVal
                Case NAME_NAME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sNameNameVal
                Case TEMPLATE
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sTemplateVal
                Case ARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sArcTimeVal
                Case PREFUSION_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sPrefuseTimeVal
                Case GAP
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sGapVal
                Case OVERLAP
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sOverlapVal
                Case ARC_POWER
                    ' Non-negative values get "Standard+" and negative ones keep their own minus
                    ' sign. So "1" becomes "Standard+1", and "-1" becomes "Standard-1".
                    If (0 <= System.Convert.ToInt32(copyDataInfo.sArcPowerVal)) Then
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard+" & copyDataInfo.sArcPowerVal
                    Else
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard" & copyDataInfo.sArcPowerVal
                    End If

                    'E5AS---------------------------------------------------------------------------ここから
                Case GAPSET_POSITION
                    ' The gap-set position follows the same signed Standard format as arc power.
                    If (0 <= System.Convert.ToInt32(copyDataInfo.sGapsetPositionVal)) Then
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard+" & copyDataInfo.sGapsetPositionVal
                    Else
                        dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = "Standard" & copyDataInfo.sGapsetPositionVal
                    End If
                Case CLEANING_ARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sCleaningArcTimeVal
                Case REARC_TIME
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sRearcTimeVal
                    'E5AS---------------------------------------------------------------------------ここまで

                    'E3S---------------------------------------------------------------------------ここから
                Case CLEAVE_ANGLE_LIMIT
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sCleaveAngleLimitVal
                    'E3S---------------------------------------------------------------------------ここまで

                Case EST_LOSS_LIMIT
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sEstLossLimitVal

                Case FIBER_PULLING
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sFiberPullingVal


                    'E5----------------------------------------------------------------------------ここから
                Case MFD_L
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMFDLVal
                Case MFD_R
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMFDRVal
                Case WAVELENGTH
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sWavelengthVal
                Case MINIMUM_LOSS
                    dgvSpliceProgram.Item("col" & iColmn.ToString, row.Index).Value = copyDataInfo.sMinimumLossVal
            End Select
        Next
        ' The grid scrolls to the last column, so a newly appended program is the first one in
        ' view.
        dgvSpliceProgram.FirstDisplayedScrollingColumnIndex = dgvSpliceProgram.Columns.Count - 1
    End Sub
#End Region

End Class
