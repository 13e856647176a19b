' Implements a maintenance-screen panel that asks the connected fusion splicer for its splice
' data, loads the returned CSV into a grid, and offers per-row detail windows and CSV export.
' Pressing the list button starts the background worker. The worker sends a "MM54" command with
' the storage selector digit, then an "FT11" file request, parses the received file into
' csvdataList and marshals the grid refresh onto the UI thread. RunWorkerCompleted then re-enables
' the controls. The detail, export and SN-export actions all read the csvdataList and
' receiveCsvPath state left by the last successful load, so they are meaningful only after a list
' load. The model flags on frm (is72M, is502S) pick which grid layout and detail window are used.
Imports System.ComponentModel
Imports System.IO
Imports com_service
Imports common
Imports system.text

''' <summary>
''' Reuses one set of grid columns, context menu and buttons for three splicer families; the branch
''' is taken at display time from the frm flags, not at construction.
''' </summary>
Public Class uctConnectionHistory_T72_Z2C
    Inherits uctBase

    ''' <summary>
    ''' Detail window used for the default and 502S layouts; disposeDetailForm closes it before any
    ''' new detail window or list load, so the panel shows at most one detail window of this kind.
    ''' </summary>
    Private form As frmConnectionHistoryDetail_T72_Z2C = Nothing '' 550 Add
    ''' <summary>
    ''' Detail window used for the 72M layout, with two grids side by side; it is closed by the same
    ''' disposeDetailForm call as form.
    ''' </summary>
    Private form_t72m As frmConnectionHistoryDetail_T72M = Nothing
    '' 550 modify S
    Private csvdataList As List(Of String()) = New List(Of String())
    '' 550 modify E
    Private receiveCsvPath As String = String.Empty
    ''' <summary>
    ''' Storage selector digit sent with "MM54" and passed to the detail windows: 0 while radNand is
    ''' checked, 1 otherwise, kept in step by rad_CheckedChanged.
    ''' </summary>
    Private radSaveCSV As Integer = 0
    ''' <summary>
    ''' Only read by timerFileCmd_Tick, which shows its received and total sizes while the file
    ''' transfer runs.
    ''' </summary>
    Private comFs As clsComFusionSplicer = New clsComFusionSplicer(Nothing)

    ''' <summary>
    ''' Builds the panel for the owning main form: sets defaults, creates the extra SN export menu
    ''' item, wires the handlers through the common wrappers, applies localized texts and lays the
    ''' controls out.
    ''' </summary>
    Public Sub New(_frm As frmMainteApp)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.frm = _frm

        ' The radio default and radSaveCSV are set together so the first load asks for storage 0
        ' even if no CheckedChanged event has reached rad_CheckedChanged yet.
        Me.radNand.Checked = True '' 550 Add
        Me.radSaveCSV = 0 '' 550 Add

        '' 690 modify S
        Me.cmiOutputCsvAddSn = New ToolStripMenuItem
        Me.cmiOutputCsvAddSn.Text = My.Resources.COMMON_CMS_OUTPUT_CSV_ADD_SN
        Me.cmsConnectionHistory.Items.Add(cmiOutputCsvAddSn)
        '' 690 modify E

        'イベントハンドラを登録。
        AddHandler Me.dgvConnectionHistory.CellDoubleClick, AddressOf dgvConnectionHistory_CellContentClick
        ' Each handler is routed through eventCommonProc or buttonCommonProc with the real handler
        ' as a delegate. The last argument is True for the user actions and False for the radio
        ' and timer events. Double-click on a grid cell is routed to the same method used for
        ' detail display.
        AddHandler Me.cmiOutputCsv.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf ctlOutputCsv_Click, sender, e, True)
        AddHandler Me.btnOutputCsv.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf ctlOutputCsv_Click, sender, e, True)
        AddHandler Me.radNand.CheckedChanged, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf rad_CheckedChanged, sender, e, False)
        AddHandler Me.radSD.CheckedChanged, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf rad_CheckedChanged, sender, e, False)
        ' The timer tick only refreshes the transfer counter text; it is started and stopped by
        ' bgwUpdateData_ProgressChanged, not here.
        AddHandler Me.timerFileCmd.Tick, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf timerFileCmd_Tick, sender, e, False)
        AddHandler Me.btnListDisp.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnListDisp_Click, sender, e, True)
        AddHandler Me.btnDetailDisp.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnDetailDisp_Click, sender, e, True)
        AddHandler Me.cmiOutputCsvAddSn.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf ctlOutputCsvAddSn_Click, sender, e, True)
        AddHandler Me.btnOutputCsvAddSN.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf ctlOutputCsvAddSn_Click, sender, e, True)

        '表示文字列を設定。
        Me.cmiOutputCsv.Text = My.Resources.COMMON_CMS_OUTPUT_SCV
        Me.dgvConnectionHistory.ContextMenuStrip = Me.cmsConnectionHistory
        Me.lblLabelSelectSpliceData.Text = My.Resources.SPLICEDATA_LBL_SELECT_SPLICE_DATA
        Me.radNand.Text = My.Resources.SPLICEDATA_RAD_INTERNAL_MEMORY
        Me.radSD.Text = My.Resources.SPLICEDATA_RAD_SD
        Me.btnDetailDisp.Text = My.Resources.SPLICEDATA_BTN_DETAILDISP
        Me.btnOutputCsv.Text = My.Resources.SPLICEDATA_BTN_OUTPUT_CSV
        Me.btnOutputCsvAddSN.Text = My.Resources.SPLICEDATA_BTN_OUTPUT_CSV_ADD_SN
        Me.btnListDisp.Text = My.Resources.SPLICEDATA_BTN_LISTDISP
        Me.lblDescription.Text = My.Resources.SPLICEDATA_LBL_DESCRIPTION

        ' The timer stays off until the worker reports SPST_RECV_START, and then ticks once per
        ' second (1000 ms).
        Me.timerFileCmd.Enabled = False
        Me.timerFileCmd.Interval = 1000
        ' Progress reporting must be enabled, or ReportProgress in DoWork would throw instead of
        ' driving the progress stages.
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True

        'コントロールの配置を調整。
        Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Height - 40
        ' The top row is laid out left to right from x=15 with 10-pixel gaps. For example, a
        ' 120-wide label puts radNand at 145, and a 90-wide radNand puts radSD at 245.
        Dim posX As Integer = 15
        Me.lblLabelSelectSpliceData.Location = New System.Drawing.Point(posX, 6)
        posX += Me.lblLabelSelectSpliceData.Size.Width + 10
        Me.radNand.Location = New System.Drawing.Point(posX, 6)
        posX += Me.radNand.Size.Width + 10
        Me.radSD.Location = New System.Drawing.Point(posX, 6)

        Me.btnListDisp.AutoSize = True
        ' The autosized list button sets the common width and height that the detail button, and
        ' outside English the CSV button, copy.
        Dim btnWidth As Integer = Me.btnListDisp.Width
        Dim btnHeight As Integer = Me.btnListDisp.Height
        Me.btnDetailDisp.Size = New System.Drawing.Size(btnWidth, btnHeight)
        ' With the English UI the CSV button autosizes its width to its text but keeps the common
        ' height; other languages use the fixed list-button size.
        If settingInfoAccessHelper.getFixedMainteAppInfo.language = "en" Then
            Me.btnOutputCsv.AutoSize = True
            Me.btnOutputCsv.Height = btnHeight
        Else
            Me.btnOutputCsv.Size = New System.Drawing.Size(btnWidth, btnHeight)
        End If
        Me.btnOutputCsvAddSN.AutoSize = True
        Me.btnOutputCsvAddSN.Height = btnHeight

        ' The bottom buttons are placed right to left from the panel's right edge. For example,
        ' with a panel width of 800, an SN button width of 120, a CSV width of 90 and btnWidth 75:
        ' SN at 677, CSV at 585, detail at 500, list at 423.
        posX = Me.SplitContainer1.Panel2.Width - Me.btnOutputCsvAddSN.Width - 3
        Me.btnOutputCsvAddSN.Location = New System.Drawing.Point(posX, 3)
        posX -= Me.btnOutputCsv.Width + 2
        Me.btnOutputCsv.Location = New System.Drawing.Point(posX, 3)
        posX -= btnWidth + 10
        Me.btnDetailDisp.Location = New System.Drawing.Point(posX, 3)
        posX -= btnWidth + 2
        Me.btnListDisp.Location = New System.Drawing.Point(posX, 3)

        AddHandler Application.Idle, AddressOf Application_Idle
    End Sub

    Public Function showProcess() As Boolean
        Return True
    End Function

    '' Add 500 S -----------------------------------------------
    Enum PRGRESS_PER
        ''' <summary>
        ''' Progress percentages used only as stage markers: ProgressChanged switches on these exact
        ''' values to relabel the bar and start or stop the transfer timer.
        ''' </summary>
        START = 10
        SPST_RECV_START = 30
        SPST_RECV_END = 80
    End Enum
    ''  Add 500 E -----------------------------------------------

    Public Sub updateData()

        ' Puts the panel back to its pre-load state: closes any detail window, shows the
        ' description and disables or hides every action that needs loaded data.
        Try
            disposeDetailForm()

            lblDescription.Visible = True
            btnDetailDisp.Enabled = False
            btnOutputCsv.Enabled = False
            btnOutputCsvAddSN.Enabled = False
            Me.cmiOutputCsv.Visible = False
            Me.cmiOutputCsvAddSn.Visible = False

        Catch ex As Exception
            ' On failure the split container and side menu are re-enabled so the user is not left
            ' with a locked screen.
            Me.SplitContainer1.Enabled = True
            Me.frm.changeEnableSidemenu(True)
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_1")
        End Try
    End Sub


    Public Sub hideProcess()

        ' Clears the grid and closes detail windows. csvdataList and receiveCsvPath are kept, and
        ' the next list load replaces them.
        Try
            clearDataGridView()
            disposeDetailForm()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_2")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The order is: clear the grid and cached rows, run the 502S login
    ''' query if needed, send "MM54", check its reply, request the file with "FT11", then parse the
    ''' file and refresh the grid. Any exception thrown here reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bgwUpdateData_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork

        Call setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        '処理中...を表示
        Me.frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        ' Reporting START makes ProgressChanged relabel the bar as receiving.
        Dim bw As BackgroundWorker = CType(sender, BackgroundWorker)
        bw.ReportProgress(PRGRESS_PER.START)
        'コネクションヒストリー取得。
        '既存のコネクションヒストリー情報をクリア。
        Call Me.clearDataGridView()

        '' 550 Add S
        Me.csvdataList.Clear()  '' 550 Add

        ' For 502S the login query runs before each load, so loginType and hca_sw are current when
        ' displaySpliceData_T502S and dispDetailForm_T502S read them.
        If frm.is502S Then
            ' HCW使用時、スプライスデータ取得前に毎回ログインコマンドを実行する
            Call command_LoginUser_HCW()

        End If
        '' 550 Add E

        'コマンドを実行。
        '' 550 modify S
        'StartのFT１1コマンドは処理が時間がかるので先にだしてスプライスデータブラスのfileIO読み出しコマンドを受け付けできるようにする。
        Dim clsComServiceHelper As New clsComServiceHelper
        ' The first command is "MM54" followed by the storage digit, so it becomes "MM540" for
        ' internal memory and "MM541" otherwise.
        Dim sendData As String = ""                 ' FT11の送信データ
        Dim res As clsCmdResInfo = Nothing          ' コマンドの結果
        Dim resText As String = ""                  ' FT11の戻り値
        sendData = "MM54" & CStr(radSaveCSV)             ' 550 Add
        ' The reply is first checked by checkSerialComResult; the text of the reply is examined
        ' only after the cancellation check.
        res = clsComServiceHelper.doCommand(sendData, , , , , "0")
        '結果をチェック。
        Call checkSerialComResult(res)

        ' キャンセル確認
        If bw.CancellationPending Then
            ' If cancellation was requested, the worker stops here with e.Cancel set, so
            ' RunWorkerCompleted takes the cancelled branch and only restores the controls.
            e.Cancel = True
            Exit Sub
        End If

        ' 成功以外の場合、エラー
        resText = res.resText.Replace(vbCr, "").Replace(vbLf, "")
        ' Only a reply starting with "MM54E00" lets the load continue. "MM54E10" and "MM54E01"
        ' give the no-data message, "MM54E11" gives the FT error message, and any other reply
        ' gives the generic get-error message.
        If resText.StartsWith("MM54E00") Then
            ' 今暫定ダミーコマンドのエラーは固定でないので
        ElseIf resText = "MM54E10" OrElse resText = "MM54E01" Then
            Throw New clsMainteAppException(My.Resources.SPLICEDATA_MSG_NO_DATA)

        ElseIf resText = "MM54E11" Then
            Throw New clsMainteAppException(My.Resources.SPLICEDATA_MSG_FT_ERROR)
        Else
            Throw New clsMainteAppException(My.Resources.SPLICEDATA_MSG_GET_ERROR)
        End If
        ' Reporting 30 starts timerFileCmd, so the bar shows the received/total counter while the
        ' file request below is running.
        bw.ReportProgress(PRGRESS_PER.SPST_RECV_START)

        ' The file request names the fixed file "splicedataPlus.csv" after "FT110"; the storage
        ' digit is not added here.
        sendData = "FT110splicedataPlus.csv"
        res = clsComServiceHelper.doCommand(sendData, , , , , "0")

        ' Reporting 80 stops the counter timer and switches the bar back to the updating label.
        bw.ReportProgress(PRGRESS_PER.SPST_RECV_END)
        '結果をチェック。
        Call checkSerialComResult(res)

        'CSVファイルを読み込み、コネクションヒストリーを更新。
        Me.receiveCsvPath = res.resFileName
        ' The saved path is what outputCsv copies later. The parsed rows replace the cached list,
        ' with row 0 as the header, row 1 as the units and splice records from row 2 on.
        Me.csvdataList = spliceDataPlusRead(receiveCsvPath)
        ' updateConnectionHistory marshals itself onto the UI thread, so the grid is rebuilt
        ' before DoWork returns.
        updateConnectionHistory()
    End Sub

    Private Sub bgwUpdateData_DoWork_old(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Call setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        '処理中...を表示
        Me.frm.startProgressBar(My.Resources.COMMON_TSL_SPDT_RECEIVING)

        'コネクションヒストリー取得。
        '既存のコネクションヒストリー情報をクリア。
        Call Me.clearDataGridView()

        Me.csvdataList.Clear()  '' 550 Add

        Dim clsComServiceHelper As New clsComServiceHelper
        Dim res As clsCmdResInfo
        'コマンドを実行。
        '' 550 modify S
        Dim sendData As String = String.Empty
        sendData = "FT11" & CStr(radSaveCSV)
        sendData += "splicedataPlus.csv"

        res = clsComServiceHelper.doCommand(sendData, , , , , "0")

        If (res.result = 10) Then
            Throw New clsMainteAppException(My.Resources.SPLICEDATA_MSG_FT_ERROR)
        End If

        '結果をチェック。
        Call checkSerialComResult(res)
        'CSVファイルを読み込み、コネクションヒストリーを更新。
        Me.receiveCsvPath = res.resFileName
        Me.csvdataList = spliceDataPlusRead(receiveCsvPath)
        updateConnectionHistory()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Each stage value from PRGRESS_PER toggles the timer or the progress
    ''' label, and any other percentage is ignored.
    ''' </summary>
    Private Sub bgwUpdateData_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwUpdateData.ProgressChanged

        Try
            Dim pg_per As Integer = e.ProgressPercentage
            Select Case pg_per

                Case PRGRESS_PER.START
                    '予定： スプライスデータ受信中... [39/656] xx%
                    Me.frm.startProgressBar(My.Resources.COMMON_TSL_SPDT_RECEIVING + My.Resources.COMMON_TSL_SPDT_RECEIVING_DOTS)
                    Exit Select

                ' The timer is started only in this stage and stopped only in SPST_RECV_END; if
                ' the worker fails between the two reports, the Tick events keep running.
                Case PRGRESS_PER.SPST_RECV_START
                    Me.timerFileCmd.Start()
                    Exit Select

                ' After the transfer the bar text returns to the plain updating message while the
                ' CSV is parsed and shown.
                Case PRGRESS_PER.SPST_RECV_END
                    Me.timerFileCmd.Stop()

                    Me.frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)
                    Exit Select

                Case Else
                    'なにもしない
                    Exit Select

            End Select

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. clsMainteAppException messages are shown as they
    ''' are, and any other exception is shown as the generic undefined error. The Finally block
    ''' always restores the controls, whatever the outcome.
    ''' </summary>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted

        Try
            'エラーが発生した場合。
            If (e.Error IsNot Nothing) Then
                ' A clsMainteAppException carries a user-facing message built in DoWork or
                ' spliceDataPlusRead, such as the no-data case.
                If TypeOf e.Error Is clsMainteAppException Then
                    'エラーメッセージを表示。
                    pbLogWriter.writeError(e.Error)
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctConnectionHistory_T72C_Z2C_3")
                ElseIf TypeOf e.Error Is Exception Then
                    '未知のエラーの場合、データ更新失敗。
                    pbLogWriter.writeError(e.Error)
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctConnectionHistory_T72C_Z2C_4")
                End If
            ElseIf e.Cancelled = True Then
                'キャンセルされた場合。
                'なにもしない。
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_5")
        Finally

            '処理中...を非表示
            Me.frm.stopProgressBar()

            ' The actions are enabled only when the grid holds at least one row, so a failed,
            ' cancelled or empty load leaves the detail and export actions disabled.
            If Me.dgvConnectionHistory.Rows.Count > 0 Then
                setControlEnabled(True)
            Else
                setControlEnabled(False)
            End If
            Me.SplitContainer1.Enabled = True
            Me.frm.changeEnableSidemenu(True)
        End Try
    End Sub

    ''' <summary>
    ''' Double-click handler. e.RowIndex is -1 for the column header, which is ignored so header
    ''' clicks used for sorting open nothing.
    ''' </summary>
    Private Sub dgvConnectionHistory_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try
            '選択された行が1つの場合。
            If e.RowIndex <> -1 Then
                If frm.is72M Then
                    dispDetailForm_T72M(CType(sender, DataGridView).SelectedRows(0))
                ElseIf frm.is502S Then
                    dispDetailForm_T502S(CType(sender, DataGridView).SelectedRows(0))
                Else
                    '' Add 502s
                    dispDetailForm(CType(sender, DataGridView).SelectedRows(0))
                End If
            Else
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_6")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail window for the first selected row. If nothing is selected, SelectedRows(0)
    ''' throws and the catch shows the generic error.
    ''' </summary>
    Private Sub btnDetailDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If frm.is72M Then
                dispDetailForm_T72M(Me.dgvConnectionHistory.SelectedRows(0))
            ElseIf frm.is502S Then
                dispDetailForm_T502S(Me.dgvConnectionHistory.SelectedRows(0))
            Else
                '' Add 502s
                dispDetailForm(Me.dgvConnectionHistory.SelectedRows(0))
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_7")
        End Try

    End Sub

    ''' <summary>
    ''' Starts a list load. A click while the worker is still busy does nothing, so two loads never
    ''' overlap.
    ''' </summary>
    Private Sub btnListDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ''' 一覧表示時に詳細画面をアンロード
            disposeDetailForm()

            ' The controls are disabled before RunWorkerAsync and re-enabled only in
            ' RunWorkerCompleted, which fences off the detail and export actions during a load.
            If bgwUpdateData.IsBusy = False Then
                'コントロールをDisableにする。
                Me.SplitContainer1.Enabled = False
                Me.frm.changeEnableSidemenu(False)
                Me.lblDescription.Visible = False
                Me.cmiOutputCsv.Visible = True
                Me.cmiOutputCsvAddSn.Visible = True

                ' Starts DoWork on a worker thread and returns at once.
                bgwUpdateData.RunWorkerAsync()
            End If

        Catch ex As Exception
            Me.SplitContainer1.Enabled = True
            Me.frm.changeEnableSidemenu(True)
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_1")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the received CSV unchanged; outputCsv does nothing when no file has been received
    ''' yet.
    ''' </summary>
    Private Sub ctlOutputCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Call outputCsv()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_8")
        End Try
    End Sub

    ''' <summary>
    ''' Same as ctlOutputCsv_Click, but outputCsv prefixes each line with an S/N column.
    ''' </summary>
    Private Sub ctlOutputCsvAddSn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Call outputCsv(True)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_9")
        End Try
    End Sub

    ''' <summary>
    ''' Both radios share this handler; checking either updates radSaveCSV, which takes effect at
    ''' the next list load and in later detail windows.
    ''' </summary>
    Private Sub rad_CheckedChanged(sender As System.Object, e As EventArgs)
        Try
            '' 550 modify S
            If radNand.Checked Then
                radSaveCSV = 0
            Else
                radSaveCSV = 1
            End If
            '' 550 modify E
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(Me.frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_9")
        End Try
    End Sub


    ''' <summary>
    ''' Only the "date" column gets custom ordering through commonLogic.sortDateTime. Setting
    ''' Handled tells the grid to use that result; the other columns keep the grid's default
    ''' comparison.
    ''' </summary>
    Private Sub dgvConnectionhistory_SortCompare(sender As System.Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgvConnectionHistory.SortCompare

        Try
            If e.Column.Name = "date" Then
                '「日時」列の場合。
                e.SortResult = commonLogic.sortDateTime(e)
                e.Handled = True
            Else
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(Me.frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctConnectionHistory_T72_Z2C_10")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the counter from comFs in the form "[received/total]" after the receiving label, once
    ''' per second while the transfer stage is active.
    ''' </summary>
    Private Sub timerFileCmd_Tick(sender As System.Object, e As EventArgs)
        Me.frm.msgProgressBar(My.Resources.COMMON_TSL_SPDT_RECEIVING + " [" + CStr(comFs.getFileRecvRecvSize()) + "/" + CStr(comFs.getFileRecvTotalSize()) + "]")
    End Sub
    ''' <summary>
    ''' Reads every record of the received file as UTF-8 comma-separated fields into a list of
    ''' string arrays, keeping file order. TextFieldParser skips blank lines, so an empty file gives
    ''' an empty list.
    ''' </summary>
    Private Function spliceDataPlusRead(ByVal csvPath As String) As List(Of String())
        Dim rtn As New List(Of String())
        Dim utf8Enc As System.Text.Encoding = Encoding.GetEncoding("UTF-8")

        'CSVファイルをオープン。
        '２行目以降はすべて表示するため、制限はつけない。
        Using tfp As New FileIO.TextFieldParser(csvPath, utf8Enc, False)
            Dim values As String()

            ' Only the comma is a delimiter, so quoted fields stay whole according to the parser's
            ' quote handling.
            tfp.Delimiters = New String() {","}

            ' Rows may have different field counts. The display methods index fixed positions such
            ' as 2, 3 and 9, so they rely on the file supplying those columns.
            Do While Not tfp.EndOfData
                Try
                    values = tfp.ReadFields()
                    rtn.Add(values)
                Catch ex As Exception
                    ' A line the parser cannot read is logged and replaced by a
                    ' clsMainteAppException, which aborts the whole load rather than skipping that
                    ' line.
                    pbLogWriter.writeError(ex)
                    Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED + " splice data(1)") '' 過去の情報のため後で修正
                End Try
            Loop
        End Using

        Return rtn

    End Function

    ''' <summary>
    ''' Builds the subset shown in the 72M detail window: the header and units rows, the first
    ''' record that contains the selected date text, and the continuation rows after it, then sizes
    ''' the window to its two grids.
    ''' </summary>
    Private Sub dispDetailForm_T72M(row As DataGridViewRow)

        Try
            '' 550 modify S
            Me.disposeDetailForm()

            ' At least the header and units rows must be cached; otherwise a clsMainteAppException
            ' is logged and shown here instead of opening an empty window.
            If Me.csvdataList.Count < 2 Then
                '' 過去の情報のため後で修正
                pbLogWriter.writeInfomation(CStr(Me.csvdataList.Count))
                Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED + " splice data(2)")
            End If

            ' This local list shadows the field of the same name. Me.csvdataList is the full cache
            ' and csvdataList is the subset handed to the window.
            Dim csvdataList As List(Of String()) = New List(Of String())

            csvdataList.Add(Me.csvdataList(0))
            csvdataList.Add(Me.csvdataList(1))

            Dim tmpDateString As String = row.Cells("date").Value.ToString()

            '' 行の確定
            Dim datas As String()
            Dim lastIndex As Integer
            ' The match is on any field of the row equal to the grid's date text, not only the
            ' date column, and the first matching record wins. If nothing matches, only the two
            ' header rows are passed on.
            For lastIndex = 2 To Me.csvdataList.Count - 1 Step 1
                datas = Me.csvdataList(lastIndex)
                If Array.IndexOf(datas, tmpDateString) <> -1 Then
                    csvdataList.Add(Me.csvdataList(lastIndex))

                    For rowIndex As Integer = lastIndex + 1 To Me.csvdataList.Count - 1 Step 1
                        Dim datas2 As String() = Me.csvdataList(rowIndex)

                        ' Rows whose first field is empty belong to the record above, the same
                        ' grouping rule displaySpliceData_T72M uses to compute the maximum loss.
                        ' Collection stops at the first row with a non-empty first field.
                        If datas2(0) = "" Then
                            csvdataList.Add(Me.csvdataList(rowIndex))
                        Else
                            Exit For
                        End If
                    Next

                    Exit For
                End If
            Next
            '' 550 modify E

            '' Add 500 S
            Me.form_t72m = New frmConnectionHistoryDetail_T72M()
            ' The window receives the filtered rows and the storage digit; it is shown before its
            ' column widths are read, so the widths below come from the window's own column
            ' layout.
            Me.form_t72m.setDisplayInfo(csvdataList, radSaveCSV) '' 550 modify
            Me.form_t72m.Show()

            ' The window width is the sum of all column widths in both grids plus 80, capped at
            ' the main form's width. For example, 600 + 500 gives 1180, or frm.Width if that is
            ' smaller.
            Dim width1 As Integer = 0
            Dim width2 As Integer = 0
            Dim index As Integer
            For index = 0 To Me.form_t72m.dgvConnectionHistory.Columns.Count - 1
                Dim col = Me.form_t72m.dgvConnectionHistory.Columns(index)

                width1 += col.Width
            Next

            For index = 0 To Me.form_t72m.dgvConnectionHistory2.Columns.Count - 1
                Dim col = Me.form_t72m.dgvConnectionHistory2.Columns(index)

                width2 += col.Width
            Next

            Me.form_t72m.Width = width1 + width2 + 80

            If Me.form_t72m.Width > frm.Width Then
                Me.form_t72m.Width = frm.Width
            End If

            ' The splitter sits 40 pixels past the first grid's total width so the first grid fits
            ' without scrolling.
            Me.form_t72m.SplitContainer1.SplitterDistance = width1 + 40
            '' Add 500 E

        Catch mae As clsMainteAppException
            ' Expected failures such as the missing-header case are shown with their own message
            ' here; other exceptions go back to the calling handler, which shows the generic
            ' error.
            pbLogWriter.writeError(mae)
            showErrMsgbox(Me.frm, mae.Message, My.Resources.COMMON_MSG_ERR_CAPTION, mae, "")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Like dispDetailForm, but passes loginType and hca_sw to the window so it can choose its 502S
    ''' layout. Only the first row matching the date text is included, with no continuation rows.
    ''' </summary>
    Private Sub dispDetailForm_T502S(row As DataGridViewRow)

        Try
            '' 550 modify S
            Me.disposeDetailForm()

            If Me.csvdataList.Count < 2 Then
                '' 過去の情報のため後で修正
                pbLogWriter.writeInfomation(CStr(Me.csvdataList.Count))
                Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED + " splice data(2)")
            End If

            Dim csvdataList As List(Of String()) = New List(Of String())

            csvdataList.Add(Me.csvdataList(0))
            csvdataList.Add(Me.csvdataList(1))

            Dim tmpDateString As String = row.Cells("date").Value.ToString()

            '' 行の確定
            Dim datas As String()
            ' As in the other detail methods, the record is found by any field equal to the
            ' selected date text.
            For lastIndex = 2 To Me.csvdataList.Count - 1 Step 1
                datas = Me.csvdataList(lastIndex)
                If Array.IndexOf(datas, tmpDateString) <> -1 Then
                    csvdataList.Add(Me.csvdataList(lastIndex))
                    Exit For
                End If
            Next
            '' 550 modify E

            Me.form = New frmConnectionHistoryDetail_T72_Z2C()
            ' loginType and hca_sw hold the values set by command_LoginUser_HCW during the last
            ' load, or the defaults -1 and True if no load has run.
            Me.form.setDisplayInfo_T502S(csvdataList, radSaveCSV, loginType, hca_sw) '550 modify
            Me.form.Show()

            With Me.form.dgvConnectionHistory
                ' The window is sized to the first three columns of its grid plus 40 pixels, and
                ' it must already be shown so that those widths are set.
                Dim width As Integer = .Columns(0).Width _
                                     + .Columns(1).Width _
                                     + .Columns(2).Width
                Me.form.Width = width + 40
            End With

        Catch mae As clsMainteAppException
            pbLogWriter.writeError(mae)
            showErrMsgbox(Me.frm, mae.Message, My.Resources.COMMON_MSG_ERR_CAPTION, mae, "")
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Default-model detail window: header, units and the first record that contains the selected
    ''' date text, shown in frmConnectionHistoryDetail_T72_Z2C and sized to its first three columns.
    ''' </summary>
    Private Sub dispDetailForm(ByVal row As DataGridViewRow)
        Try
            '' 550 modify S
            Me.disposeDetailForm()

            If Me.csvdataList.Count < 2 Then
                '' 過去の情報のため後で修正
                pbLogWriter.writeInfomation(CStr(Me.csvdataList.Count))
                Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UNDEFINED + " splice data(2)")
            End If

            Dim csvdataList As List(Of String()) = New List(Of String())

            csvdataList.Add(Me.csvdataList(0))
            csvdataList.Add(Me.csvdataList(1))

            Dim tmpDateString As String = row.Cells("date").Value.ToString()

            '' 行の確定
            Dim datas As String()
            For lastIndex = 2 To Me.csvdataList.Count - 1 Step 1
                datas = Me.csvdataList(lastIndex)
                If Array.IndexOf(datas, tmpDateString) <> -1 Then
                    csvdataList.Add(Me.csvdataList(lastIndex))
                    Exit For
                End If
            Next
            '' 550 modify E

            Me.form = New frmConnectionHistoryDetail_T72_Z2C()
            Me.form.setDisplayInfo(csvdataList, radSaveCSV) '' 550 modify root
            Me.form.Show()

            '' 550 modify start 
            With Me.form.dgvConnectionHistory
                Dim width As Integer = .Columns(0).Width _
                             + .Columns(1).Width _
                             + .Columns(2).Width
                '' Add 500 S
                Me.form.Width = width + 40
            End With

        Catch mae As clsMainteAppException
            pbLogWriter.writeError(mae)
            showErrMsgbox(Me.frm, mae.Message, My.Resources.COMMON_MSG_ERR_CAPTION, mae, "")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Closes and disposes whichever detail windows exist. The fields keep their references, so a
    ''' later call repeats Close and Dispose on the same objects.
    ''' </summary>
    Private Sub disposeDetailForm()
        If Not IsNothing(Me.form) Then
            '' 550 modify S
            Me.form.Close()
            Me.form.Dispose()
            '' 550 modify E
        End If
        '' Add 500 S
        If Not IsNothing(Me.form_t72m) Then
            Me.form_t72m.Close()
            Me.form_t72m.Dispose()
        End If
        '' Add 500 E
    End Sub

    ''' <summary>
    ''' May be called from the worker thread. In that case it re-invokes itself synchronously on the
    ''' UI thread and returns, then chooses the grid layout from the model flags.
    ''' </summary>
    Private Sub updateConnectionHistory()

        ' Invoke blocks the worker until the grid is built, so DoWork does not finish before the
        ' rows exist.
        If Me.InvokeRequired = True Then
            Dim d As New updateConnectionHistory_Delegate(AddressOf updateConnectionHistory)
            Me.Invoke(d)
            Return
        End If

        If frm.is72M Then
            displaySpliceData_T72M()

        ElseIf frm.is502S Then
            displaySpliceData_T502S()
        Else
            '' Add 502s
            displaySpliceData()
        End If
    End Sub


    ''' <summary>
    ''' Parameterless delegate matching updateConnectionHistory, used for the cross-thread Invoke.
    ''' </summary>
    Private Delegate Sub updateConnectionHistory_Delegate()

    ''' <summary>
    ''' Default layout: one grid row per CSV record from index 2, showing fields 0 and 1 and field 2
    ''' followed by the unit from row 1.
    ''' </summary>
    Private Sub displaySpliceData()

        '' Add 550 S
        Dim index As Integer = 0

        ' Autosizing is switched off while the columns and rows are rebuilt and is turned back on
        ' at the end, so the grid is not resized once per added row.
        Me.dgvConnectionHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        '' Add 550 E

        'すべてのカラムとすべての行をクリア。
        Me.dgvConnectionHistory.Columns.Clear()
        Me.dgvConnectionHistory.Rows.Clear()

        '見出しを作成。
        '' Add 550 S
        index = Me.dgvConnectionHistory.Columns.Add("date", "Date")
        index = Me.dgvConnectionHistory.Columns.Add("name", "Name")
        index = Me.dgvConnectionHistory.Columns.Add("estimatedLoss", "Estimated Loss")

        For Each col As DataGridViewColumn In Me.dgvConnectionHistory.Columns
            col.SortMode = DataGridViewColumnSortMode.Automatic
        Next
        '' 550 muodify E

        Dim units = Me.csvdataList.Item(1)  '' 550 Add
        Dim rowIdx As Integer
        ' Requires the units row at index 1; a file with fewer rows throws here, and
        ' RunWorkerCompleted reports it as an undefined error.
        For rowIdx = 2 To Me.csvdataList.Count - 1 Step 1
            Dim columns As String() = Me.csvdataList.Item(rowIdx)

            Dim gridRow As DataGridViewRow = New DataGridViewRow

            gridRow.CreateCells(Me.dgvConnectionHistory)

            ' A "-" loss is shown as it is without a unit; any other value gets a space and
            ' units(2). For example, "0.02" with unit "dB" becomes "0.02 dB".
            gridRow.Cells.Item(0).Value = columns(0)
            gridRow.Cells.Item(1).Value = columns(1)
            '' Add 550 S
            If columns(2) = "-" Then
                gridRow.Cells.Item(2).Value = columns(2)
            Else
                gridRow.Cells.Item(2).Value = columns(2) + " " + units(2)
            End If
            '' add 550 E

            Me.dgvConnectionHistory.Rows.Add(gridRow)
        Next

        '' Add 550 S
        Me.dgvConnectionHistory.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        ' After filling the grid, the columns are sized to their content and rows and headers
        ' return to automatic sizing, with fitRowsToFont adjusting the row height.
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        fitRowsToFont(Me.dgvConnectionHistory)
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '' Add 550 E

    End Sub

    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub displaySpliceData_T72M()

        ' 72M layout: a record followed by rows whose first field is empty is collapsed into one
        ' grid row showing the date from field 2, the name from field 1 and the largest parseable
        ' loss in field 9 across the group.
        Dim index As Integer = 0

        Me.dgvConnectionHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        '' Add 550 E

        'すべてのカラムとすべての行をクリア。
        Me.dgvConnectionHistory.Columns.Clear()
        Me.dgvConnectionHistory.Rows.Clear()

        '見出しを作成。
        '' Add 550 S
        index = Me.dgvConnectionHistory.Columns.Add("date", "Date")
        index = Me.dgvConnectionHistory.Columns.Add("name", "Name")
        index = Me.dgvConnectionHistory.Columns.Add("estimatedLoss", "Estimated Loss(Max.)")

        Dim units = Me.csvdataList.Item(1)  '' 550 Add
        ' maxdB is only the TryParse target; the running maximum for each group is kept in
        ' nextLoss, which starts at -1 to mean "no value".
        Dim maxdB As Double = 0.0

        Dim rowIdx As Integer
        For rowIdx = 2 To Me.csvdataList.Count - 1 Step 1
            Dim data = Me.csvdataList.Item(rowIdx)
            ' In this layout the date comes from field 2 and the name from field 1, unlike the
            ' other layouts, which use fields 0 and 1.
            Dim dateTime As String = data(2)
            Dim itemName As String = data(1)
            Dim nextLoss As Double = (-1)

            ' A field 9 that cannot be parsed, such as "-", leaves nextLoss at -1 rather than
            ' failing the load.
            If Double.TryParse(data(9), maxdB) Then
                nextLoss = maxdB
            Else
            End If

            '' 次の行が空白なら結合されている行だと判断する
            For rowIdx2 = rowIdx + 1 To Me.csvdataList.Count - 1 Step 1
                ' Continuation rows update the maximum, and rowIdx is advanced past them so the
                ' outer loop does not list them again. For example, losses 0.02, 0.05 and "-" give
                ' 0.05.
                Dim data2 = Me.csvdataList.Item(rowIdx2)
                If data2(0) = "" Then
                    If Double.TryParse(data2(9), maxdB) Then     ' 550 modify data(12)→data(9)
                        If nextLoss < maxdB Then
                            nextLoss = maxdB
                        End If
                    Else
                    End If

                    ' Assigning the For counter here skips the consumed rows, because the outer
                    ' Next then steps on from the last continuation row.
                    rowIdx = rowIdx2
                Else
                    Exit For
                End If
            Next

            Dim gridRow As DataGridViewRow = New DataGridViewRow
            gridRow.CreateCells(Me.dgvConnectionHistory)
            gridRow.Cells.Item(0).Value = dateTime
            gridRow.Cells.Item(1).Value = itemName
            ' A group with no parseable loss shows "-". Otherwise the maximum is formatted to two
            ' decimals with the unit from row 1 field 9, so 0.05 becomes "0.05 dB" for a "dB"
            ' unit.
            If nextLoss < 0.00 Then
                gridRow.Cells.Item(2).Value = "-"
            Else
                gridRow.Cells.Item(2).Value = Format(nextLoss, "0.00") + " " + units(9) ' 550 modify data(12)→data(9)
            End If

            Me.dgvConnectionHistory.Rows.Add(gridRow)
        Next

        For Each col As DataGridViewColumn In Me.dgvConnectionHistory.Columns
            col.SortMode = DataGridViewColumnSortMode.Automatic
        Next
        '' 550 muodify E

        '' Add 550 S
        Me.dgvConnectionHistory.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        fitRowsToFont(Me.dgvConnectionHistory)
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '' Add 550 E

    End Sub

    ''' <summary>
    ''' 502S layout. The Clad/HCA column is used when hca_sw is True or loginType is 4, and the
    ''' single-loss column only when both are otherwise. Both values come from
    ''' command_LoginUser_HCW.
    ''' </summary>
    Private Sub displaySpliceData_T502S()

        '' Add 550 S
        Dim index As Integer = 0

        Me.dgvConnectionHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        '' Add 550 E

        'すべてのカラムとすべての行をクリア。
        Me.dgvConnectionHistory.Columns.Clear()
        Me.dgvConnectionHistory.Rows.Clear()

        ' CLAD/HCAの文はシングルファイバのときは見えないので'
        ' 一般のスプラスデータの代わりに、Clad/HCAのみの表示にする
        If Not hca_sw And Not (loginType = 4) Then
            '見出しを作成。
            '' Add 550 S
            index = Me.dgvConnectionHistory.Columns.Add("date", "Date")
            index = Me.dgvConnectionHistory.Columns.Add("name", "Name")
            index = Me.dgvConnectionHistory.Columns.Add("estimatedLoss", "Estimated Loss")

            For Each col As DataGridViewColumn In Me.dgvConnectionHistory.Columns
                col.SortMode = DataGridViewColumnSortMode.Automatic
            Next
            '' 550 muodify E

            Dim units = Me.csvdataList.Item(1)  '' 550 Add
            Dim rowIdx As Integer
            For rowIdx = 2 To Me.csvdataList.Count - 1 Step 1
                Dim columns As String() = Me.csvdataList.Item(rowIdx)

                Dim gridRow As DataGridViewRow = New DataGridViewRow

                gridRow.CreateCells(Me.dgvConnectionHistory)

                gridRow.Cells.Item(0).Value = columns(0)
                gridRow.Cells.Item(1).Value = columns(1)
                gridRow.Cells.Item(2).Value = columns(2) + units(2)

                Me.dgvConnectionHistory.Rows.Add(gridRow)
            Next
        Else
            '' 550 Add
            index = Me.dgvConnectionHistory.Columns.Add("date", "Date")
            index = Me.dgvConnectionHistory.Columns.Add("name", "Name")
            index = Me.dgvConnectionHistory.Columns.Add("estimatedLoss", "Estimated Loss(Clad/HCA)")

            For Each col As DataGridViewColumn In Me.dgvConnectionHistory.Columns
                col.SortMode = DataGridViewColumnSortMode.Automatic
            Next

            Dim units = Me.csvdataList.Item(1)
            Dim rowIdx As Integer
            For rowIdx = 2 To Me.csvdataList.Count - 1 Step 1
                Dim columns As String() = Me.csvdataList.Item(rowIdx)

                Dim gridRow As DataGridViewRow = New DataGridViewRow

                gridRow.CreateCells(Me.dgvConnectionHistory)

                gridRow.Cells.Item(0).Value = columns(0)
                gridRow.Cells.Item(1).Value = columns(1)

                gridRow.Cells.Item(2).Value = columns(2) + "/" + columns(3) + units(2)

                Me.dgvConnectionHistory.Rows.Add(gridRow)

            Next
            '' 550 Add
        End If
        ' Same final sizing steps as the other layouts, run after either branch.
        Me.dgvConnectionHistory.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Me.dgvConnectionHistory.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        fitRowsToFont(Me.dgvConnectionHistory)
        Me.dgvConnectionHistory.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

    End Sub

    ''' <summary>
    ''' Empties the grid from any thread by re-invoking itself on the UI thread; DoWork calls it
    ''' before each load.
    ''' </summary>
    Private Sub clearDataGridView()
        If Me.InvokeRequired = True Then
            Dim d As New MethodInvoker(AddressOf clearDataGridView)
            Me.Invoke(d)
            Return
        End If

        'すべてのカラムとすべての行をクリア。
        Me.dgvConnectionHistory.Columns.Clear()
        Me.dgvConnectionHistory.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Asks for a target path and writes the last received CSV there, either copied byte for byte
    ''' or, when isSn is True, rewritten with a leading S/N column.
    ''' </summary>
    Private Sub outputCsv(Optional ByVal isSn As Boolean = False)
        Dim csvFilePath As String = ""
        Dim csvFileName As String = ""

        '保存ダイアログを表示後、選択したパスにコピーする。
        If settingInfoAccessHelper.getFixedMainteAppInfo.language = "en" Then
            ' The default name carries the current time as a 14-digit stamp: day-month-year first
            ' for English, year-month-day first otherwise, then hours, minutes and seconds.
            csvFileName = "SpliceData_" + DateTime.Now().ToString("ddMMyyyyHHmmss") + ".csv"
        Else
            csvFileName = "SpliceData_" + DateTime.Now().ToString("yyyyMMddHHmmss") + ".csv"
        End If
        ' The dialog opens on the desktop with the CSV filter preselected; RestoreDirectory keeps
        ' the process's current directory unchanged after it closes.
        Using dialog As New SaveFileDialog()
        dialog.FileName = csvFileName
        dialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        dialog.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"
        dialog.FilterIndex = 1
        dialog.Title = My.Resources.COMMON_FRM_OUTPUT_CSV_CAPTION
        dialog.RestoreDirectory = True

        csvFilePath = ""
        ' Cancel returns without writing; leaving the Using block through Exit Sub still disposes
        ' the dialog.
        If dialog.ShowDialog() = DialogResult.OK Then
            csvFilePath = dialog.FileName
        Else
            Exit Sub
        End If
        End Using

        'CSVファイルを保存パスにコピー。
        If System.IO.File.Exists(Me.receiveCsvPath) Then
            ' If no file has been received, or it no longer exists, nothing is written and no
            ' message is shown.
            If isSn = True Then
                'csvを一旦すべて読込
                Dim splitdata As String() = Split(Encoding.GetEncoding("UTF-8").GetString(File.ReadAllBytes(Me.receiveCsvPath)), vbLf)
                '各行の先頭にS/Nを付加して保存
                Using writer As New System.IO.StreamWriter(csvFilePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
                    Dim cnt As Integer = 0
                    Dim first As String = ""
                    For Each strtemp As String In splitdata
                        Select Case cnt
                            Case 0
                                first = "S/N,"
                            Case 1
                                first = "-,"
                            Case Else
                                ' The empty piece after a final LF is written without a prefix, so
                                ' "A\nB\nC\n" gives "S/N,A", "-,B", "<serialNo>,C" and one empty
                                ' line.
                                If strtemp.Length = 0 Then '空の行(最終行の次の行など)はそのまま出力する
                                    first = ""
                                Else
                                    first = settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo + ","
                                End If
                        End Select
                        writer.WriteLine(first + strtemp)

                        cnt += 1
                    Next
                End Using
            Else
                ' Overwrite is allowed because the save dialog has already asked about replacing
                ' an existing file.
                System.IO.File.Copy(Me.receiveCsvPath, csvFilePath, True)
            End If
        Else
            'ファイルが存在しない。
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables every detail and export action together; RunWorkerCompleted calls it
    ''' based on whether the grid has rows.
    ''' </summary>
    Private Sub setControlEnabled(ByVal ToF As Boolean)
        Me.btnDetailDisp.Enabled = ToF
        Me.btnOutputCsv.Enabled = ToF
        Me.cmiOutputCsv.Enabled = ToF
        Me.btnOutputCsvAddSN.Enabled = ToF
        Me.cmiOutputCsvAddSn.Enabled = ToF

    End Sub

    '' Add 500 S
    Property loginType() As Integer = -1 '' Add start 502
    ''' <summary>
    ''' HCA_SW
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>2013/02/19 新規作成</history>
    Property hca_sw() As Boolean = True

    ''' <summary>
    ''' Created in the constructor rather than by the designer, and shown, hidden and enabled
    ''' together with cmiOutputCsv.
    ''' </summary>
    Private cmiOutputCsvAddSn As ToolStripMenuItem

    ''' <summary>
    ''' ユーザログイン情報取得処理。
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>2013/02/22 新規作成</history>
    Private Sub command_LoginUser_HCW()

        ' Runs on the worker thread before each 502S load. "MM53" sets loginType from the ninth
        ' character of its reply. Then, only when the connected firmware version is 1.07 or
        ' higher, an "SP0" query sets hca_sw; otherwise hca_sw is forced to True.
        Dim clsComServiceHelper As New clsComServiceHelper

        Dim sendData As String = "" 'T038専用データ
        Dim res As clsCmdResInfo = Nothing
        'ログイン失敗済み加算 
        Dim addNum As Integer = -1

        'コマンドを実行。
        'シングルユーザーセットコマンドを実行。
        res = clsComServiceHelper.doCommand("MM53", , , , , "0")
        'エラーが無かった場合。
        '結果をチェック。
        Call checkSerialComResult(res)
        'ログインユーザーの設定。
        loginType = res.resText.Substring(8, 1)

        'FWバージョンチェック
        Dim fsFwVer As Double = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion

        ' At exactly 1.07 the query is sent; for any lower version the Clad/HCA layout is chosen
        ' without asking the splicer.
        If 1.07 <= fsFwVer Then
            'HCA_SW取得
            sendData = CStr(282).PadLeft(4, "0")
            ' 282 padded to four digits gives "0282", so the command sent is "SP00282".
            res = clsComServiceHelper.doCommand("SP0" + sendData, , , , , "0")
            'エラーが無かった場合。
            '結果をチェック。
            Call checkSerialComResult(res)
            'ログインユーザーの設定。
            addNum = res.resText.Substring(11, 4)
            ' The four characters from position 11 of the reply are converted to a number: 0 turns
            ' hca_sw off, and any other value turns it on.
            If addNum = 0 Then
                hca_sw = False
            Else
                hca_sw = True
            End If
        Else
            ' Below the version threshold hca_sw stays True, so displaySpliceData_T502S uses the
            ' Clad/HCA column.
            hca_sw = True
        End If
    End Sub
    '' Add 500 E
End Class
