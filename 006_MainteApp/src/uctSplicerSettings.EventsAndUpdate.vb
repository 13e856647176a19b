' Loads, shows and edits the splicer-settings grids for splice programs, heater programs and
' functions, and handles their right-click menus for CSV export and column copy. updateData sets
' per-type lists and starts bgwUpdateData. Its DoWork sends serial commands to read the login and
' second-arc states, then requests the settings file and passes its path to
' updateFusionSplicerSettings. That method runs on the UI thread and rebuilds the grids.
' isMgrLogin and is2ndArcDisp are set by the worker and later read by the mouse-down handlers and
' the layout code. Each cell edit is validated, then turned into a command for the connected
' splicer.
Option Explicit On

Imports common.modUtil

Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "Constant declaration"
    ''----------------------------------------------------------------------
    '' Constant
    ''----------------------------------------------------------------------

#End Region

#Region "Variable declaration"
    ''----------------------------------------------------------------------
    '' Variables
    ''----------------------------------------------------------------------

    ''----------------------------------------------------------------------
    ''----------------------------------------------------------------------

#End Region

#Region "User control event method"
    ''----------------------------------------------------------------------
    '' Event method of UserControl
    ''----------------------------------------------------------------------
    Private Sub dgvSpliceProgram_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSpliceProgram.CellMouseDown
        Try
            ' Only a right click changes anything. The context menu is rebuilt on every right
            ' click, so Copy appears only when the column chosen here passes the check below.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' selectColumn is a threshold. Copy is offered only for columns whose index is
                ' strictly greater than it.
                Dim selectColumn As Integer = 0
                ' For a 71CPlus unit that is not under manager login, selectColumn equals the
                ' clicked column, so the check below fails and only CSV export is offered.
                If frm.is71CPlus Then
                    If Not isMgrLogin Then
                        selectColumn = e.ColumnIndex
                    Else
                        Try
                            ' Reads row 0 of the clicked column as an integer. If the cell is
                            ' empty or not numeric, or the click was on the row header (column
                            ' -1), an exception sends control to the Catch, which also blocks
                            ' Copy.
                            Dim iSel As Integer = CType(dgvSpliceProgram.Item(e.ColumnIndex, 0).Value.ToString, Integer)
                            ' Example: if row 0 holds a value above HEATER_ID_NAME_MAX, the
                            ' threshold drops to 0, so any column from 1 up gets Copy. A value at
                            ' or below the limit keeps the threshold at the clicked column, so
                            ' only CSV export is offered.
                            If iSel > HEATER_ID_NAME_MAX Then
                                selectColumn = 0
                            Else
                                selectColumn = e.ColumnIndex
                            End If
                        Catch ex As Exception
                            selectColumn = e.ColumnIndex
                        End Try
                    End If
                ElseIf isMultiCore Then
                    ' Multi-core units offer Copy only from column 7 onward. Other units offer it
                    ' from column 5 onward, because of the threshold of 4 below.
                    selectColumn = 6
                Else
                    selectColumn = 4
                End If
                ' Example on a non-71CPlus single-core unit: a right click on column 5 gives 4 <
                ' 5, so the whole column is selected and Copy is offered. A click on column 3
                ' offers only CSV export.
                If selectColumn < e.ColumnIndex Then
                    dgvSpliceProgram.ClearSelection()
                    ' Column selection needs ColumnHeaderSelect mode. updateFusionSplicerSettings
                    ' sets the mode back to CellSelect on each refresh.
                    dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
                    dgvSpliceProgram.Columns(e.ColumnIndex).Selected = True

                    ' The menu is cleared before items are added so that entries from an earlier
                    ' right click on any grid do not pile up.
                    cmsSplicerSettings.Items.Clear()
                    cmsSplicerSettings.Items.Add(Me.cmiOutputCsv)
                    cmsSplicerSettings.Items.Add(Me.cmiCopy)
                Else
                    cmsSplicerSettings.Items.Clear()
                    cmsSplicerSettings.Items.Add(Me.cmiOutputCsv)
                End If
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

    Private Sub dgvHeaterProgram_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvHeaterProgram.CellMouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Copy is offered only for columns after 3, and on 71CPlus units only under
                ' manager login. Other units always qualify when the column index is high enough.
                If 3 < e.ColumnIndex AndAlso (Not frm.is71CPlus Or (frm.is71CPlus And isMgrLogin)) Then
                    dgvHeaterProgram.ClearSelection()
                    dgvHeaterProgram.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
                    dgvHeaterProgram.Columns(e.ColumnIndex).Selected = True

                    cmsSplicerSettings.Items.Clear()
                    cmsSplicerSettings.Items.Add(Me.cmiOutputCsv)
                    cmsSplicerSettings.Items.Add(Me.cmiCopy)
                Else
                    cmsSplicerSettings.Items.Clear()
                    cmsSplicerSettings.Items.Add(Me.cmiOutputCsv)
                End If
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

    Private Sub dgvFunction_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvFunction.CellMouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The function grid offers only CSV export, which matches cmiCopy_Click doing
                ' nothing for tab 2.
                cmsSplicerSettings.Items.Clear()
                cmsSplicerSettings.Items.Add(Me.cmiOutputCsv)
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

    Private Sub tabSplicerSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabSplicerSettings.SelectedIndexChanged
        Try

        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub


    Private Sub bgwUpdateData_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork

        '会社-言語を取得
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        ' Runs on the worker thread. The culture is set first so that resource strings and number
        ' formats follow the configured language on this thread.
        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)
        ''----------------------------------------------------------------------
        '' Initialize components
        ''----------------------------------------------------------------------
        Me.clearDataGridView()

        ''----------------------------------------------------------------------
        '' Get data from fusion splicer
        ''----------------------------------------------------------------------
        Dim comServiceHelper As New clsComServiceHelper
        ' Every doCommand reply goes through checkSerialComResult before it is used. Any exception
        ' thrown in DoWork reaches bgwUpdateData_RunWorkerCompleted through e.Error.
        Dim cmdRes As com_service.clsCmdResInfo = Nothing

        'MGRログインしているか確認
        If frm.is71CPlus Then
            ' These two queries run only for 71CPlus units. Their results drive the Copy rules,
            ' the visible function rows and whether the second-arc rows are shown.
            cmdRes = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(cmdRes)
            ' isMgrLogin is set to True only when the reply begins with this exact prefix.
            If cmdRes.resText.StartsWith("MM53E00:0") Then
                isMgrLogin = True
            End If

            '2ndArcのON/OFF
            cmdRes = comServiceHelper.doCommand("SP00418", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(cmdRes)
            ' is2ndArcDisp is set to True only on this exact reply prefix. Any other reply leaves
            ' it as it was.
            If cmdRes.resText.StartsWith("SP0E0:0418=0001") Then
                is2ndArcDisp = True
            End If
        End If
        ' The settings-file request differs by model: FT01015 for 71CPlus and Z1CPlus units,
        ' FT01014 for all others.
        Dim strFT As String = "FT01014"
        If frm.is71CPlus OrElse frm.isZ1CPlus Then
            strFT = "FT01015"
        End If

        cmdRes = comServiceHelper.doCommand(strFT, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(cmdRes)

        ' The reply carries a file path, not the data itself. updateFusionSplicerSettings loads
        ' that file into the grids on the UI thread.
        Me.updateFusionSplicerSettings(cmdRes.resFileName)


    End Sub

    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        Try
            ' clsMainteAppException carries a message fit to show the user. Any other exception is
            ' shown with the generic undefined-error text. Both calls pass their own tag string.
            If e.Error IsNot Nothing Then
                If TypeOf e.Error Is clsMainteAppException Then
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSetting_1")
                ElseIf TypeOf e.Error Is Exception Then
                    ' The error object is passed in both cases, so details are still available
                    ' beside the generic message.
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSetting_2")
                End If
            ElseIf e.Cancelled Then

            End If
        Catch ex As Exception
            modBillion.pbLogWriter.writeError(ex)
        Finally
            ' Stopping the progress bar in Finally ends the busy display whether the refresh
            ' succeeded, failed, or failed while showing the error box.
            frm.stopProgressBar()
        End Try
    End Sub

#End Region

#Region "Context menu event method"
    ''----------------------------------------------------------------------
    '' Event method of Context Menu
    ''----------------------------------------------------------------------
    Private Sub cmiOutputCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'ファイル作成時刻(各スプライステーブルごとに生成)
        Dim currentDateForSplicePrograms As String = ""
        Dim currentDateForHeatarPrograms As String = ""
        Dim currentDateForFunctions As String = ""

        ' 英語ならddMMyyyyHHmmssの形式
        Dim language As String = settingInfoAccessHelper.getFixedMainteAppInfo.language
        ' Only the language code "en" gets the day-first timestamp. Every other language gets
        ' year-first. Both forms are 14 digits with no separators, which keeps them usable in file
        ' names.
        If language = "en" Then

            ' ファイルの初期値は英語版の日付形式
            currentDateForSplicePrograms = "SplicePrograms_" + DateTime.Now.ToString("ddMMyyyyHHmmss") + ".csv"
            currentDateForHeatarPrograms = "HeaterPrograms_" + DateTime.Now.ToString("ddMMyyyyHHmmss") + ".csv"
            currentDateForFunctions = "Functions_" + DateTime.Now.ToString("ddMMyyyyHHmmss") + ".csv"

        Else
            ' それ以外はyyyyMMddHHmmssの形式
            currentDateForSplicePrograms = "SplicePrograms_" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".csv"
            currentDateForHeatarPrograms = "HeaterPrograms_" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".csv"
            currentDateForFunctions = "Functions_" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".csv"
        End If

        ''----------------------------------------------------------------------
        '' Output .csv file
        ''----------------------------------------------------------------------
        If Me.tabSplicerSettings.SelectedIndex = 0 Then
            ''----------------------------------------------------------------------
            'スプライスプログラムテーブル
            commonLogic.OutputCsv(frm, Me.dgvSpliceProgram, currentDateForSplicePrograms, False)
        ElseIf Me.tabSplicerSettings.SelectedIndex = 1 Then
            ''----------------------------------------------------------------------
            'ヒータープログラムテーブル
            commonLogic.OutputCsv(frm, Me.dgvHeaterProgram, currentDateForHeatarPrograms, False)
        ElseIf Me.tabSplicerSettings.SelectedIndex = 2 Then
            ''----------------------------------------------------------------------
            '機能テーブル
            commonLogic.OutputCsv(frm, Me.dgvFunction, currentDateForFunctions, False)
        End If
    End Sub

    ''' <summary>
    ''' Copy logic depends on the active tab. Tab 0 uses the Plus variant for 71CPlus units, tab 1
    ''' copies the heater program, and tab 2 has no copy action.
    ''' </summary>
    Private Sub cmiCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiCopy.Click
        Try
            ' The tab index decides which grid is copied, not the grid that was right-clicked. The
            ' two match because each grid sits on its own tab.
            If Me.tabSplicerSettings.SelectedIndex = 0 Then
                ''----------------------------------------------------------------------
                'スプライスプログラムテーブル
                If frm.is71CPlus Then
                    spliceProgramCopyProcessPlus(Me.dgvSpliceProgram)
                Else
                    spliceProgramCopyProcess(Me.dgvSpliceProgram)
                End If


            ElseIf Me.tabSplicerSettings.SelectedIndex = 1 Then
                ''----------------------------------------------------------------------
                'ヒータープログラムテーブル
                heaterProgramCopyProcess(Me.dgvHeaterProgram)
            ElseIf Me.tabSplicerSettings.SelectedIndex = 2 Then
                ''----------------------------------------------------------------------
                '機能テーブル
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

#End Region

#Region "DataGridView event method"
    ''----------------------------------------------------------------------
    '' Event method of DataGridView
    ''----------------------------------------------------------------------
    Private Sub dgvSpliceProgram_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvSpliceProgram.CellValidating
        Try
            Dim senderGrid As DataGridView = DirectCast(sender, DataGridView)
            ''----------------------------------------------------------------------
            ''Validating process
            ''----------------------------------------------------------------------
            If Not isCellEdited(senderGrid, e) Then
                ' Unchanged cells skip validation and send no command, so leaving a cell without
                ' editing it sends nothing to the splicer.
                Return
            End If

            ' The validating step can set e.Cancel. That keeps the editor open and stops any
            ' command from being sent below.
            If frm.is71CPlus Then
                spliceProgramValidatingProcessPlus(senderGrid, e)
            Else
                spliceProgramValidatingProcess(senderGrid, e)
            End If

            ''----------------------------------------------------------------------
            ''Command send process
            ''----------------------------------------------------------------------
            If Not e.Cancel Then
                ' On 71CPlus units the command for the edited cell is sent first. Only then is the
                ' value copied to the other program columns.
                If frm.is71CPlus Then
                    spliceProgramCommandSendProcessPlus(senderGrid, e)

                    '項目名を取得
                    Dim itemName As String = senderGrid.Item(0, e.RowIndex).Value.ToString
                    ' During validation the new text is in EditedFormattedValue, not yet in Value.
                    Dim editedValue As String = senderGrid.Item(e.ColumnIndex, e.RowIndex).EditedFormattedValue.ToString

                    Select Case itemName
                        ' These rows share one value across all programs. The new value is written
                        ' into the same row of every column after index 3, including the edited
                        ' column.
                        Case SECOND_ARC_WAITING_TIME, ADD_ARC_TIME, ADD_ARC_TIME_ON, ADD_ARC_TIME_OFF, ADD_ARC_POWER, ADD_ARC_WAITING_TIME
                            '2ndArcWaitTime
                            'AddArcTime
                            'AddArcPower
                            'AddArcWaitingTime
                            '以外の行は、値の検証とコマンド発行のみ行う
                            '2ndArc 以降、各sheetの同項目行にも設定する
                            Dim column As DataGridViewColumn
                            For Each column In senderGrid.Columns
                                ' Columns 0 to 3 are skipped. They are not program columns, which
                                ' matches the Copy rules that start after column 3.
                                If column.Index > 3 Then
                                    '2ndArcWaitTime
                                    If itemName = SECOND_ARC_WAITING_TIME Then
                                        Dim tmpInt As Integer
                                        ' Convert.ToInt32 on a Double rounds half to even, so an
                                        ' entry of 2.5 becomes 2 and 3.5 becomes 4 before the row
                                        ' format is applied.
                                        tmpInt = Convert.ToInt32(Convert.ToDouble(editedValue))
                                        senderGrid.Item(column.Index, e.RowIndex).Value = Format(tmpInt, formatRowListSpliceProgramPlus(itemName))
                                    ElseIf itemName = ADD_ARC_POWER Then
                                        ' The ADD_ARC_POWER value is copied as the edited text,
                                        ' with no numeric conversion or formatting.
                                        senderGrid.Item(column.Index, e.RowIndex).Value = editedValue
                                    Else
                                        Dim tmpDbl As Double
                                        ' CDbl follows the current culture, which DoWork set from
                                        ' the configured language. The result is reformatted with
                                        ' the row's own format string.
                                        tmpDbl = CDbl(editedValue)
                                        senderGrid.Item(column.Index, e.RowIndex).Value = Format(tmpDbl, formatRowListSpliceProgramPlus(itemName))
                                    End If
                                End If
                            Next

                        Case SECOND_ARC
                            ' Changing the second-arc setting updates the read-only state of the
                            ' related rows for the edited column only.
                            setDataReadOnlyPlus_2ndArc_AddArc(senderGrid, e.ColumnIndex, editedValue)
                    End Select
                Else
                    ' Units that are not 71CPlus have no value propagation. Z1CPlus units use
                    ' their own command-send routine.
                    If frm.isZ1CPlus Then
                        spliceProgramCommandSendProcessZ1CPlus(senderGrid, e)
                    Else
                        spliceProgramCommandSendProcess(senderGrid, e)
                    End If
                End If
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

    Private Sub dgvHeaterProgram_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvHeaterProgram.CellValidating
        Try
            Dim senderGrid As DataGridView = DirectCast(sender, DataGridView)
            ''----------------------------------------------------------------------
            ''Validating process
            ''----------------------------------------------------------------------
            If Not isCellEdited(senderGrid, e) Then
                Return
            End If

            ' Heater edits always pass through validation before any command is sent.
            heaterProgramValidatingProcess(senderGrid, e)

            ''----------------------------------------------------------------------
            ''Command send process
            ''----------------------------------------------------------------------
            If Not e.Cancel Then
                ' The heater command is sent only when validation did not cancel the edit.
                heaterProgramCommandSendProcess(senderGrid, e)
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

    Private Sub dgvFunction_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvFunction.CellValidating
        Try
            Dim senderGrid As DataGridView = DirectCast(sender, DataGridView)
            ''----------------------------------------------------------------------
            ''Validating process
            ''----------------------------------------------------------------------
            If Not isCellEdited(senderGrid, e) Then
                Return
            End If

            ' Only 71CPlus units get function-value validation. On other units every changed
            ' function cell goes straight to the command send.
            If frm.is71CPlus Then
                functionValidatingProcessPlus(senderGrid, e)
            End If

            ''----------------------------------------------------------------------
            ''Command send process
            ''----------------------------------------------------------------------
            If Not e.Cancel Then
                ' The function command is sent only when e.Cancel is still False.
                functionCommandSendProcess(senderGrid, e)
            End If
        Catch ex As Exception
            checkException(ex)
        Finally
        End Try
    End Sub

#End Region

    Public Sub updateData()

        ' isMultiCore is recomputed on every refresh. The mouse-down threshold and several layout
        ' choices below read it.
        isMultiCore = Me.fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)

        ' Type codes "68", "67" and "70" replace the align-method combo list. "67" and "70" also
        ' make the program-number and align-method rows read-only, show only "---", and hide the
        ' align method. Any other code keeps the lists as they already were.
        Select Case settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
            Case "68"
                ' スプライスプログラムテーブル用のコンボボックス辞書オブジェクトの生成
                Me.comboBoxAlignMethodZ1CPlus = {ALIGN_METHOD_ADAPTIVE_CORE, ALIGN_METHOD_DIAMETER}
                Me.comboBoxRowListSpliceProgramZ1CPlus = New Dictionary(Of String, String())
                Me.comboBoxRowListSpliceProgramZ1CPlus.Add(ALIGN_METHOD, Me.comboBoxAlignMethodZ1CPlus)
            Case "67"
                ' スプライスプログラムテーブルの設定行を取得
                Me.readOnlyRowListSpliceProgram = {PROGRAM_NUMBER, ALIGN_METHOD}
                ' スプライスプログラムテーブル用のコンボボックス辞書オブジェクトの生成
                Me.comboBoxAlignMethodZ1CPlus = {"---"}
                Me.comboBoxRowListSpliceProgramZ1CPlus = New Dictionary(Of String, String())
                Me.comboBoxRowListSpliceProgramZ1CPlus.Add(ALIGN_METHOD, Me.comboBoxAlignMethodZ1CPlus)
                '非表示アライメント
                isAlignMethodDisp = False
            Case "70"
                ' スプライスプログラムテーブルの設定行を取得
                Me.readOnlyRowListSpliceProgram = {PROGRAM_NUMBER, ALIGN_METHOD}
                ' スプライスプログラムテーブル用のコンボボックス辞書オブジェクトの生成
                Me.comboBoxAlignMethodZ1CPlus = {"---"}
                Me.comboBoxRowListSpliceProgramZ1CPlus = New Dictionary(Of String, String())
                Me.comboBoxRowListSpliceProgramZ1CPlus.Add(ALIGN_METHOD, Me.comboBoxAlignMethodZ1CPlus)
                '非表示アライメント
                isAlignMethodDisp = False
        End Select

        ''----------------------------------------------------------------------
        '' データ更新
        ''----------------------------------------------------------------------
        If Not Me.bgwUpdateData.IsBusy Then
            ' If a refresh is already running, this call does nothing and no second refresh is
            ' queued.
            Me.bgwUpdateData.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' The delegate lets the worker thread marshal the grid rebuild onto the UI thread.
    ''' </summary>
    Private Delegate Sub updateFusionSplicerSettings_Delegate(ByVal filePath As String)
    Private Sub updateFusionSplicerSettings(ByVal filePath As String)
        If Me.InvokeRequired Then
            Dim d As New updateFusionSplicerSettings_Delegate(AddressOf updateFusionSplicerSettings)
            ' Invoke is synchronous, so DoWork, and with it the progress bar, does not finish
            ' until the rebuild is done.
            Me.Invoke(d, filePath)
        Else
            ''----------------------------------------------------------------------
            'Visible
            Me.dgvSpliceProgram.Visible = False
            ' All grids stay hidden while they are rebuilt, so that partial layouts are not shown
            ' between DoEvents calls.
            Me.dgvHeaterProgram.Visible = False
            Me.dgvFunction.Visible = False

            ' Sets the selection mode back to CellSelect after any column selection made for Copy.
            ' The function grid is never switched, so it is not reset.
            Me.dgvSpliceProgram.SelectionMode = DataGridViewSelectionMode.CellSelect
            Me.dgvHeaterProgram.SelectionMode = DataGridViewSelectionMode.CellSelect

            ''----------------------------------------------------------------------
            Me.dispSpliceProgramCsv(filePath)

            ''----------------------------------------------------------------------
            'Invisible
            setColumnVisible(Me.dgvSpliceProgram, Me.invisibleColumnListSpliceProgram)
            ' Column and row visibility, read-only state, types, formats, combos and tooltips are
            ' applied after the CSV load, because each step acts on the rows and columns that the
            ' load fills in.
            setColumnVisible(Me.dgvHeaterProgram, Me.invisibleColumnListHeaterProgram)
            setColumnVisible(Me.dgvFunction, Me.invisibleColumnListFunction)

            ' On 71CPlus units the second-arc rows are hidden or shown according to is2ndArcDisp,
            ' which DoWork read from the unit.
            If frm.is71CPlus Then
                If is2ndArcDisp = False Then
                    '2ndArc非表示
                    setRowVisible(Me.dgvSpliceProgram, Me.invisibleRowListSpliceProgramPlus_2ndArcDispOff)
                Else
                    '2ndArc表示
                    setRowVisible(Me.dgvSpliceProgram, Me.invisibleRowListSpliceProgramPlus)
                End If
                ' DoEvents processes pending window messages at this point, so other UI events can
                ' run in the middle of the rebuild.
                Application.DoEvents()
            ElseIf frm.isZ1CPlus Then
                setRowVisible(Me.dgvSpliceProgram, Me.invisibleRowListSpliceProgramZ1CPlus)
                Application.DoEvents()
            ElseIf isMultiCore Then
                setRowVisible(Me.dgvSpliceProgram, Me.invisibleRowListSpliceProgramMulti)
            Else
                ' Type code "72" has its own set of hidden rows. It is reached only when the unit
                ' is neither 71CPlus, Z1CPlus nor multi-core.
                If settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType = "72" Then
                    setRowVisible(Me.dgvSpliceProgram, Me.invisibleRowListSpliceProgramS4C)
                    Application.DoEvents()
                Else
                    setRowVisible(Me.dgvSpliceProgram, Me.invisibleRowListSpliceProgram)
                End If
            End If
            ' Heater rows have a single hidden-row list for every model.
            setRowVisible(Me.dgvHeaterProgram, Me.invisibleRowListHeaterProgram)

            ' The function rows shown depend on the model and login state. 71CPlus and S4C units
            ' use restricted lists when not under manager login. Z1CPlus is checked only after
            ' those two cases.
            If (frm.is71CPlus) And Not isMgrLogin Then
                setRowVisible(Me.dgvFunction, Me.invisibleRowListFunctionPlus_notLogin)
                Application.DoEvents()
            ElseIf (frm.isS4C) And Not isMgrLogin Then
                setRowVisible(Me.dgvFunction, Me.invisibleRowListFunctionS4C_notLogin)
                Application.DoEvents()
            ElseIf frm.isZ1CPlus Then
                setRowVisible(Me.dgvFunction, Me.invisibleRowListFunctionZ1CPlus)
                Application.DoEvents()
            Else
                setRowVisible(Me.dgvFunction, Me.invisibleRowListFunction)
            End If

            ''----------------------------------------------------------------------
            'Read only
            If frm.is71CPlus AndAlso Not frm.is81CPlusFa Then
                ' 71CPlus units that are not 81CPlusFa use the T71CPlus read-only row list.
                ' 81CPlusFa units fall back to the common list.
                setRowReadOnly(Me.dgvSpliceProgram, Me.readOnlyRowListSpliceProgramT71CPlus)
            Else
                setRowReadOnly(Me.dgvSpliceProgram, Me.readOnlyRowListSpliceProgram)
            End If

            ' Function rows use the Plus read-only list for both 71CPlus and Z1CPlus units.
            setRowReadOnly(Me.dgvHeaterProgram, Me.readOnlyRowListHeaterProgram)
            If frm.is71CPlus OrElse frm.isZ1CPlus Then
                setRowReadOnly(Me.dgvFunction, Me.readOnlyRowListFunctionPlus)
            Else
                setRowReadOnly(Me.dgvFunction, Me.readOnlyRowListFunction)
            End If
            setColumnReadOnly(Me.dgvSpliceProgram, Me.readOnlyColumnListSpliceProgram)
            setColumnReadOnly(Me.dgvHeaterProgram, Me.readOnlyColumnListHeaterProgram)
            setColumnReadOnly(Me.dgvFunction, Me.readOnlyColumnListFunction)

            ''----------------------------------------------------------------------
            If frm.is71CPlus Then
                Application.DoEvents()
                ' 71CPlus units compute per-cell read-only state with setDataReadOnlyPlus. Other
                ' models apply a fixed list, chosen by multi-core or not.
                setDataReadOnlyPlus(Me.dgvSpliceProgram, -1)
            ElseIf isMultiCore Then
                setDataReadOnly(Me.dgvSpliceProgram, Me.readOnlyDataListSpliceProgramMulti)
            Else
                setDataReadOnly(Me.dgvSpliceProgram, Me.readOnlyDataListSpliceProgram)
            End If

            ''----------------------------------------------------------------------
            'DataType
            If frm.is71CPlus = True Then
                ' Data types come before formats, so the format strings below apply to values that
                ' are already typed.
                setRowDataType(Me.dgvSpliceProgram, Me.dataTypeRowListSpliceProgramPlus)
                Application.DoEvents()
            Else
                setRowDataType(Me.dgvSpliceProgram, Me.dataTypeRowListSpliceProgram)
            End If

            setRowDataType(Me.dgvHeaterProgram, Me.dataTypeRowListHeaterProgram)

            ''----------------------------------------------------------------------
            'Format
            If frm.is71CPlus Then
                Application.DoEvents()
                ' 71CPlus units use formatRowListSpliceProgramPlus. The validating handler reads
                ' the same list when it copies values across columns.
                setRowFotmat(Me.dgvSpliceProgram, Me.formatRowListSpliceProgramPlus)
            Else
                setRowFotmat(Me.dgvSpliceProgram, Me.formatRowListSpliceProgram)
            End If
            setRowFotmat(Me.dgvHeaterProgram, Me.formatRowListHeaterProgram)

            ''----------------------------------------------------------------------
            'ComboBox
            If frm.is71CPlus Then
                'ComboBox
                setRowComboBox(Me.dgvSpliceProgram, Me.comboBoxRowListSpliceProgramPlus, -1)
                ' Z1CPlus units use the combo dictionary built in updateData, so updateData must
                ' run before this rebuild.
                Application.DoEvents()
            ElseIf frm.isZ1CPlus Then
                setRowComboBox(Me.dgvSpliceProgram, Me.comboBoxRowListSpliceProgramZ1CPlus, -1)
                Application.DoEvents()
            Else
                setRowComboBox(Me.dgvSpliceProgram, Me.comboBoxRowListSpliceProgram, -1)
            End If
            'ComboBox
            setRowComboBox(Me.dgvHeaterProgram, Me.comboBoxRowListHeaterProgram, -1)

            'ComboBox
            If frm.is71CPlus Then
                ' Function combos are chosen by 71CPlus, then multi-core, then the default.
                setRowComboBox(Me.dgvFunction, Me.comboBoxRowListFunctionPlus, -1)
            ElseIf isMultiCore Then
                setRowComboBox(Me.dgvFunction, Me.comboBoxRowListFunctionMulti, -1)
            Else
                setRowComboBox(Me.dgvFunction, Me.comboBoxRowListFunction, -1)
            End If

            ''----------------------------------------------------------------------
            'Tooltip text
            If frm.is71CPlus Then
                ' 71CPlus units get no read-only row tooltips on the splice-program grid. Only
                ' message processing happens there.
                Application.DoEvents()
            Else
                setRowToolTipText(Me.dgvSpliceProgram, Me.readOnlyRowListSpliceProgram)
            End If

            setRowToolTipText(Me.dgvHeaterProgram, Me.readOnlyRowListHeaterProgram)
            If frm.is71CPlus Then
                setRowToolTipText(Me.dgvFunction, Me.readOnlyRowListFunctionPlus)
            Else
                setRowToolTipText(Me.dgvFunction, Me.readOnlyRowListFunction)
            End If

            ' Column tooltips use the same lists as the read-only columns, so each locked column
            ' gets its tooltip.
            setColumnToolTipText(Me.dgvSpliceProgram, Me.readOnlyColumnListSpliceProgram)
            setColumnToolTipText(Me.dgvHeaterProgram, Me.readOnlyColumnListHeaterProgram)
            setColumnToolTipText(Me.dgvFunction, Me.readOnlyColumnListFunction)

            ' Multi-core is checked before 71CPlus here, unlike the read-only step, so a unit
            ' matching both gets the multi-core data tooltips.
            If Me.isMultiCore Then
                setDataToolTipText(Me.dgvSpliceProgram, Me.readOnlyDataListSpliceProgramMulti)
            ElseIf frm.is71CPlus Then
                Application.DoEvents()
            Else
                setDataToolTipText(Me.dgvSpliceProgram, Me.readOnlyDataListSpliceProgram)
            End If

            ''----------------------------------------------------------------------
            'IME
            Me.dgvSpliceProgram.ImeMode = ImeMode.Disable
            ' With IME disabled, keystrokes go straight into the cells without composition.
            Me.dgvHeaterProgram.ImeMode = ImeMode.Disable
            Me.dgvFunction.ImeMode = ImeMode.Disable


            ''----------------------------------------------------------------------
            setNotSortable(Me.dgvSpliceProgram)
            ' Sorting is turned off so that header clicks do not reorder rows in any grid.
            setNotSortable(Me.dgvHeaterProgram)
            setNotSortable(Me.dgvFunction)

            ' Header styling is the last step before the grids are shown again.
            Me.setHeaderStyle(Me.dgvSpliceProgram)
            Me.setHeaderStyle(Me.dgvHeaterProgram)
            Me.setHeaderStyle(Me.dgvFunction)

            ''----------------------------------------------------------------------
            'Visible
            Me.dgvSpliceProgram.Visible = True
            ' The grids are shown again only after every setting has been applied.
            Me.dgvHeaterProgram.Visible = True
            Me.dgvFunction.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Makes a whole grid read-only and greys the text of every column except column 0, which keeps
    ''' its normal colour.
    ''' </summary>
    Private Sub setDataGridViewReadOnly(ByVal dgv As DataGridView)
        dgv.ReadOnly = True

        ' Visits every cell once. With 10 rows and 5 columns, 40 cells (columns 1 to 4) are
        ' greyed.
        For Each row As DataGridViewRow In dgv.Rows
            For Each column As DataGridViewColumn In dgv.Columns
                ' Column 0 is skipped, so it keeps its original text colour.
                If Not column.Index = 0 Then
                    dgv.Item(column.Index, row.Index).Style.ForeColor = Color.Gray
                End If
            Next
        Next
    End Sub
End Class
