' Builds a copy of a splice program from the grid column the user selected and shows it in a
' frmAddSpliceProgramZ2C dialog for editing. In the grid, each row is one parameter, column 2
' holds its minimum, column 3 its maximum, and the last column is used as the highest existing
' program. The source column's values and limits are read into the dialog's copyDataInfo. Some
' hidden values are queried from the device through getCommandValue instead. On OK,
' spliceProgramAddProcess stores the copy, setCopyDataRowValue writes it back into the grid, and
' the last column is reformatted as an editable spliced-program column.
Imports System.Windows.Forms

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase


    ''' <summary>
    ''' [SPM]スプライスプログラムコピー処理
    ''' </summary>
    Private Sub spliceProgramCopyProcess(ByVal dgv As DataGridView)

        ' Grid column the copy is taken from; it comes from the first selected cell, so at least
        ' one cell must be selected or SelectedCells(0) throws.
        Dim copyFromColumn As Integer
        Dim dlgCopySpliceProgram As frmAddSpliceProgramZ2C
        ' Stays empty unless the selected column is editable; the empty value later cancels the
        ' whole copy before any dialog is shown.
        Dim copyFromProgramNumber As String = ""
        ' Receives the name of the selected column and is passed to setCopyDataRowValue after the
        ' dialog is confirmed.
        Dim copyToColumnName As String = ""
        ' Lowest program number a copy may take; it is also the floor for the proposed new number.
        Dim programNumberMin As Integer
        ' Filled from row 0 and shared by the dialog and setCopyDataRowValue, so both see the same
        ' program-number list.
        Dim cmbProgramNumberListInfo As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

        '-----------------------------------------------------------------------

        dlgCopySpliceProgram = New frmAddSpliceProgramZ2C(Me)
        ' The dialog is created before the read-only check, so every exit path below must dispose
        ' it.
        copyFromColumn = dgv.SelectedCells(0).ColumnIndex
        programNumberMin = SPLICE_USER_PGNUM
        ' Read-only columns are not copied, so copyDataInfo stays unfilled and the method returns
        ' at the empty-number check.
        If dgv.Columns(copyFromColumn).ReadOnly = False Then
            copyToColumnName = dgv.Columns(copyFromColumn).Name

            ' Display flags and name tables are handed to the dialog first, so it shows the same
            ' optional rows the grid does.
            dlgCopySpliceProgram.is2ndArcDisp = is2ndArcDisp
            dlgCopySpliceProgram.isAlignMethodDisp = isAlignMethodDisp
            dlgCopySpliceProgram.isCoreDisp = isCoreDisp
            dlgCopySpliceProgram.isFiberDetectionDisp = isFiberDetectionDisp
            dlgCopySpliceProgram.splcie_name_ATTN = splcie_name_ATTN
            dlgCopySpliceProgram.splcie_name_AIAS = splcie_name_AIAS
            dlgCopySpliceProgram.cmbChangeSpliceTmplateList = cmbChangeSpliceTmplateList
            ' Row 0 of the source column must hold an integer program number, or CInt throws here.
            dlgCopySpliceProgram.copy_program_number = CInt(dgv.Item(copyFromColumn, 0).Value)
            'Mod 2021/02/17 UofsettingSPMから移植(韓国仕向け機能対応) -S
            dlgCopySpliceProgram.isSupportFsmaVer250t72Cz2C = frm.isSupportFsmaVer250t72Cz2C
            'Mod 2021/02/17 UofsettingSPMから移植(韓国仕向け機能対応) -E

            With dlgCopySpliceProgram.copyDataInfo
                ' Work strings hold raw device replies for parameters the grid shows as
                ' placeholders while a feature is OFF.
                Dim intSwork As Integer
                Dim strWorkFiberPullingStart As String
                Dim strWorkFiberPullingLength As String
                Dim strWorkFiberPullingSpeed As String
                Dim str2ndArcTime As String
                Dim str2ndArcTimeOn As String
                Dim str2ndArcTimeOff As String
                Dim str2ndArcPower As String
                Dim str2ndArcWaitingTime As String
                Dim strWork As String
                ' Row order matters only for row 0, which sets copyFromProgramNumber before the
                ' device queries in rows 18–20 and 40–43 use it. Each row copies its value from
                ' the source column and its limits from columns 3 and 2.
                For i As Integer = 0 To dgv.RowCount - 1
                    Select Case i
                        Case 0 ' プログラム番号
                            ' The list is kept in the local variable and also given to the dialog,
                            ' because the dialog closes before setCopyDataRowValue needs it.
                            cmbProgramNumberListInfo = getProgramNumberList(dgv.Rows(i))
                            .programNumberList = cmbProgramNumberListInfo
                            ' The program-number maximum is read from column 3 of row 0, like
                            ' every other row's maximum.
                            .nProgramNumberMax = Convert.ToInt32(dgv.Item(3, i).Value)
                            .nProgramNumberMin = programNumberMin
                            copyFromProgramNumber = dgv.Item(copyFromColumn, i).Value.ToString
                            ' The proposed new number is one past the program in the last grid
                            ' column. Example: if the last column holds 4 and the minimum were 10,
                            ' intSwork becomes 9 and 10 is proposed. If it held 12, 13 is
                            ' proposed.
                            intSwork = Convert.ToInt32(dgv.Item(dgv.Columns.Count - 1, i).Value)
                            If intSwork < programNumberMin Then
                                intSwork = programNumberMin - 1
                            End If
                            .sProgramNumberVal = (intSwork + 1).ToString
                            ' The dialog title joins the copy caption, the title constant and the
                            ' source program number.
                            dlgCopySpliceProgram.copyDataInfo.sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY & COPY_FORM_TITLE & dgv.Item(copyFromColumn, 0).Value.ToString
                        Case 1 ' 名称1
                            .sNameNameVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 2 ' 名称2
                            .sAbbreviatedNameVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 3 ' テンプレート
                            .sTemplateVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 4 ' 備考
                            'Mod 2021/02/17 UofsettingSPMから移植(韓国仕向け機能対応) -S
                            If frm.isSupportFsmaVer250t72Cz2C Then
                                .sNoteVal = dgv.Item(copyFromColumn, i).Value.ToString
                            Else
                                .sNoteVal = ""
                            End If
                            'Mod 2021/02/17 UofsettingSPMから移植(韓国仕向け機能対応) -E
                        Case 5 ' アーク放電電力
                            ' The grid can show a "Standard" marker in power and gap-position
                            ' cells, so it is removed from the value and both limits before
                            ' Convert.ToDecimal. Otherwise a marked cell would fail to convert.
                            .sArcPowerVal = dgv.Item(copyFromColumn, i).Value.ToString.Replace("Standard", "")
                            .nArcPowerMax = Convert.ToDecimal(dgv.Item(3, i).Value.ToString.Replace("Standard", ""))
                            .nArcPowerMin = Convert.ToDecimal(dgv.Item(2, i).Value.ToString.Replace("Standard", ""))
                        Case 6 ' オートパワー
                            .sAutoPowerVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 7 ' ギャップセット位置
                            .sGapsetPositionVal = dgv.Item(copyFromColumn, i).Value.ToString.Replace("Standard", "")
                            .nGapsetPositionMax = Convert.ToDecimal(dgv.Item(3, i).Value.ToString.Replace("Standard", ""))
                            .nGapsetPositionMin = Convert.ToDecimal(dgv.Item(2, i).Value.ToString.Replace("Standard", ""))
                        Case 8 ' クリーニングアーク時間
                            .sCleaningArcTimeVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nCleaningArcTimeMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nCleaningArcTimeMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 9 ' ギャップ
                            .sGapVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nGapMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nGapMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 10 ' クリーブアングル限界値
                            .sCleaveAngleLimitVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nCleaveAngleLimitMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nCleaveAngleLimitMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 11
                            .sFiberDetectionVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 12 ' コアアングル限界値
                            .sCoreAngleLimitVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nCoreAngleLimitMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nCoreAngleLimitMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 13 ' アーク放電時間
                            .sArcTimeVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nArcTimeMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nArcTimeMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 14 ' プリヒューズタイム
                            .sPrefuseTimeVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nPrefuseTimeMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nPrefuseTimeMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 15 ' プリヒューズパワー
                            .sPrefusePowerVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nPrefusePowerMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nPrefusePowerMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 16 ' オーバーラップ
                            .sOverlapVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nOverlapMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nOverlapMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 17 ' ファイバープリング
                            .sFiberPullingVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 18 ' ファイバープリング　開始値
                            ' When fiber pulling (row 17) is OFF, the grid cell does not hold the
                            ' usable start value, so the stored value is read from the device for
                            ' the source program using item 35.
                            If dgv.Item(copyFromColumn, 17).Value.ToString = "OFF" Then
                                strWorkFiberPullingStart = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(35))
                                ' The device returns hundredths. Example: a reply of "250" becomes
                                ' 2.5 and is formatted as "2.50".
                                .sFiberPullingStartVal = Format((CInt(strWorkFiberPullingStart) / 100), "#0.00")
                            Else
                                .sFiberPullingStartVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            ' Limits always come from the grid, even when the value came from the
                            ' device.
                            .nFiberPullingStartMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nFiberPullingStartMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 19 ' ファイバープリング　長さ
                            If dgv.Item(copyFromColumn, 17).Value.ToString = "OFF" Then
                                strWorkFiberPullingLength = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(36))
                                .sFiberPullingLengthVal = Format((CInt(strWorkFiberPullingLength) / 100), "#0.00")
                            Else
                                .sFiberPullingLengthVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            .nFiberPullingLengthMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nFiberPullingLengthMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 20 ' ファイバープリング　速度
                            If dgv.Item(copyFromColumn, 17).Value.ToString = "OFF" Then
                                strWorkFiberPullingSpeed = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(37))
                                ' Speed is returned as a whole number and is only formatted with
                                ' "#0", not scaled.
                                .sFiberPullingSpeedVal = Format(CInt(strWorkFiberPullingSpeed), "#0")
                            Else
                                .sFiberPullingSpeedVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            .nFiberPullingSpeedMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nFiberPullingSpeedMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 21 ' アライン法
                            .sAlignMethodVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 22 ' AIAS
                            .sAIASVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 23 ' スプライス法
                            .sSpliceMethodVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 24 ' MFDミスマッチ係数
                            .sMFDMismatchCoefVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nMFDMismatchCoefMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nMFDMismatchCoefMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 25 ' 目標ロス
                            .sTargetLossVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nTargetLossMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nTargetLossMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 26 ' Core Center Offset for Attn
                            .sFiberCoreOffsetforATTNVal = dgv.Item(copyFromColumn, i).Value.ToString
                            'Mod 2021/02/17 UofsettingSPMから移植(韓国仕向け機能対応) -S
                            If frm.isSupportFsmaVer250t72Cz2C Then
                                ' With the support flag on, the maximum for a used offset is taken
                                ' from the cell's tooltip and the minimum is fixed at 0. A
                                ' NOT_USE_STR value gets 0/0 limits instead.
                                If .sFiberCoreOffsetforATTNVal <> NOT_USE_STR Then
                                    strWork = dgv.Item(copyFromColumn, i).ToolTipText
                                    ' Keeps the text after the last colon. Example: a tooltip
                                    ' ending in ":12.5" gives 12.5. If the tooltip has no colon,
                                    ' LastIndexOf returns -1, so the whole tooltip is parsed.
                                    strWork = strWork.Substring(strWork.LastIndexOf(":") + 1)
                                    .nFiberCoreOffsetforATTNMax = Convert.ToDecimal(strWork)
                                    .nFiberCoreOffsetforATTNMin = 0
                                Else
                                    .nFiberCoreOffsetforATTNMax = 0
                                    .nFiberCoreOffsetforATTNMin = 0
                                End If
                            Else
                                ' Without the support flag, this row follows the normal column
                                ' 3/column 2 limit rule.
                                .nFiberCoreOffsetforATTNMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                                .nFiberCoreOffsetforATTNMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                            End If
                            'Mod 2021/02/17 UofsettingSPMから移植(韓国仕向け機能対応) -E
                        Case 27 ' ATTN　係数
                            .sATTNCoefVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nATTNCoefMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nATTNCoefMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 28 ' 波長
                            .sWavelengthVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 29 ' MFDL
                            .sMFDLVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nMFDLMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nMFDLMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 30 ' MFDR
                            .sMFDRVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nMFDRMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nMFDRMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 31 ' 推定ロス係数
                            .sEstLossCoefVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nEstLossCoefMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nEstLossCoefMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 32 ' 最小ロス
                            .sMinimumLossVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nMinimumLossMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nMinimumLossMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 33 ' 推定ロス限界値
                            .sEstLossLimitVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nEstLossLimitMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nEstLossLimitMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 34 ' 再加熱時間
                            .sRearcTimeVal = dgv.Item(copyFromColumn, i).Value.ToString
                            .nRearcTimeMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .nRearcTimeMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 35 ' 見積もりモード
                            .sEstimationModeVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 36 ' 再加電力
                            .sRearcPowerVal = dgv.Item(copyFromColumn, i).Value.ToString.Replace("Standard", "")
                            .nRearcPowerMax = Convert.ToDecimal(dgv.Item(3, i).Value.ToString.Replace("Standard", ""))
                            .nRearcPowerMin = Convert.ToDecimal(dgv.Item(2, i).Value.ToString.Replace("Standard", ""))
                        Case 37 ' 耐引張
                            .sProofTestVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 38 ' バブルチェック
                            .sBubbleCheckVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 39 ' 2nd Arc
                            .s2ndArcVal = dgv.Item(copyFromColumn, i).Value.ToString
                        Case 40 ' T 2nd Arc Time
                            ' The second-arc rows are read from the device only when the
                            ' second-arc rows are displayed and row 39 is "OFF". Time values
                            ' (items 66–68) are in hundredths and divided by 100, as in the
                            ' fiber-pulling rows.
                            If is2ndArcDisp AndAlso dgv.Item(copyFromColumn, 39).Value.ToString = "OFF" Then
                                str2ndArcTime = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(66))
                                .s2ndArcTimeVal = Format((CInt(str2ndArcTime) / 100), "#0.00")
                            Else
                                .s2ndArcTimeVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            .n2ndArcTimeMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .n2ndArcTimeMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 41 ' T 2nd Arc Time On
                            If is2ndArcDisp AndAlso dgv.Item(copyFromColumn, 39).Value.ToString = "OFF" Then
                                str2ndArcTimeOn = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(67))
                                .s2ndArcTimeOnVal = Format((CInt(str2ndArcTimeOn) / 100), "#0.00")
                            Else
                                .s2ndArcTimeOnVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            .n2ndArcTimeOnMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .n2ndArcTimeOnMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 42 ' T 2nd Arc Time Off
                            If is2ndArcDisp AndAlso dgv.Item(copyFromColumn, 39).Value.ToString = "OFF" Then
                                str2ndArcTimeOff = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(68))
                                .s2ndArcTimeOffVal = Format((CInt(str2ndArcTimeOff) / 100), "#0.00")
                            Else
                                .s2ndArcTimeOffVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            .n2ndArcTimeOffMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .n2ndArcTimeOffMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                        Case 43 ' 2nd Arc Power
                            If is2ndArcDisp AndAlso dgv.Item(copyFromColumn, 39).Value.ToString = "OFF" Then
                                str2ndArcPower = getCommandValue(SPLICE_CMD_GET & FMT3(copyFromProgramNumber) & FMT2(65))
                                ' Power is stored with an offset of 100. Example: a reply of "120"
                                ' becomes "20".
                                .s2ndArcPowerVal = Format(CInt(str2ndArcPower) - 100, "#0")
                            Else
                                ' When the value comes from the grid instead, the "Standard"
                                ' marker is removed as in row 5.
                                .s2ndArcPowerVal = dgv.Item(copyFromColumn, i).Value.ToString.Replace("Standard", "")
                            End If
                            .n2ndArcPowerMax = Convert.ToDecimal(dgv.Item(3, i).Value.ToString.Replace("Standard", ""))
                            .n2ndArcPowerMin = Convert.ToDecimal(dgv.Item(2, i).Value.ToString.Replace("Standard", ""))
                        Case 44 ' 2nd Arc Waiting Time
                            If is2ndArcDisp AndAlso dgv.Item(copyFromColumn, 39).Value.ToString = "OFF" Then
                                ' Waiting time is read through the function command with an SP
                                ' parameter id, not the per-program splice command, so it does not
                                ' depend on copyFromProgramNumber.
                                str2ndArcWaitingTime = getCommandValue(FUNCTION_CMD_GET & FMT4(Z2C_SP_PARAM.SP_2ND_ARC_WAITING_TIME))
                                .s2ndArcWaitingTimeVal = Format(CInt(str2ndArcWaitingTime), "#0")
                            Else
                                .s2ndArcWaitingTimeVal = dgv.Item(copyFromColumn, i).Value.ToString
                            End If
                            .n2ndArcWaitingTimeMax = Convert.ToDecimal(dgv.Item(3, i).Value)
                            .n2ndArcWaitingTimeMin = Convert.ToDecimal(dgv.Item(2, i).Value)
                    End Select
                Next
            End With

        End If

        ' An empty source number means the column was read-only, so nothing is shown.
        If copyFromProgramNumber = "" Then
            dlgCopySpliceProgram.Dispose()
            Return
        End If

        ' Only OK writes anything. A cancelled dialog falls through to the final Dispose.
        If (dlgCopySpliceProgram.ShowDialog(Me) = DialogResult.OK) Then
            Try
                frm.changeCursor(Cursors.WaitCursor)
                ' Adds the program from the dialog's possibly edited copyDataInfo, together with
                ' the source program number.
                spliceProgramAddProcess(dlgCopySpliceProgram.copyDataInfo, copyFromProgramNumber)

                ' Needs the program-number list captured from row 0 before the dialog opened.
                setCopyDataRowValue(dlgCopySpliceProgram.copyDataInfo, cmbProgramNumberListInfo, copyToColumnName)

                ' Columns.Count is evaluated after the add and write-back, and the read-only
                ' state, data types, formats and combo boxes are applied in turn to the last
                ' column.
                setDataReadOnlySpDetail(dgv, dgv.Columns.Count - 1)
                setRowDataType(dgv, dataTypeRowListSpliceProgram, dgv.Columns.Count - 1)
                setRowFotmat(dgv, formatRowListSpliceProgram, dgv.Columns.Count - 1)
                setRowComboBox(dgv, comboBoxRowListSpliceProgram, dgv.Columns.Count - 1)

            Finally
                ' The Finally block restores the cursor and disposes the dialog even if the add or
                ' grid update throws.
                frm.changeCursor(Cursors.Default)
                dlgCopySpliceProgram.Dispose()
            End Try
        End If
        ' Reached on both Cancel and OK, so the dialog is disposed whichever way it closed.
        dlgCopySpliceProgram.Dispose()
    End Sub

End Class
