Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

    ''' <summary>
    ''' Builds the page for the given main form, puts the setting copy control in the lower panel and
    ''' fills the row, column and choice lists.
    ''' </summary>
    Public Sub New(ByVal _frm As frmMainteApp)
        InitializeComponent()
        frm = _frm
        AddHandler Application.Idle, AddressOf Application_Idle
        tbpSpliceProgram.Text = My.Resources.SPLICERSETTINGS_TAB_SPLICE_PROGRAM
        tbpHeaterProgram.Text = My.Resources.SPLICERSETTINGS_TAB_HEATER_PROGRAM
        tbpOperatinSettings.Text = My.Resources.SPLICERSETTINGS_TAB_OPERATION_SETTINGS
        tbpFunction.Text = My.Resources.SPLICERSETTINGS_TAB_FUNCTION_SETTINGS
        cmiOutputCsv.Text = My.Resources.COMMON_CMS_OUTPUT_SCV
        cmiCopy.Text = My.Resources.SPLICERSETTINGS_CMS_COPY

        settignCopyControl = New uctSplicerSettings_SettingCopy(frm)
        settignCopyControl.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(settignCopyControl)
        AddHandler settignCopyControl.btnOutputCsv.Click, Sub(s, e) eventCommonProc(New EventHandler(AddressOf settingCopy_CsvSave), s, e)
        AddHandler settignCopyControl.btnReadCsv.Click, Sub(s, e) eventCommonProc(New EventHandler(AddressOf settingCopy_CsvRead), s, e)
        AddHandler settignCopyControl.btnCsvCopy.Click, Sub(s, e) eventCommonProc(New EventHandler(AddressOf settingCopy_CsvWrite), s, e)
        AddHandler settignCopyControl.btnCsvCopyCancel.Click, Sub(s, e) eventCommonProc(New EventHandler(AddressOf settingCopy_CsvCancel), s, e)
        ' A finished setting copy (status 2) reloads the grids from the splicer.
        AddHandler settignCopyControl.StatusSettingCopyChanged, Sub(s, e) If settignCopyControl.status_setting_copy = 2 Then ReUpdateData()

        invisibleColumnListSpliceProgram = {"Min.", "Max."}
        invisibleColumnListHeaterProgram = {"Min.", "Max."}
        invisibleColumnListOperationSettings = {"Min.", "Max."}
        invisibleColumnListFunction = {}
        invisibleRowListSpliceProgramMgr = {}
        invisibleRowListSpliceProgramUsr = {}
        invisibleRowListSpliceProgramFiberDetection = {FIBER_DETECTION}
        invisibleRowListSpliceProgram2nd = {_2ND_ARC, _2ND_ARC_TIME, _2ND_ARC_TIME_ON, _2ND_ARC_TIME_OFF, _2ND_ARC_POWER, _2ND_ARC_WAITING_TIME}
        invisibleRowListSpliceProgramAlignMethod = {ALIGN_METHOD, AIAS}
        invisibleRowListHeaterProgramMgr = {}
        invisibleRowListHeaterProgramUsr = {}
        invisibleRowListOperationSettingsMgr = {}
        invisibleRowListOperationSettingsUsr = {}
        invisibleRowListFunctionMgr = {}
        invisibleRowListFunctionUsr = {}

        readOnlyColumnListSpliceProgram = {SPLICE_PROGRAM, "Unit"}
        readOnlyColumnListHeaterProgram = {HEATER_PROGRAM, "Unit"}
        readOnlyColumnListOperationSettings = {OPERATION_SETTINGS, "Unit"}
        readOnlyColumnListFunction = {FUNCTION_SETTINGS}
        readOnlyRowListSpliceProgram = {PROGRAM_NUMBER}
        ' The preheating items can be set from FSMA 2.50 on; before it they are shown read-only.
        readOnlyRowListHeaterProgramMgr = {HEAT_PROGRAM_NUMBER, PREHEATING_TEMPERATURE, PREHEATING_TIME}
        readOnlyRowListHeaterProgramUsr = {HEAT_PROGRAM_NUMBER, PREHEATING_TEMPERATURE, PREHEATING_TIME}
        readOnlyRowListHeaterProgramMgr_AfterVer2_50 = {HEAT_PROGRAM_NUMBER}
        readOnlyRowListHeaterProgramUsr_AfterVer2_50 = {HEAT_PROGRAM_NUMBER}
        readOnlyRowListOperationSettings = {}
        ' functionCommandSendProcess sends nothing for the date and language rows.
        readOnlyRowListFunction = {DATE_YYYY_MM_DD_HH_MM, LANGUAGE}

        comboBoxAlignMethod = {Z2C_ALIGN_METHOD_CORE, ALIGN_METHOD_DIAMETER, ALIGN_METHOD_AIAS, ALIGN_METHOD_ATTN, ALIGN_METHOD_ADAPTIVE}
        comboBoxSpliceMethod = {SPLICE_METHOD_AUTOMATIC, SPLICE_METHOD_MANUAL, SPLICE_METHOD_QUICK}
        comboBoxEstimatingMode = {ESTIMATING_MODE_HDCM, ESTIMATING_MODE_STANDARD}
        comboBoxWavelength = {WAVELENGTH_1310, WAVELENGTH_1550}
        comboBoxDisplayONOFF = {DISPLAY_ON, DISPLAY_OFF}
        comboBoxONOFF = {ONOFF_OFF, ONOFF_ON}
        comboBoxONOFF_2 = {ONOFF_OFF, ONOFF_ON1, ONOFF_ON2}
        comboBoxScreenRotation = {DISPLAY_MONIOTOR_FRONT, DISPLAY_MONIOTOR_BACK, DISPLAY_MONIOTOR_AUTO}
        comboBoxTemperatureUnit = {TEMP_UNIT_C, TEMP_UNIT_F}
        comboBoxXY = {X_OR_Y_ONLY, X_BWSIDE_Y, X_BESIDE_Y}
        comboBoxPostSpliceAction = {POST_SPLICE_NONE_OPEN, POST_SPLICE_AUTO_OPEN, POST_SPLICE_NONE_KEY}
        comboBoxSleep = {SLEEP_OFF, SLEEP_10_SEC, SLEEP_20_SEC, SLEEP_30_SEC, SLEEP_40_SEC, SLEEP_50_SEC, SLEEP_1_MIN, SLEEP_2_MIN, SLEEP_3_MIN,
                         SLEEP_4_MIN, SLEEP_5_MIN, SLEEP_6_MIN, SLEEP_7_MIN, SLEEP_8_MIN, SLEEP_9_MIN, SLEEP_10_MIN}

        comboBoxRowListSpliceProgram = New Dictionary(Of String, String()) From {
            {AUTO_POWER, comboBoxONOFF}, {FIBER_DETECTION, comboBoxONOFF}, {FIBER_PULLING, comboBoxONOFF}, {ALIGN_METHOD, comboBoxAlignMethod},
            {AIAS, comboBoxONOFF}, {SPLICE_METHOD, comboBoxSpliceMethod}, {WAVELENGTH, comboBoxWavelength}, {ESTIMATION_MODE, comboBoxEstimatingMode},
            {PROOF_TEST, comboBoxONOFF}, {BUBBLE_CHECK, comboBoxONOFF}, {_2ND_ARC, comboBoxONOFF}}
        comboBoxRowListHeaterProgram = New Dictionary(Of String, String())
        comboBoxRowListOperationSettings = New Dictionary(Of String, String()) From {
            {ARC_PAUSE, comboBoxONOFF}, {RE_ALIGN_AFTER_ARC_PAUSE, comboBoxONOFF}, {AUTO_START, comboBoxONOFF}, {HEATER_AUTO_START, comboBoxONOFF},
            {ADD_ARC, comboBoxONOFF}, {IGNORE_CLEAVE_ANGLE_LIMIT, comboBoxONOFF}, {IGNORE_CLEAVE_ERRORS, comboBoxONOFF},
            {FIBER_INSERTION_SCREEN, comboBoxXY}, {PRE_FUSION_SCREEN, comboBoxXY}, {ARC_SCREEN, comboBoxXY}, {POST_FUSION_SCREEN, comboBoxXY},
            {EST_LOSS_SCREEN, comboBoxXY}, {POSTSPLICE_ACTION_PROOF_RESET, comboBoxPostSpliceAction}}
        comboBoxRowListFunction = New Dictionary(Of String, String()) From {
            {ECO_MODE, comboBoxONOFF}, {SLEEP_BATTERY, comboBoxSleep}, {AUTO_POWER_OFF_BATTERY, comboBoxSleep}, {SLEEP_AC, comboBoxSleep},
            {AUTO_POWER_OFF_AC, comboBoxSleep}, {TEMPERATURE_UNIT, comboBoxTemperatureUnit}, {SOUND, comboBoxONOFF}, {TOUCH_SOUND, comboBoxONOFF},
            {ERROR_SOUND, comboBoxONOFF}, {SPLICE_SOUND, comboBoxONOFF}, {HEATER_SOUND, comboBoxONOFF}, {SHUTTER_SOUND, comboBoxONOFF},
            {STARTUP_SOUND, comboBoxONOFF}, {LIGHT_FOR_V_GROOVE, comboBoxONOFF}, {SCREEN_ROTATION, comboBoxScreenRotation}}
        ' The CSV gives every value as formatted text, so no row needs another type or format.
        dataTypeRowListSpliceProgram = New Dictionary(Of String, Type)
        dataTypeRowListHeaterProgram = New Dictionary(Of String, Type)
        formatRowListSpliceProgram = New Dictionary(Of String, String)
        formatRowListHeaterProgram = New Dictionary(Of String, String)

        ' The align method rows and their names are shown unless a model says otherwise.
        isAlignMethodDisp = True
        isCoreDisp = True
        isFiberDetectionDisp = True
        splcie_name_ATTN = ALIGN_METHOD_ATTN
        splcie_name_AIAS = ALIGN_METHOD_AIAS
        ' Rows per splice program column (index, then the code for each condition type, user then
        ' manager, see setDataReadOnlySpDetail): the program number is never changed. The note
        ' (row 4) can be set only from FSMA 2.50 on.
        TBL_SP_TYPE = {{PROGRAM_NUMBER_ROW_NUM, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE},
                       {4, NOT_USE, NOT_USE, NOT_USE, NOT_USE, NOT_USE, NOT_USE, NOT_USE, NOT_USE}}
        TBL_SP_TYPE_AFT_VER2_50 = {{PROGRAM_NUMBER_ROW_NUM, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE, NOT_CHANGE}}
    End Sub

    ''' <summary>Reads the settings of the connected splicer into the grids.</summary>
    Public Sub updateData()
        ReUpdateData()
    End Sub

    ''' <summary>A param of 2 scrolls the selected program tab to its last column after the reload.</summary>
    Private Sub ReUpdateData(Optional ByVal param As Integer = 0)
        If Not bgwUpdateData.IsBusy Then
            bgwUpdateData.RunWorkerAsync(param)
        End If
    End Sub

    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgwUpdateData.DoWork
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)
        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)
        Me.Invoke(New MethodInvoker(Sub()
                                        For Each dgv As DataGridView In New DataGridView() {dgvSpliceProgram, dgvHeaterProgram, dgvOperationSettings, dgvFunction}
                                            dgv.Rows.Clear()
                                            dgv.Columns.Clear()
                                        Next
                                    End Sub))

        Dim cmdRes As com_service.clsCmdResInfo = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)
        isMgrLogin = cmdRes.resText.StartsWith("MM53E00:0")
        is2ndArcDisp = (getCommandValue("SP00418") = "0001")

        cmdRes = comServiceHelper.doCommand("FT110SpliceProgramPlus.csv", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)
        fileInput = cmdRes.resFileName
        Me.Invoke(New Action(Of String, Integer)(AddressOf updateFusionSplicerSettings), fileInput, CInt(e.Argument))
        settignCopyControl.initSettingCopyControl()
    End Sub

    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSetting_Z2C_1")
                Else
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSetting_Z2C_2")
                End If
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            frm.stopProgressBar()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grids from the splice program CSV and applies visibility, read-only state, combo
    ''' boxes and tooltips, in that order (read-only and combo conversion only look at visible cells).
    ''' </summary>
    Private Sub updateFusionSplicerSettings(ByVal filePath As String, ByVal param As Integer)
        Dim grids As DataGridView() = {dgvSpliceProgram, dgvHeaterProgram, dgvOperationSettings, dgvFunction}
        For Each dgv As DataGridView In grids
            dgv.Visible = False
            setDataGridAutoSizeSetOFF(dgv)
        Next
        dispSpliceProgramCsv(filePath)
        dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgvHeaterProgram.SelectionMode = DataGridViewSelectionMode.CellSelect

        setColumnVisible(dgvSpliceProgram, invisibleColumnListSpliceProgram)
        setColumnVisible(dgvHeaterProgram, invisibleColumnListHeaterProgram)
        setColumnVisible(dgvOperationSettings, invisibleColumnListOperationSettings)
        setColumnVisible(dgvFunction, invisibleColumnListFunction)
        setRowVisible(dgvSpliceProgram, If(isMgrLogin, invisibleRowListSpliceProgramMgr, invisibleRowListSpliceProgramUsr))
        setRowVisible(dgvHeaterProgram, If(isMgrLogin, invisibleRowListHeaterProgramMgr, invisibleRowListHeaterProgramUsr))
        setRowVisible(dgvOperationSettings, If(isMgrLogin, invisibleRowListOperationSettingsMgr, invisibleRowListOperationSettingsUsr))
        setRowVisible(dgvFunction, If(isMgrLogin, invisibleRowListFunctionMgr, invisibleRowListFunctionUsr))
        If Not is2ndArcDisp Then setRowVisible(dgvSpliceProgram, invisibleRowListSpliceProgram2nd)
        If Not isAlignMethodDisp Then setRowVisible(dgvSpliceProgram, invisibleRowListSpliceProgramAlignMethod)
        If Not isFiberDetectionDisp Then setRowVisible(dgvSpliceProgram, invisibleRowListSpliceProgramFiberDetection)

        Dim readOnlyRowListHeaterProgram As String()
        If frm.isSupportFsmaVer250t72Cz2C Then
            readOnlyRowListHeaterProgram = If(isMgrLogin, readOnlyRowListHeaterProgramMgr_AfterVer2_50, readOnlyRowListHeaterProgramUsr_AfterVer2_50)
        Else
            readOnlyRowListHeaterProgram = If(isMgrLogin, readOnlyRowListHeaterProgramMgr, readOnlyRowListHeaterProgramUsr)
        End If
        setRowReadOnly(dgvSpliceProgram, readOnlyRowListSpliceProgram)
        setRowReadOnly(dgvHeaterProgram, readOnlyRowListHeaterProgram)
        setRowReadOnly(dgvOperationSettings, readOnlyRowListOperationSettings)
        setRowReadOnly(dgvFunction, readOnlyRowListFunction)
        setColumnReadOnly(dgvSpliceProgram, readOnlyColumnListSpliceProgram)
        setColumnReadOnly(dgvHeaterProgram, readOnlyColumnListHeaterProgram)
        setColumnReadOnly(dgvOperationSettings, readOnlyColumnListOperationSettings)
        setColumnReadOnly(dgvFunction, readOnlyColumnListFunction)
        setDataReadOnlySpDetail(dgvSpliceProgram, -1)
        setRowDataType(dgvSpliceProgram, dataTypeRowListSpliceProgram, -1)
        setRowDataType(dgvHeaterProgram, dataTypeRowListHeaterProgram, -1)
        setRowFotmat(dgvSpliceProgram, formatRowListSpliceProgram, -1)
        setRowFotmat(dgvHeaterProgram, formatRowListHeaterProgram, -1)
        setRowComboBox(dgvSpliceProgram, comboBoxRowListSpliceProgram, -1)
        setRowComboBox(dgvHeaterProgram, comboBoxRowListHeaterProgram, -1)
        setRowComboBox(dgvOperationSettings, comboBoxRowListOperationSettings, -1)
        setRowComboBox(dgvFunction, comboBoxRowListFunction, -1)

        setRowToolTipText(dgvSpliceProgram, readOnlyRowListSpliceProgram)
        setHpRowToolTipText(dgvHeaterProgram, readOnlyRowListHeaterProgram)
        setRowToolTipText(dgvOperationSettings, readOnlyRowListOperationSettings)
        setRowToolTipText(dgvFunction, readOnlyRowListFunction)
        setColumnToolTipText(dgvSpliceProgram, readOnlyColumnListSpliceProgram)
        setColumnToolTipText(dgvHeaterProgram, readOnlyColumnListHeaterProgram)
        setColumnToolTipText(dgvOperationSettings, readOnlyColumnListOperationSettings)
        setColumnToolTipText(dgvFunction, readOnlyColumnListFunction)

        ' The copy dialog offers the templates the programs use.
        cmbChangeSpliceTmplateList = New List(Of String)
        For Each dgvR As DataGridViewRow In dgvSpliceProgram.Rows
            If dgvR.Cells(0).Value.ToString <> TEMPLATE Then Continue For
            For Each cell As DataGridViewCell In dgvR.Cells
                If cell.ColumnIndex > MAX_VALUE_COL_NUM AndAlso cell.Value IsNot Nothing AndAlso Not cmbChangeSpliceTmplateList.Contains(cell.Value.ToString) Then
                    cmbChangeSpliceTmplateList.Add(cell.Value.ToString)
                End If
            Next
        Next

        For Each dgv As DataGridView In grids
            dgv.ImeMode = ImeMode.Disable
            If dgv.Columns.Count > 0 Then dgv.Columns(0).Frozen = True
            setNotSortable(dgv)
            setHeaderStyle(dgv)
            setDataGridAutoSizeSetON(dgv)
        Next
        If param = 2 AndAlso tabSplicerSettings.SelectedTab Is tbpSpliceProgram Then
            dgvSpliceProgram.FirstDisplayedScrollingColumnIndex = dgvSpliceProgram.Columns.Count - 1
        ElseIf param = 2 AndAlso tabSplicerSettings.SelectedTab Is tbpHeaterProgram Then
            dgvHeaterProgram.FirstDisplayedScrollingColumnIndex = dgvHeaterProgram.Columns.Count - 1
        End If
        For Each dgv As DataGridView In grids
            dgv.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Reads the splice program CSV (Shift-JIS) into the four grids. A section starts with a line
    ''' whose first field names it; that line gives the column headers. Reading stops at the
    ''' security section or at Recent. Program numbers from column 4 on are shown one higher than
    ''' stored, wavelengths get their unit, a Celsius unit converts the heater temperatures and
    ''' Sound OFF hides the sound rows.
    ''' </summary>
    Private Sub dispSpliceProgramCsv(ByVal filePath As String)
        If Not IO.File.Exists(filePath) Then
            Throw New ApplicationException
        End If
        Dim isCelsius As Boolean = False
        Dim isSoundOn As Boolean = False
        Dim target As DataGridView = Nothing
        Dim sections As New Dictionary(Of String, DataGridView) From {
            {SPLICE_PROGRAM, dgvSpliceProgram}, {HEATER_PROGRAM, dgvHeaterProgram}, {OPERATION_SETTINGS, dgvOperationSettings}, {FUNCTION_SETTINGS, dgvFunction}}
        Try
            Using parser As New TextFieldParser(filePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
                parser.Delimiters = New String() {","}
                While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields
                    If fields(0) = SECURITY_SETTINGS OrElse fields(0) = RECENT Then Exit While
                    If sections.ContainsKey(fields(0)) Then
                        target = sections(fields(0))
                        For i As Integer = 0 To fields.Length - 1
                            target.Columns.Add("col" & (i + 1).ToString, fields(i))
                        Next
                        Continue While
                    End If
                    If target Is Nothing Then Continue While

                    If fields(0) = PROGRAM_NUMBER AndAlso (target Is dgvSpliceProgram OrElse target Is dgvHeaterProgram) Then
                        For i As Integer = MAX_VALUE_COL_NUM + 1 To fields.Length - 1
                            fields(i) = (Convert.ToInt32(fields(i)) + 1).ToString
                        Next
                    ElseIf fields(0) = WAVELENGTH AndAlso target Is dgvSpliceProgram Then
                        For i As Integer = MAX_VALUE_COL_NUM + 1 To fields.Length - 1
                            fields(i) = fields(i) & "um"
                        Next
                    ElseIf fields(0) = TEMPERATURE_UNIT AndAlso target Is dgvFunction Then
                        isCelsius = (fields(1) = TEMP_UNIT_C)
                    ElseIf fields(0) = SOUND AndAlso target Is dgvFunction Then
                        isSoundOn = (fields(1) = ONOFF_ON)
                    End If
                    target.Rows.Add(fields)
                End While
            End Using
            If isCelsius Then changeDegreeDisplay(True)
            If Not isSoundOn Then changeSound(False)
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rows named in comboBoxList become combo cells holding the listed choices, in the visible,
    ''' editable cells (only column addCol when it is above 0). Cells without a value stay text cells.
    ''' </summary>
    Private Sub setRowComboBox(ByVal dgv As DataGridView, ByVal comboBoxList As Dictionary(Of String, String()), Optional ByVal addCol As Integer = -1)
        For Each row As DataGridViewRow In dgv.Rows
            If Not comboBoxList.ContainsKey(row.Cells(0).Value.ToString) OrElse comboBoxList(row.Cells(0).Value.ToString) Is Nothing Then Continue For
            For Each col As DataGridViewColumn In dgv.Columns
                If addCol > 0 AndAlso col.Index <> addCol Then Continue For
                If Not col.Visible OrElse dgv.Item(col.Index, row.Index).ReadOnly Then Continue For
                Dim setVal As Object = dgv.Item(col.Index, row.Index).Value
                If setVal Is Nothing Then Continue For
                Dim cellCombo As New DataGridViewComboBoxCell
                cellCombo.Items.AddRange(comboBoxList(row.Cells(0).Value.ToString))
                cellCombo.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                replaceCell(dgv, col.Index, row.Index, cellCombo)
                ' A value outside the choices leaves the combo empty rather than failing to draw.
                If cellCombo.Items.Contains(setVal) Then dgv.Item(col.Index, row.Index).Value = setVal
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds the program chosen in the copy dialog on the splicer: the source program is copied into
    ''' the new number (SC03), then every value of the dialog is written with the command the
    ''' setting copy uses for that row. Values not set or not applicable are left as copied.
    ''' </summary>
    Private Sub spliceProgramAddProcess(ByVal copyDataInfo As frmAddSpliceProgramZ2C.clsCopyDataInfo, ByVal sCopyProgramNumber As String)
        ' settingCopy_SpliceProgram_CreateCommand reads the program number from row 0 of the column.
        Dim newProgram As New DataGridView
        newProgram.Columns.Add("col1", PROGRAM_NUMBER)
        newProgram.Rows.Add(copyDataInfo.sProgramNumberVal)

        sendCommand(SC_CMD_COPY & sCopyProgramNumber.PadLeft(3, "0"c) & copyDataInfo.sProgramNumberVal.PadLeft(3, "0"c))
        With copyDataInfo
            ' In grid row order (see spliceProgramCopyProcess).
            Dim values As String() = {.sProgramNumberVal, .sNameNameVal, .sAbbreviatedNameVal, .sTemplateVal, .sNoteVal, .sArcPowerVal,
                .sAutoPowerVal, .sGapsetPositionVal, .sCleaningArcTimeVal, .sGapVal, .sCleaveAngleLimitVal, .sFiberDetectionVal,
                .sCoreAngleLimitVal, .sArcTimeVal, .sPrefuseTimeVal, .sPrefusePowerVal, .sOverlapVal, .sFiberPullingVal,
                .sFiberPullingStartVal, .sFiberPullingLengthVal, .sFiberPullingSpeedVal, .sAlignMethodVal, .sAIASVal, .sSpliceMethodVal,
                .sMFDMismatchCoefVal, .sTargetLossVal, .sFiberCoreOffsetforATTNVal, .sATTNCoefVal, .sWavelengthVal, .sMFDLVal, .sMFDRVal,
                .sEstLossCoefVal, .sMinimumLossVal, .sEstLossLimitVal, .sRearcTimeVal, .sEstimationModeVal, .sRearcPowerVal, .sProofTestVal,
                .sBubbleCheckVal, .s2ndArcVal, .s2ndArcTimeVal, .s2ndArcTimeOnVal, .s2ndArcTimeOffVal, .s2ndArcPowerVal, .s2ndArcWaitingTimeVal}
            For r As Integer = 1 To values.Length - 1
                If String.IsNullOrEmpty(values(r)) OrElse values(r) = NOT_USE_STR OrElse values(r) = "---" Then Continue For
                Dim cmd As String = settingCopy_SpliceProgram_CreateCommand(newProgram, r, 0, values(r))
                If cmd <> "" Then sendCommand(cmd)
            Next
        End With
    End Sub

    Private Sub settingCopy_CsvCancel()
        settignCopyControl.initSettingCopyControl()
        ReUpdateData()
    End Sub

    ''' <summary>Saves the grid of the selected tab as a setting copy CSV.</summary>
    Private Sub settingCopy_CsvSave()
        Dim info As String = String.Join(",", New String() {If(isMgrLogin, SPST_INFO_ON, SPST_INFO_OFF), If(is2ndArcDisp, SPST_INFO_ON, SPST_INFO_OFF),
                                                           If(isAlignMethodDisp, SPST_INFO_ON, SPST_INFO_OFF), If(isCoreDisp, SPST_INFO_ON, SPST_INFO_OFF)})
        saveSettingCsv(tabSplicerSettings.SelectedTab.Name, {dgvSpliceProgram, dgvHeaterProgram, dgvOperationSettings, dgvFunction}, info)
    End Sub

    Private Sub cmiOutputCsv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiOutputCsv.Click
        eventCommonProc(New EventHandler(AddressOf settingCopy_CsvSave), sender, e, True)
    End Sub

    ''' <summary>
    ''' A right click on a program column of the splice or heater grid selects it and offers Copy;
    ''' elsewhere only the CSV output is offered.
    ''' </summary>
    Private Sub dgv_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) _
        Handles dgvSpliceProgram.CellMouseDown, dgvHeaterProgram.CellMouseDown, dgvOperationSettings.CellMouseDown, dgvFunction.CellMouseDown
        Try
            If e.Button <> MouseButtons.Right Then Return
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            cmsSplicerSettings.Items.Clear()
            cmsSplicerSettings.Items.Add(cmiOutputCsv)
            If (dgv Is dgvSpliceProgram OrElse dgv Is dgvHeaterProgram) AndAlso MAX_VALUE_COL_NUM < e.ColumnIndex Then
                dgv.ClearSelection()
                dgv.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
                dgv.Columns(e.ColumnIndex).Selected = True
                cmsSplicerSettings.Items.Add(cmiCopy)
            End If
        Catch ex As Exception
            checkException(ex)
        End Try
    End Sub

    Private Sub cmiCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiCopy.Click
        Try
            If tabSplicerSettings.SelectedTab Is tbpSpliceProgram Then
                spliceProgramCopyProcess(dgvSpliceProgram)
            ElseIf tabSplicerSettings.SelectedTab Is tbpHeaterProgram Then
                heaterProgramCopyProcess(dgvHeaterProgram)
            End If
        Catch ex As Exception
            checkException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' An edited cell is checked, then sent to the splicer. A changed switch row re-applies the
    ''' editable state of the rows it governs in that column.
    ''' </summary>
    Private Sub dgv_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) _
        Handles dgvSpliceProgram.CellValidating, dgvHeaterProgram.CellValidating, dgvOperationSettings.CellValidating, dgvFunction.CellValidating
        Try
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            If Not isCellEdited(dgv, e) Then Return

            If dgv Is dgvSpliceProgram Then
                uctSplicerSettings_T72.spliceProgramValidatingProcess(dgv, e)
                If e.Cancel Then Return
                spliceProgramCommandSendProcess(dgv, e)
                Select Case dgv(0, e.RowIndex).Value.ToString
                    Case FIBER_PULLING
                        setDataSpFiberPulling(dgv, e.ColumnIndex, e.FormattedValue.ToString)
                    Case _2ND_ARC
                        setDataSp2ndArc(dgv, e.ColumnIndex, e.FormattedValue.ToString)
                End Select
            ElseIf dgv Is dgvHeaterProgram Then
                heaterProgramValidatingProcess(dgv, e)
                If Not e.Cancel Then heaterProgramCommandSendProcess(dgv, e)
            ElseIf dgv Is dgvOperationSettings Then
                opeartionSettingsValidatingProcess(dgv, e)
                If Not e.Cancel Then opeartionSettingsCommandSendProcess(dgv, e)
            Else
                functionValidatingProcess(dgv, e)
                If Not e.Cancel Then functionCommandSendProcess(dgv, e)
            End If
        Catch ex As Exception
            checkException(ex)
        End Try
    End Sub

End Class
