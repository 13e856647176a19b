Partial Public Class uctSplicerSettings
    Inherits uctBase



    ''' <summary>
    ''' Copies the selected program column into the copy dialog, taking each setting's value, its
    ''' minimum from column 2 and its maximum from column 3. On OK it appends a new program column,
    ''' fills it in, and sets read-only, type, format and combo boxes on that last column.
    ''' </summary>
    Private Sub spliceProgramCopyProcessPlus(ByVal dgv As DataGridView)

        Dim nColumn As Integer
        Dim sProgramNumberStr As String
        Dim sKeyStr As String
        Dim copyDataInfo As frmAddSpliceProgramPlus
        Dim rowProgramNumberList As Dictionary(Of String, Integer)
        Dim sDestinationDataName As String
        sProgramNumberStr = ""
        sDestinationDataName = ""
        rowProgramNumberList = New Dictionary(Of String, Integer)
        ' The dialog is created before the checks below. On OK it is disposed at the end of the
        ' method.
        copyDataInfo = New frmAddSpliceProgramPlus(Me)
        'コピー元親画面で選択したコピー元列
        nColumn = dgv.SelectedCells(0).ColumnIndex
        'コンボボックス用文字列配列をセット
        copyDataInfo.copyDataInfo.comboBoxAlignMethod = comboBoxAlignMethodPlus
        ' The dialog's drop-downs get the same choices as the grid rows.
        copyDataInfo.copyDataInfo.comboBoxAutoPower = comboBoxONOFF
        copyDataInfo.copyDataInfo.comboBoxSpliceMethod = comboBoxSpliceMethodPlus
        copyDataInfo.copyDataInfo.comboBoxFiberDetection = comboBoxONOFF
        copyDataInfo.copyDataInfo.comboBoxFiberPulling = comboBoxONOFF
        copyDataInfo.copyDataInfo.comboBoxLossEstimationMode = comboBoxEstimatingModePlus
        copyDataInfo.copyDataInfo.comboBoxWavelength = comboBoxWavelengthPlus
        copyDataInfo.copyDataInfo.comboBox2ndArc = comboBoxONOFF
        ' Read-only columns are not copied. Every field stays unset and the method exits below
        ' without showing the dialog.
        If dgv.Columns(nColumn).ReadOnly = False Then
            'コピー先列名称取得
            sDestinationDataName = dgv.Columns(nColumn).Name
            '行取得構文
            For Each row As DataGridViewRow In dgv.Rows
                '行名取得処理
                sKeyStr = row.Cells(0).Value.ToString
                '入力項目未決定であれば排除処理
                If dgv(nColumn, row.Index).Value Is Nothing Then
                    ' Rows whose source cell is empty are skipped, so their dialog fields keep the
                    ' dialog's own defaults.
                    Continue For
                End If
                '行ごとコピー項目決定構文
                If sKeyStr = PROGRAM_NUMBER Then
                    ' The same list is passed to the dialog and later to setCopyDataRowValuePlus
                    ' when the new column is written.
                    rowProgramNumberList = getProgramNumberList(row)
                    copyDataInfo.copyDataInfo.programNumberList = rowProgramNumberList
                    ' CInt fails if the maximum cell in column 3 is not numeric.
                    copyDataInfo.copyDataInfo.nProgramNumberMax = CInt(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    ' The lower bound is fixed at 151 rather than read from column 2, so copies
                    ' can only take numbers from 151 up.
                    copyDataInfo.copyDataInfo.nProgramNumberMin = SPLICE_USER_PGNUM_PLUS
                    ' This string also acts as the signal that a copy is possible. It stays ""
                    ' when the column is read-only or has no Program Number row.
                    sProgramNumberStr = dgv(nColumn, row.Index).Value.ToString
                    ' The last grid column holds the highest existing program number. The new
                    ' program takes that number plus one, but never less than 151. Example: last
                    ' column 157 suggests 158, and last column 12 suggests 151.
                    Dim num As Integer = dgv(dgv.Columns.Count - 1, row.Index).Value
                    If num < SPLICE_USER_PGNUM_PLUS Then
                        num = SPLICE_USER_PGNUM_PLUS - 1
                    End If
                    copyDataInfo.copyDataInfo.sProgramNumberVal = (num + 1).ToString()
                    ' The title uses row 0 of the source column, not the current row.
                    copyDataInfo.copyDataInfo.sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY + COPY_FORM_TITLE + dgv(nColumn, 0).Value.ToString
                ElseIf sKeyStr = NAME_NAME Then
                    '"Name"
                    copyDataInfo.copyDataInfo.sNameNameVal = dgv(nColumn, row.Index).Value.ToString
                    ' The name length limit is fixed here, not taken from the grid's range
                    ' columns.
                    copyDataInfo.copyDataInfo.nNameNameMax = SPLICE_ID_NAME_MAX
                ElseIf sKeyStr = TEMPLATE Then
                    'template
                    copyDataInfo.copyDataInfo.sTemplateVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ALIGN_METHOD Then
                    'Align Method
                    copyDataInfo.copyDataInfo.sAlignMethodVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = AUTO_POWER Then
                    'Auto Power
                    copyDataInfo.copyDataInfo.sAutoPowerVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ARC_TIME Then
                    'arc time
                    copyDataInfo.copyDataInfo.nArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    ' Min and max are assigned from the cell objects by implicit conversion. The
                    ' types of the dialog's fields decide how these values are converted.
                    copyDataInfo.copyDataInfo.nArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = PREFUSION_TIME Then
                    'Prefusion Time
                    copyDataInfo.copyDataInfo.nPrefuseTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nPrefuseTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sPrefuseTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = GAP Then
                    'Gap
                    copyDataInfo.copyDataInfo.nGapMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nGapMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sGapVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = OVERLAP Then
                    'overlap
                    copyDataInfo.copyDataInfo.nOverlapMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nOverlapMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sOverlapVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ARC_POWER Then
                    'arc_power
                    copyDataInfo.copyDataInfo.nArcPowerMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.nArcPowerMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    ' The value shown in the dialog is also stored without "Standard".
                    copyDataInfo.copyDataInfo.sArcPowerVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = GAPSET_POSITION Then
                    'Gapset Position
                    copyDataInfo.copyDataInfo.nGapsetPositionMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.nGapsetPositionMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.sGapsetPositionVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = CLEANING_ARC_TIME Then
                    'Cleaning Arc Time
                    copyDataInfo.copyDataInfo.nCleaningArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nCleaningArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sCleaningArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = REARC_TIME Then
                    'Rearc Time
                    copyDataInfo.copyDataInfo.nRearcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nRearcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sRearcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SPLICE_METHOD Then
                    'Splice Method
                    copyDataInfo.copyDataInfo.sSpliceMethodVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_DETECTION Then
                    'Fiber Detection
                    copyDataInfo.copyDataInfo.sFiberDetectionVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = CLEAVE_ANGLE_LIMIT Then
                    'Cleave Angle Limit
                    copyDataInfo.copyDataInfo.nCleaveAngleLimitMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nCleaveAngleLimitMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sCleaveAngleLimitVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = CORE_ANGLE_LIMIT Then
                    'Core Angle Limit
                    copyDataInfo.copyDataInfo.nCoreAngleLimitMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nCoreAngleLimitMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sCoreAngleLimitVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = EST_LOSS_LIMIT Then
                    'Est. Loss Limit
                    copyDataInfo.copyDataInfo.nEstLossLimitMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nEstLossLimitMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sEstLossLimitVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_PULLING Then
                    'Fiber Pulling
                    copyDataInfo.copyDataInfo.sFiberPullingVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_PULLING_START Then
                    'Fiber Pulling Start
                    copyDataInfo.copyDataInfo.nFiberPullingStartMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nFiberPullingStartMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sFiberPullingStartVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = FIBER_PULLING_LENGTH Then
                    'Fiber Pulling Length
                    copyDataInfo.copyDataInfo.nFiberPullingLengthMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nFiberPullingLengthMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sFiberPullingLengthVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = LOSS_ESTIMATION_MODE Then
                    'Loss Estimation Mode
                    copyDataInfo.copyDataInfo.sLossEstimationModeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MFD_L Then
                    'MFD-L
                    copyDataInfo.copyDataInfo.nMFDLMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nMFDLMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sMFDLVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MFD_R Then
                    'MFD-R
                    copyDataInfo.copyDataInfo.nMFDRMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nMFDRMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sMFDRVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = WAVELENGTH Then
                    'Wavelength
                    copyDataInfo.copyDataInfo.sWavelengthVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MINIMUM_LOSS Then
                    'Minimum Loss
                    copyDataInfo.copyDataInfo.nMinimumLossMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nMinimumLossMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sMinimumLossVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = EST_LOSS_COEF Then
                    'Est. Loss Coef.
                    copyDataInfo.copyDataInfo.nEstLossCoefMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nEstLossCoefMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sEstLossCoefVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = MFD_MISMATCH_COEF Then
                    'MFD Mismatch Coef.
                    copyDataInfo.copyDataInfo.nMFDMismatchCoefMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nMFDMismatchCoefMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sMFDMismatchCoefVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = TARGET_LOSS Then
                    'Target Loss
                    copyDataInfo.copyDataInfo.nTargetLossMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nTargetLossMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sTargetLossVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ATTN_COEF Then
                    'Attn Coef.
                    copyDataInfo.copyDataInfo.nAttnCoefMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nAttnCoefMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sAttnCoefVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC Then
                    'Second Arc
                    copyDataInfo.copyDataInfo.s2ndArcVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_TIME Then
                    'Second Arc Time
                    copyDataInfo.copyDataInfo.n2ndArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.n2ndArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.s2ndArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_TIME_ON Then
                    'Second Arc Time(ON)
                    copyDataInfo.copyDataInfo.n2ndArcTimeOnMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.n2ndArcTimeOnMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.s2ndArcTimeOnVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_TIME_OFF Then
                    'Second Arc Time(OFF)
                    copyDataInfo.copyDataInfo.n2ndArcTimeOffMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.n2ndArcTimeOffMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.s2ndArcTimeOffVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = SECOND_ARC_POWER Then
                    'Second Arc Power
                    copyDataInfo.copyDataInfo.n2ndArcPowerMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.n2ndArcPowerMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.s2ndArcPowerVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = SECOND_ARC_WAITING_TIME Then
                    'Second Arc Waiting Time
                    copyDataInfo.copyDataInfo.n2ndArcWaitingTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.n2ndArcWaitingTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.s2ndArcWaitingTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_TIME Then
                    'Add. Arc Time
                    copyDataInfo.copyDataInfo.nAddArcTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nAddArcTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sAddArcTimeVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_TIME_ON Then
                    'Add. Arc Time(ON)
                    copyDataInfo.copyDataInfo.nAddArcTimeOnMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nAddArcTimeOnMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sAddArcTimeOnVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_TIME_OFF Then
                    'Add. Arc Time(OFF)
                    copyDataInfo.copyDataInfo.nAddArcTimeOffMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nAddArcTimeOffMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sAddArcTimeOffVal = dgv(nColumn, row.Index).Value.ToString
                ElseIf sKeyStr = ADD_ARC_POWER Then
                    'Add. Arc Power
                    copyDataInfo.copyDataInfo.nAddArcPowerMax = CDec(dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.nAddArcPowerMin = CDec(dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    copyDataInfo.copyDataInfo.sAddArcPowerVal = dgv(nColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf sKeyStr = ADD_ARC_WAITING_TIME Then
                    'Add. Arc Waiting Time
                    copyDataInfo.copyDataInfo.nAddArcWaitingTimeMax = dgv(SP_MAX_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.nAddArcWaitingTimeMin = dgv(SP_MIN_VALUE_COL_NUM, row.Index).Value
                    copyDataInfo.copyDataInfo.sAddArcWaitingTimeVal = dgv(nColumn, row.Index).Value.ToString
                End If
            Next
            ' This is set only when the column is editable, after every row has been read.
            copyDataInfo.copyDataInfo.is2ndArcEnabled = is2ndArcDisp
        End If

        '入力なし時処理
        If sProgramNumberStr = "" Then
            Exit Sub
        End If
        'コピーデータ表示
        If copyDataInfo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            '複製元データにOKを受けて複製先データを初期化、複製元データをコピー
            spliceProgramAddProcessPlus(copyDataInfo.copyDataInfo, sProgramNumberStr)
            '各行の値を設定
            setCopyDataRowValuePlus(copyDataInfo.copyDataInfo, rowProgramNumberList, sDestinationDataName)
            '表示内容を全部読み取り専用に変更
            setDataReadOnlyPlus(dgv, dgv.Columns.Count - 1)
            ' Data type, format and combo box lists are applied only after the values are in
            ' place, so each cell gets the type, format and drop-down for its row.
            Call setRowDataType(dgv, dataTypeRowListSpliceProgramPlus)
            Call setRowFotmat(dgv, formatRowListSpliceProgramPlus)
            ' The combo box lists are keyed by row name and limited to the new last column.
            Call setRowComboBox(dgv, comboBoxRowListSpliceProgramPlus, dgv.Columns.Count - 1)
        End If
        '終了処理
        copyDataInfo.Dispose()
    End Sub
End Class
