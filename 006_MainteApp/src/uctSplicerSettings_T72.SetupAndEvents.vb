Imports System.ComponentModel

Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

#Region "Row and column lists"

    ''' <summary>Name of the two placeholder rows that stand for the NanoTune rows on models other than the 72C+.</summary>
    Private Const DUMMY As String = "DUMMY"
    Private Const TEMP_UNIT_C As String = "Centigrade"
    Private Const SECURITY_SETTINGS As String = "Security Settings"
    Private Const ONOFF_OFF As String = "OFF"

    Private invisibleRowListSpliceProgramUsr As String()
    Private invisibleRowListHeaterProgramUsr As String()
    Private invisibleRowListOperationSettingsUsr As String()
    Private invisibleRowListFunctionUsr As String()

    Private readOnlyColumnListSpliceProgram As String() = {SPLICE_PROGRAM, "Unit"}
    Private readOnlyColumnListHeaterProgram As String() = {HEATER_PROGRAM, "Unit"}
    Private readOnlyColumnListOperationSettings As String() = {OPERATION_SETTINGS, "Unit"}
    Private readOnlyColumnListFunction As String() = {FUNCTION_SETTINGS}

    Private readOnlyRowListSpliceProgram As String() = {"Program Number"}
    ''' <summary>The preheating items can be set from FSMA 2.50 on; before it they are shown read-only.</summary>
    Private readOnlyRowListHeaterProgramMgr As String() = {"Program Number", PREHEATING_TEMPERATURE, PREHEATING_TIME}
    Private readOnlyRowListHeaterProgramUsr As String() = {"Program Number", PREHEATING_TEMPERATURE, PREHEATING_TIME}
    Private readOnlyRowListHeaterProgramMgr_AfterVer2_50 As String() = {"Program Number"}
    Private readOnlyRowListHeaterProgramUsr_AfterVer2_50 As String() = {"Program Number"}
    Private readOnlyRowListOperationSettings As String() = {}
    ''' <summary>functionCommandSendProcess sends nothing for the date and language rows.</summary>
    Private readOnlyRowListFunction As String() = {DATE_YYYY_MM_DD_HH_MM, LANGUAGE}

    ''' <summary>The CSV gives every value as formatted text, so no row needs another type or format.</summary>
    Private dataTypeRowListSpliceProgram As New Dictionary(Of String, Type)
    Private dataTypeRowListHeaterProgram As New Dictionary(Of String, Type)
    Private dataTypeRowListOperationSettings As New Dictionary(Of String, Type)
    Private formatRowListSpliceProgram As New Dictionary(Of String, String)
    Private formatRowListHeaterProgram As New Dictionary(Of String, String)
    Private formatRowListOperationSettings As New Dictionary(Of String, String)

    ''' <summary>Choices, in the texts SplicePlogramPlus_StrToCode and SpliceProgramPlus_SleepStrToCode turn into codes.</summary>
    Private comboBoxONOFF As String() = {ONOFF_OFF, ONOFF_ON}
    Private comboBoxDisplayONOFF As String() = {DISPLAY_ON, DISPLAY_OFF}
    Private comboBoxAlignMethod As String() = {ALIGN_METHOD_CORE, ALIGN_METHOD_DIAMETER, AIAS, ALIGN_METHOD_ATTN, ALIGN_METHOD_ADAPTIVE}
    Private comboBoxSpliceMethod As String() = {SPLICE_METHOD_AUTOMATIC, SPLICE_METHOD_MANUAL, "Quick"}
    Private comboBoxEstimatingMode As String() = {ESTIMATING_MODE_HDCM, "Standard"}
    Private comboBoxWavelength As String() = {WAVELENGTH_1310, WAVELENGTH_1550}
    Private comboBoxXY As String() = {X_OR_Y_ONLY, X_BWSIDE_Y, X_BESIDE_Y}
    Private comboBoxPostSpliceAction As String() = {POST_SPLICE_NONE_OPEN, POST_SPLICE_AUTO_OPEN, POST_SPLICE_NONE_KEY}
    Private comboBoxScreenRotation As String() = {DISPLAY_MONIOTOR_FRONT, DISPLAY_MONIOTOR_BACK, DISPLAY_MONIOTOR_AUTO}
    Private comboBoxTemperatureUnit As String() = {TEMP_UNIT_C, TEMP_UNIT_F}
    Private comboBoxSleep As String() = {ONOFF_OFF, SLEEP_10_SEC, SLEEP_20_SEC, SLEEP_30_SEC, SLEEP_40_SEC, SLEEP_50_SEC, SLEEP_1_MIN, SLEEP_2_MIN, SLEEP_3_MIN,
                                         SLEEP_4_MIN, SLEEP_5_MIN, SLEEP_6_MIN, SLEEP_7_MIN, SLEEP_8_MIN, SLEEP_9_MIN, SLEEP_10_MIN}

    Private comboBoxRowListSpliceProgram As Dictionary(Of String, String())
    Private comboBoxRowListHeaterProgram As New Dictionary(Of String, String())
    Private comboBoxRowListOperationSettings As Dictionary(Of String, String())
    Private comboBoxRowListFunction As Dictionary(Of String, String())

#End Region

    ''' <summary>
    ''' Builds the page for the given main form and puts the setting copy control in the lower panel.
    ''' </summary>
    Public Sub New(ByVal _frm As frmMainteApp)
        InitializeComponent()
        frm = _frm
        AddHandler Application.Idle, AddressOf Application_Idle
        AddHandler cmiOutputCsv.Click, AddressOf cmiOutputCsv_Click
        tbpSpliceProgram.Text = My.Resources.SPLICERSETTINGS_TAB_SPLICE_PROGRAM
        tbpHeaterProgram.Text = My.Resources.SPLICERSETTINGS_TAB_HEATER_PROGRAM
        tbpOperatinSettings.Text = My.Resources.SPLICERSETTINGS_TAB_OPERATION_SETTINGS
        tbpFunction.Text = My.Resources.SPLICERSETTINGS_TAB_FUNCTION_SETTINGS
        cmiOutputCsv.Text = My.Resources.COMMON_CMS_OUTPUT_SCV
        cmiCopy.Text = My.Resources.SPLICERSETTINGS_CMS_COPY

        settignCopyControl = New uctSplicerSettings_SettingCopy(frm)
        settignCopyControl.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(settignCopyControl)
        AddHandler settignCopyControl.btnOutputCsv.Click, AddressOf btnOutputCsv_Click
        AddHandler settignCopyControl.btnReadCsv.Click, AddressOf btnReadCsv_Click
        AddHandler settignCopyControl.btnCsvCopy.Click, AddressOf btnCsvCopy_Click
        AddHandler settignCopyControl.btnCsvCopyCancel.Click, AddressOf btnCsvCopyCancel_Click
        AddHandler settignCopyControl.StatusSettingCopyChanged, AddressOf settignCopyControl_StatusSettingCopyChanged

        invisibleColumnListSpliceProgram = {"Min.", "Max."}
        invisibleColumnListHeaterProgram = {"Min.", "Max."}
        invisibleColumnListOperationSettings = {"Min.", "Max."}
        invisibleColumnListFunction = {}
        splcie_name_ATTN = ALIGN_METHOD_ATTN
        invisibleRowListSpliceProgram2nd = {_2ND_ARC, _2ND_ARC_TIME, _2ND_ARC_TIME_ON, _2ND_ARC_TIME_OFF, _2ND_ARC_POWER, _2ND_ARC_WAITING_TIME}
        invisibleRowListHeaterProgramMgr = {}
        invisibleRowListHeaterProgramUsr = {}
        invisibleRowListOperationSettingsMgr = {}
        invisibleRowListOperationSettingsUsr = {}
        invisibleRowListFunctionMgr = {}
        invisibleRowListFunctionUsr = {}

        comboBoxRowListSpliceProgram = New Dictionary(Of String, String()) From {
            {AUTO_POWER, comboBoxONOFF}, {FIBER_DETECTION, comboBoxONOFF}, {FIBER_PULLING, comboBoxONOFF}, {ALIGN_METHOD, comboBoxAlignMethod},
            {AIAS, comboBoxONOFF}, {NANO_TUNE, comboBoxONOFF}, {SPLICE_METHOD, comboBoxSpliceMethod}, {WAVELENGTH, comboBoxWavelength},
            {ESTIMATION_MODE, comboBoxEstimatingMode}, {PROOF_TEST, comboBoxONOFF}, {BUBBLE_CHECK, comboBoxONOFF}, {_2ND_ARC, comboBoxONOFF}}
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

        ' Rows per splice program column (index, then the code for each condition type, user then
        ' manager, see setDataReadOnlySpDetail): the program number is never changed. The note
        ' can be set only from FSMA 2.50 on.
        TBL_SP_TYPE = {{SP_ROW.ROW_NUM_PROGRAM_NUMBER, 0, 0, 0, 0, 0, 0, 0, 0},
                       {SP_ROW.ROW_NUM_NOTE, 1, 1, 1, 1, 1, 1, 1, 1}}
        TBL_SP_TYPE_AFT_VER2_50 = {{SP_ROW.ROW_NUM_PROGRAM_NUMBER, 0, 0, 0, 0, 0, 0, 0, 0}}
    End Sub

    ''' <summary>Reads the settings of the connected splicer into the grids.</summary>
    Public Sub updateData()
        ' The NanoTune rows exist on the 72C+ only; elsewhere two DUMMY rows hold their place.
        If frm.is72CPlus Then
            invisibleRowListSpliceProgramMgr = {}
        Else
            invisibleRowListSpliceProgramMgr = {DUMMY, DUMMY}
        End If
        invisibleRowListSpliceProgramUsr = invisibleRowListSpliceProgramMgr
        ReUpdateData()
    End Sub

    ''' <summary>param goes to updateFusionSplicerSettings (PRM.AFTER_COPY scrolls to the new program).</summary>
    Private Sub ReUpdateData(Optional ByVal param As Integer = 0)
        If Not bgwUpdateData.IsBusy Then
            bgwUpdateData.RunWorkerAsync(param)
        End If
    End Sub

    Private Sub ReUpdateDataAfterCopy()
        ReUpdateData(PRM.AFTER_COPY)
    End Sub

    ''' <summary>
    ''' Condition type of a splice program: program 1 is the full auto program, the other auto
    ''' programs up to 10 (the range the Z2C page treats apart as well) are auto personal, every
    ''' later program is personal.
    ''' </summary>
    Private Function getSpCondType(ByVal programNumber As Integer) As SP_COND_TYPE
        If programNumber = 1 Then
            Return SP_COND_TYPE.AUTO_FULL
        ElseIf programNumber <= 10 Then
            Return SP_COND_TYPE.AUTO_PERSONAL
        End If
        Return SP_COND_TYPE.PERSONAL
    End Function

    Private Sub clearDataGridView()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf clearDataGridView))
        Else
            For Each dgv As DataGridView In New DataGridView() {dgvSpliceProgram, dgvHeaterProgram, dgvOperationSettings, dgvFunction}
                dgv.Rows.Clear()
                dgv.Columns.Clear()
            Next
        End If
    End Sub

    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgwUpdateData.DoWork
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)
        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)
        clearDataGridView()

        Dim cmdRes As com_service.clsCmdResInfo = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)
        isMgrLogin = cmdRes.resText.StartsWith("MM53E00:0")
        is2ndArcDisp = (getCommandValue("SP00418") = "0001")
        ' The arc test dialog and pass/fail switches exist from VER_T72C_BT_AND_PASSFAIL_OK on; -1 marks them absent.
        arcTestDialogSetting = -1
        passFailDispSw = -1
        If settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion >= VER_T72C_BT_AND_PASSFAIL_OK Then
            arcTestDialogSetting = CInt(getCommandValue(FUNCTION_CMD_GET & FMT4(T72_OP_PARAM.OP_ARCTEST_DIALOG_SW)))
            passFailDispSw = CInt(getCommandValue(FUNCTION_CMD_GET & FMT4(T72_OP_PARAM.OP_PASS_FAIL_SW)))
        End If

        cmdRes = comServiceHelper.doCommand("FT110SpliceProgramPlus.csv", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)
        updateFusionSplicerSettings(cmdRes.resFileName, CInt(e.Argument))
        settignCopyControl.initSettingCopyControl()
    End Sub

    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSetting_T72_1")
                Else
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSetting_T72_2")
                End If
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            frm.stopProgressBar()
        End Try
    End Sub

    ''' <summary>A finished setting copy (status 2) reloads the grids from the splicer.</summary>
    Private Sub settignCopyControl_StatusSettingCopyChanged(ByVal sender As Object, ByVal e As EventArgs)
        If settignCopyControl.status_setting_copy = 2 Then ReUpdateData()
    End Sub

    Private Sub settingCopy_CsvCancel()
        settignCopyControl.initSettingCopyControl()
        ReUpdateData(PRM.CANCEL_SETTEING_COPY)
    End Sub

    ''' <summary>Saves the grid of the selected tab as a setting copy CSV.</summary>
    Private Sub settingCopy_CsvSave()
        Dim info As String = If(isMgrLogin, SPST_INFO_ON, SPST_INFO_OFF) & "," & If(is2ndArcDisp, SPST_INFO_ON, SPST_INFO_OFF) _
                             & "," & arcTestDialogSetting.ToString & "," & passFailDispSw.ToString
        saveSettingCsv(tabSplicerSettings.SelectedTab.Name, {dgvSpliceProgram, dgvHeaterProgram, dgvOperationSettings, dgvFunction}, info)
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
            If (dgv Is dgvSpliceProgram OrElse dgv Is dgvHeaterProgram) AndAlso 3 < e.ColumnIndex Then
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
                programCopyProcess(TYPE_INFO.SP)
            ElseIf tabSplicerSettings.SelectedTab Is tbpHeaterProgram Then
                programCopyProcess(TYPE_INFO.HP)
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
                spliceProgramValidatingProcess(dgv, e)
                If e.Cancel Then Return
                spliceProgramCommandSendProcess(dgv, e)
                Select Case dgv(0, e.RowIndex).Value.ToString
                    Case FIBER_PULLING
                        setDataSpFiberPulling(dgv, e.ColumnIndex, e.FormattedValue.ToString)
                    Case _2ND_ARC
                        setDataSp2ndArc(dgv, e.ColumnIndex, e.FormattedValue.ToString)
                    Case NANO_TUNE
                        setDataSpNanoTune(dgv, e.ColumnIndex, e.FormattedValue.ToString)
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
