' Copies one splice-program column of the settings grid into a new program through a modal copy
' dialog. The method reads the user's selected column and walks every grid row, using the text in
' each row's first cell as the key. For each known key it loads the column's value, and where
' present that row's min and max limits, into the dialog's copyDataInfo. When the dialog returns
' OK, copyDataInfo, the source program number, the program-number list and the column name go to
' the add and row-fill routines. The grid's last column is then re-styled as read-only, with row
' data types, formats and combo boxes. The dialog is disposed whether the copy is made, cancelled
' or abandoned.
Partial Public Class uctSplicerSettings
    Inherits uctBase



    ''' <summary>
    ''' Expects dgv to have at least one selected cell, because the first selected cell picks the
    ''' source column, and SelectedCells(0) on an empty selection raises
    ''' ArgumentOutOfRangeException. The copy only proceeds when the source column is editable and
    ''' its PROGRAM_NUMBER row holds a value, since only that row fills sProgramNumberStr, which is
    ''' checked before the dialog opens.
    ''' </summary>
    Private Sub spliceProgramCopyProcessPlus(ByVal dgv As DataGridView)

        ' Index of the source column; every copied value is read from this column, while limits
        ' come from the fixed max and min columns of the same row.
        Dim nColumn As Integer
        ' Stays empty unless the PROGRAM_NUMBER row is reached with a value, and that emptiness is
        ' what abandons the copy.
        Dim sProgramNumberStr As String
        ' Key text from the first cell of the current row, compared with the row-name constants;
        ' rows whose key matches none of them are passed over with no effect.
        Dim sKeyStr As String
        Dim copyDialog As frmAddSpliceProgramPlus
        ' Declared outside the loop because the same dictionary goes to the dialog now and to
        ' setCopyDataRowValuePlus after OK.
        Dim rowProgramNumberList As Dictionary(Of String, Integer)
        ' Name of the selected column, later passed to setCopyDataRowValuePlus; it stays empty for
        ' a read-only column, but the method returns before using it in that case.
        Dim sDestinationDataName As String
        sProgramNumberStr = ""
        sDestinationDataName = ""
        ' Starts as an empty dictionary so it is not Nothing even when no PROGRAM_NUMBER row is
        ' processed.
        rowProgramNumberList = New Dictionary(Of String, Integer)
        ' The dialog is created before the checks below and disposed on each way out.
        copyDialog = New frmAddSpliceProgramPlus(Me)
        'コピー元親画面で選択したコピー元列
        nColumn = dgv.SelectedCells(0).ColumnIndex
        'コンボボックス用文字列配列をセット
        copyDialog.copyDataInfo.comboBoxAlignMethod = comboBoxAlignMethodPlus
        ' Auto power, fiber detection, fiber pulling and second arc all offer the same ON/OFF
        ' choices, so the one array is shared by those four fields.
        copyDialog.copyDataInfo.comboBoxAutoPower = comboBoxONOFF
        copyDialog.copyDataInfo.comboBoxSpliceMethod = comboBoxSpliceMethodPlus
        copyDialog.copyDataInfo.comboBoxFiberDetection = comboBoxONOFF
        copyDialog.copyDataInfo.comboBoxFiberPulling = comboBoxONOFF
        copyDialog.copyDataInfo.comboBoxLossEstimationMode = comboBoxEstimatingModePlus
        copyDialog.copyDataInfo.comboBoxWavelength = comboBoxWavelengthPlus
        copyDialog.copyDataInfo.comboBox2ndArc = comboBoxONOFF
        ' A read-only source column skips the whole read, leaving sProgramNumberStr empty so the
        ' method returns without showing the dialog.
        If dgv.Columns(nColumn).ReadOnly = False Then
            'コピー先列名称取得
            sDestinationDataName = dgv.Columns(nColumn).Name
            '行取得構文
            For Each row As DataGridViewRow In dgv.Rows
                '行名取得処理
                sKeyStr = row.Cells(0).Value.ToString
                '入力項目未決定であれば排除処理
                If dgv(nColumn, row.Index).Value Is Nothing Then
                    ' An empty source cell leaves that row's copyDataInfo fields untouched; when
                    ' the empty row is PROGRAM_NUMBER, the copy is abandoned after the loop.
                    Continue For
                End If
                '行ごとコピー項目決定構文
                If sKeyStr = PROGRAM_NUMBER Then
                    ' The program-number list is built from this row alone and reused unchanged by
                    ' the row fill after OK.
                    rowProgramNumberList = getProgramNumberList(row)
                    copyDialog.copyDataInfo.programNumberList = rowProgramNumberList
                    ' The upper bound for the new program number comes from this row's max column,
                    ' while the lower bound is fixed at SPLICE_USER_PGNUM_PLUS rather than read
                    ' from the min column.
                    copyDialog.copyDataInfo.nProgramNumberMax = CInt(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    copyDialog.copyDataInfo.nProgramNumberMin = SPLICE_USER_PGNUM_PLUS
                    ' This source program number is what spliceProgramAddProcessPlus receives
                    ' after OK.
                    sProgramNumberStr = dgv(nColumn, row.Index).Value.ToString
                    ' Reads the program number shown in the grid's last column; the cell's Object
                    ' value is converted to Integer implicitly, without a cast.
                    Dim num As Integer = dgv(dgv.Columns.Count - 1, row.Index).Value
                    ' The proposed number is one past the last column's number but never below
                    ' SPLICE_USER_PGNUM_PLUS. If the last column holds 40 and the floor is lower,
                    ' 41 is proposed. If 40 is below the floor, num becomes floor minus one, so
                    ' the floor itself is proposed.
                    If num < SPLICE_USER_PGNUM_PLUS Then
                        num = SPLICE_USER_PGNUM_PLUS - 1
                    End If
                    copyDialog.copyDataInfo.sProgramNumberVal = (num + 1).ToString()
                    ' The dialog title joins the copy resource text, COPY_FORM_TITLE and the first
                    ' row's value in the source column.
                    copyDialog.copyDataInfo.sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY + COPY_FORM_TITLE + dgv(nColumn, 0).Value.ToString
                ElseIf sKeyStr = NAME_NAME Then
                    '"Name"
                    copyDialog.copyDataInfo.sNameNameVal = dgv(nColumn, row.Index).Value.ToString
                    ' The name row carries only a length limit, not min and max values from the
                    ' limit columns.
                    copyDialog.copyDataInfo.nNameNameMax = SPLICE_ID_NAME_MAX
                ElseIf sKeyStr = TEMPLATE Then
                    'template
                    copyDialog.copyDataInfo.sTemplateVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ALIGN_METHOD Then
                    'Align Method
                    copyDialog.copyDataInfo.sAlignMethodVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = AUTO_POWER Then
                    'Auto Power
                    copyDialog.copyDataInfo.sAutoPowerVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ARC_TIME Then
                    'arc time
                    copyDialog.copyDataInfo.nArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Numeric rows follow one pattern: both limit cells are assigned without a
                    ' cast and converted implicitly to the field types, then the source value is
                    ' stored as text.
                    copyDialog.copyDataInfo.nArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = PREFUSION_TIME Then
                    'Prefusion Time
                    copyDialog.copyDataInfo.nPrefuseTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Prefusion time limits come from the same two limit columns as every other
                    ' numeric row, so a change to those column indexes affects all of them
                    ' together.
                    copyDialog.copyDataInfo.nPrefuseTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sPrefuseTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = GAP Then
                    'Gap
                    copyDialog.copyDataInfo.nGapMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nGapMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sGapVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = OVERLAP Then
                    'overlap
                    copyDialog.copyDataInfo.nOverlapMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nOverlapMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sOverlapVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ARC_POWER Then
                    'arc_power
                    copyDialog.copyDataInfo.nArcPowerMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    ' Arc power cells may contain the word Standard, which is removed before CDec
                    ' so only the number is parsed; CDec raises InvalidCastException if the
                    ' remainder is empty or not numeric.
                    copyDialog.copyDataInfo.nArcPowerMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    ' The value shown in the dialog is stripped the same way, so it matches the
                    ' numeric limits parsed just above.
                    copyDialog.copyDataInfo.sArcPowerVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = GAPSET_POSITION Then
                    'Gapset Position
                    copyDialog.copyDataInfo.nGapsetPositionMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    ' Gapset position uses the same Standard removal as arc power, and so do the
                    ' second-arc and additional-arc power rows further down.
                    copyDialog.copyDataInfo.nGapsetPositionMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDialog.copyDataInfo.sGapsetPositionVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = CLEANING_ARC_TIME Then
                    'Cleaning Arc Time
                    copyDialog.copyDataInfo.nCleaningArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Cleaning arc time has no special handling and relies on implicit conversion
                    ' of its limit cells, like the gap and overlap rows.
                    copyDialog.copyDataInfo.nCleaningArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sCleaningArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = REARC_TIME Then
                    'Rearc Time
                    copyDialog.copyDataInfo.nRearcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nRearcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sRearcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SPLICE_METHOD Then
                    'Splice Method
                    copyDialog.copyDataInfo.sSpliceMethodVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_DETECTION Then
                    'Fiber Detection
                    copyDialog.copyDataInfo.sFiberDetectionVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = CLEAVE_ANGLE_LIMIT Then
                    'Cleave Angle Limit
                    copyDialog.copyDataInfo.nCleaveAngleLimitMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' The cleave, core and estimated-loss limit rows each keep separate min and
                    ' max bounds, which are copied as read and not checked against each other.
                    copyDialog.copyDataInfo.nCleaveAngleLimitMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sCleaveAngleLimitVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = CORE_ANGLE_LIMIT Then
                    'Core Angle Limit
                    copyDialog.copyDataInfo.nCoreAngleLimitMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nCoreAngleLimitMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sCoreAngleLimitVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = EST_LOSS_LIMIT Then
                    'Est. Loss Limit
                    copyDialog.copyDataInfo.nEstLossLimitMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nEstLossLimitMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sEstLossLimitVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_PULLING Then
                    'Fiber Pulling
                    copyDialog.copyDataInfo.sFiberPullingVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_PULLING_START Then
                    'Fiber Pulling Start
                    copyDialog.copyDataInfo.nFiberPullingStartMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Fiber pulling start and length are read independently of the fiber pulling
                    ' ON/OFF row; all three are copied whatever that switch shows.
                    copyDialog.copyDataInfo.nFiberPullingStartMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sFiberPullingStartVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_PULLING_LENGTH Then
                    'Fiber Pulling Length
                    copyDialog.copyDataInfo.nFiberPullingLengthMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nFiberPullingLengthMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sFiberPullingLengthVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = LOSS_ESTIMATION_MODE Then
                    'Loss Estimation Mode
                    copyDialog.copyDataInfo.sLossEstimationModeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MFD_L Then
                    'MFD-L
                    copyDialog.copyDataInfo.nMFDLMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Left and right MFD are separate rows, each with its own limits taken from
                    ' its own row.
                    copyDialog.copyDataInfo.nMFDLMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sMFDLVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MFD_R Then
                    'MFD-R
                    copyDialog.copyDataInfo.nMFDRMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nMFDRMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sMFDRVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = WAVELENGTH Then
                    'Wavelength
                    copyDialog.copyDataInfo.sWavelengthVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MINIMUM_LOSS Then
                    'Minimum Loss
                    copyDialog.copyDataInfo.nMinimumLossMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Minimum loss, estimated loss coefficient, MFD mismatch coefficient, target
                    ' loss and attenuation coefficient all use the plain numeric pattern with
                    ' implicit conversion.
                    copyDialog.copyDataInfo.nMinimumLossMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sMinimumLossVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = EST_LOSS_COEF Then
                    'Est. Loss Coef.
                    copyDialog.copyDataInfo.nEstLossCoefMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nEstLossCoefMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sEstLossCoefVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MFD_MISMATCH_COEF Then
                    'MFD Mismatch Coef.
                    copyDialog.copyDataInfo.nMFDMismatchCoefMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nMFDMismatchCoefMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sMFDMismatchCoefVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = TARGET_LOSS Then
                    'Target Loss
                    copyDialog.copyDataInfo.nTargetLossMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nTargetLossMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sTargetLossVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ATTN_COEF Then
                    'Attn Coef.
                    copyDialog.copyDataInfo.nAttnCoefMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nAttnCoefMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sAttnCoefVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC Then
                    'Second Arc
                    copyDialog.copyDataInfo.s2ndArcVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_TIME Then
                    'Second Arc Time
                    copyDialog.copyDataInfo.n2ndArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Second arc time and its ON and OFF variants are distinct grid rows, each
                    ' filling its own max, min and value fields.
                    copyDialog.copyDataInfo.n2ndArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.s2ndArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_TIME_ON Then
                    'Second Arc Time(ON)
                    copyDialog.copyDataInfo.n2ndArcTimeOnMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.n2ndArcTimeOnMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.s2ndArcTimeOnVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_TIME_OFF Then
                    'Second Arc Time(OFF)
                    copyDialog.copyDataInfo.n2ndArcTimeOffMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.n2ndArcTimeOffMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.s2ndArcTimeOffVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_POWER Then
                    'Second Arc Power
                    copyDialog.copyDataInfo.n2ndArcPowerMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    ' Same Standard removal and CDec parsing as the first arc power row; a
                    ' non-numeric remainder raises InvalidCastException here too.
                    copyDialog.copyDataInfo.n2ndArcPowerMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDialog.copyDataInfo.s2ndArcPowerVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = SECOND_ARC_WAITING_TIME Then
                    'Second Arc Waiting Time
                    copyDialog.copyDataInfo.n2ndArcWaitingTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' The second-arc waiting time row follows the plain numeric pattern without
                    ' any text removal.
                    copyDialog.copyDataInfo.n2ndArcWaitingTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.s2ndArcWaitingTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_TIME Then
                    'Add. Arc Time
                    copyDialog.copyDataInfo.nAddArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' The additional-arc rows mirror the second-arc rows field for field: time,
                    ' its ON and OFF variants, power with Standard removed, and waiting time.
                    copyDialog.copyDataInfo.nAddArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sAddArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_TIME_ON Then
                    'Add. Arc Time(ON)
                    copyDialog.copyDataInfo.nAddArcTimeOnMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nAddArcTimeOnMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sAddArcTimeOnVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_TIME_OFF Then
                    'Add. Arc Time(OFF)
                    copyDialog.copyDataInfo.nAddArcTimeOffMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nAddArcTimeOffMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sAddArcTimeOffVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_POWER Then
                    'Add. Arc Power
                    copyDialog.copyDataInfo.nAddArcPowerMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    ' Additional arc power limits are parsed with CDec after removing Standard,
                    ' just like the other two power rows.
                    copyDialog.copyDataInfo.nAddArcPowerMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDialog.copyDataInfo.sAddArcPowerVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = ADD_ARC_WAITING_TIME Then
                    'Add. Arc Waiting Time
                    copyDialog.copyDataInfo.nAddArcWaitingTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.nAddArcWaitingTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDialog.copyDataInfo.sAddArcWaitingTimeVal = dgv(nColumn, row.Index).Value.ToString
                End If
            Next
            ' Set once after the loop, and only for an editable source column, from this control's
            ' is2ndArcDisp state.
            copyDialog.copyDataInfo.is2ndArcEnabled = is2ndArcDisp
        End If

        '入力なし時処理
        If sProgramNumberStr = "" Then
            ' Without a source program number there is nothing to copy, so the dialog is released
            ' without ever being shown.
            copyDialog.Dispose()
            Exit Sub
        End If
        'コピーデータ表示
        If copyDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            '複製元データにOKを受けて複製先データを初期化、複製元データをコピー
            spliceProgramAddProcessPlus(copyDialog.copyDataInfo, sProgramNumberStr)
            '各行の値を設定
            setCopyDataRowValuePlus(copyDialog.copyDataInfo, rowProgramNumberList, sDestinationDataName)
            '表示内容を全部読み取り専用に変更
            setDataReadOnlyPlus(dgv, dgv.Columns.Count - 1)
            ' Row data types, formats and combo boxes are reapplied only after the add and the row
            ' fill have run. Columns.Count - 1 is evaluated at that point, so the read-only and
            ' combo-box settings land on whatever column is last after the add.
            Call setRowDataType(dgv, dataTypeRowListSpliceProgramPlus)
            Call setRowFotmat(dgv, formatRowListSpliceProgramPlus)
            ' Combo boxes are set last, using the Plus row list, so their choices sit on top of
            ' the types and formats applied just before.
            Call setRowComboBox(dgv, comboBoxRowListSpliceProgramPlus, dgv.Columns.Count - 1)
        End If
        '終了処理
        copyDialog.Dispose()
    End Sub
End Class
