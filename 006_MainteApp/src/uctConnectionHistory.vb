' Fetches splice history from the connected splicer with a serial command run on a background
' worker. The returned bytes are decoded by one of three binary analyzers, chosen by splicer type,
' and shown in a grid whose columns are rebuilt for that type. Each decode fills one of three
' cached display lists, and grid rows are added in list order, so a row index is also an index
' into that list. Double-clicking a row opens a type-specific detail window fed from the cached
' entry, and the context menu writes the cached lists to CSV. The display, detail and export paths
' all test is71CPlus first, then isMassBillion, then isZ1CPlus, so each path reads the same list
' that the display path filled.
Imports com_service
Imports common

Public Class uctConnectionHistory

    ''' <summary>
    ''' 画面表示用のリスト。
    ''' リソースのリストをそのまま画面に表示する_
    ''' のではなく、見栄えのために加工したものを格納するリスト
    ''' 
    ''' 加工内容
    ''' ・桁数を増やす
    ''' 　例)800 -> 000800
    ''' ・コンマ区切りにする
    ''' 　例)10000 -> 10,000
    ''' ・適当な文字列を入れる
    ''' 　例)0 -> (空文字)
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private displayInfoList As New List(Of clsSpliceDataLogic.spliceDataDisplayInfo)
    ''' <summary>
    ''' Filled only by dispSpliceDataBinMass and read by the Mass detail window and the Mass CSV
    ''' branch. Like the other lists, it is replaced on each refresh and starts empty.
    ''' </summary>
    Private displayInfoListForMass As New List(Of clsSpliceDataLogic.spliceDataDisplayInfoForMass)
    ''' <summary>
    ''' Shared by both the is71CPlus and the isZ1CPlus display paths, since both decode with the
    ''' Plus analyzer. Whichever ran last determines what the detail windows and CSV export see.
    ''' </summary>
    Private displayInfoListForPlus As New List(Of clsSpliceDataLogic.spliceDataDisplayInfoForPlus)

    ''' <summary>
    ''' Used to classify the connected splicer's type string, to choose the branch and to decide
    ''' whether the extra CSV menu item is shown.
    ''' </summary>
    Private fusionSplicerTypeLogic As clsFusionSplicerTypeLogic = New clsFusionSplicerTypeLogic()

    ''' <summary>
    ''' Built in code rather than in the designer, so that updateData can take it out of the context
    ''' menu and put it back as the connected splicer type changes.
    ''' </summary>
    Private cmiOutputCsvAddSn As ToolStripMenuItem

    Public Sub New(ByVal _frm As frmMainteApp)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm

        'シリアル番号付きCSV出力のメニューを作成
        cmiOutputCsvAddSn = New System.Windows.Forms.ToolStripMenuItem
        ' The menu text comes from resources, so it follows the language configured for the
        ' application.
        cmiOutputCsvAddSn.Text = My.Resources.COMMON_CMS_OUTPUT_CSV_ADD_SN

        ' Added at construction so the item is present by default. updateData later removes it for
        ' some splicer types.
        cmsConnectionHistory.Items.Add(cmiOutputCsvAddSn)

        ' The Idle handler is registered here and is not removed anywhere in this class.
        AddHandler Application.Idle, AddressOf Me.Application_Idle
        ' Double-clicking a cell opens the detail window. The handler ignores the clicked cell and
        ' works from the grid's current selection.
        AddHandler dgvConnectionHistory.CellDoubleClick, AddressOf dgvConnectionHistory_CellContentClick
        ' Clicks go through eventCommonProc with the real handler wrapped as an EventHandler,
        ' rather than calling the handler directly.
        AddHandler cmiOutputCsv.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf cmiOutputCsv_Click), sender, e, True)
        AddHandler cmiOutputCsvAddSn.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(New EventHandler(AddressOf cmiOutputCsvAddSn_Click), sender, e, True)

        cmiOutputCsv.Text = My.Resources.COMMON_CMS_OUTPUT_SCV
        ' Attaches the context menu to the grid, so the CSV items appear on a right-click over the
        ' history list.
        dgvConnectionHistory.ContextMenuStrip = cmsConnectionHistory

    End Sub

    ''' <summary>
    ''' アップデートデータ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateData()
        ' Reads the type of the splicer that is currently connected, so menu visibility is decided
        ' again on every refresh.
        Dim type As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType

        'Z1CシリーズとMassの時、シリアル番号付きCSV出力のメニューは非表示にする
        If fusionSplicerTypeLogic.isZ1C(type) OrElse fusionSplicerTypeLogic.isZ1CPlus(type) OrElse fusionSplicerTypeLogic.isMassBillion(type) Then
            If cmsConnectionHistory.Items.Contains(cmiOutputCsvAddSn) Then
                cmsConnectionHistory.Items.Remove(cmiOutputCsvAddSn)
            End If
        ElseIf Not cmsConnectionHistory.Items.Contains(cmiOutputCsvAddSn) Then
            cmsConnectionHistory.Items.Add(cmiOutputCsvAddSn)
        End If

        Try
            ' BackgroundWorker rejects RunWorkerAsync while it is still running. The IsBusy check
            ' therefore makes a refresh requested during a running fetch a silent no-op instead of
            ' an exception.
            If Not bgwUpdateData.IsBusy Then
                bgwUpdateData.RunWorkerAsync()
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' 表示データの更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwUpdateData.DoWork

        ' This runs on the worker thread, which has its own culture, so the configured language is
        ' applied before any resource text such as the progress label is read.
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo().language)

        ' The matching stopProgressBar is in the Finally of RunWorkerCompleted, so the bar is
        ' stopped whether the fetch succeeds or throws.
        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        'リストを初期化
        clearDataGridView()

        ' clearDataGridView marshals to the UI thread, so stale rows are gone before the device is
        ' queried, and an error leaves an empty grid rather than old data.
        Dim _clsComServiceHelper As clsComServiceHelper = New clsComServiceHelper()

        Dim clsCmdResInfo As clsCmdResInfo
        Dim commandCode As String = ""

        ' The command code depends on the form's is71CPlus and isZ1CPlus flags, so these two types
        ' are queried with a different command from all others.
        If (frm.is71CPlus OrElse frm.isZ1CPlus) Then
            commandCode = "FT01016"
        Else
            commandCode = "FT01010"
        End If

        ' The reply's resData holds the raw binary history that updateConnectionHistory decodes.
        clsCmdResInfo = _clsComServiceHelper.doCommand(commandCode, Nothing, Nothing, Nothing, Nothing, "0")

        'エラーだったら例外を上げる
        checkSerialComResult(clsCmdResInfo)

        '画面更新
        updateConnectionHistory(clsCmdResInfo.resData)

    End Sub

    ''' <summary>
    ''' 表示データの更新が完了次第と実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUpdateData.RunWorkerCompleted
        Try

            ' An error of type clsMainteAppException shows its own message. Any other exception
            ' shows the generic undefined-error message. Both are logged first, and each dialog
            ' carries its own identifier string.
            If (Not (e.Error Is Nothing)) Then
                If TypeOf e.Error Is clsMainteAppException Then
                    'アプリケーション
                    pbLogWriter.writeError(e.Error)
                    modUtil.showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctConnectionHistory_1")
                ElseIf TypeOf e.Error Is Exception Then
                    'それ以外
                    pbLogWriter.writeError(e.Error)
                    modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctConnectionHistory_2")
                End If
            ElseIf e.Cancelled Then
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            ' Runs on every completion path, including cancellation and a failure inside the error
            ' display itself.
            frm.stopProgressBar()
        End Try

    End Sub

    ''' <summary>
    ''' 行をダブルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvConnectionHistory_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' The row comes from SelectedRows rather than the event's row index. With nothing
        ' selected, no window opens.
        If DirectCast(sender, DataGridView).SelectedRows.Count = 0 Then
            Exit Sub
        End If
        dispDetailForm(frm, DirectCast(sender, DataGridView).SelectedRows(0))
    End Sub


    ''' <summary>
    ''' 詳細データ画面表示
    ''' </summary>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub dispDetailForm(ByVal frm As frmMainteApp, ByVal row As DataGridViewRow)

        ' The branch tests use the field Me.frm, not the frm parameter, and follow the same order
        ' as updateConnectionHistory, so the list indexed here is the one that method filled.
        Dim type As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType

        Try
            If (Me.frm.is71CPlus) Then
                'Z1C7.0C+
                dispDetailFormBillionPlus(row)
            ElseIf (fusionSplicerTypeLogic.isMassBillion(type)) Then
                'FSM-200
                dispDetailFormMassBillion(row)
            ElseIf (Me.frm.isZ1CPlus) Then
                'Z1C8.0E/Z1C9.2A+
                dispDetailFormBillionZ1CPlus(row)
            Else
                dispDetailFormBillion(row)
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 詳細データ画面表示
    ''' </summary>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub dispDetailFormBillion(ByVal row As DataGridViewRow)

        Dim frmConnectionHistoryDetail = New frmConnectionHistoryDetail()
        ' row.Index lines up with displayInfoList because rows were added in list order and every
        ' column is NotSortable, so the user cannot reorder them. For example, the third grid row
        ' (Index 2) shows displayInfoList(2).
        frmConnectionHistoryDetail.setDisplayInfo(displayInfoList(row.Index))

        ' Shown modeless, so each double-click opens a new, independent window.
        frmConnectionHistoryDetail.Show()
    End Sub

    ''' <summary>
    ''' 詳細データ画面表示
    ''' </summary>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub dispDetailFormMassBillion(ByVal row As DataGridViewRow)

        Dim frmConnectionHistoryDetailMass = New frmConnectionHistoryDetailMass()
        frmConnectionHistoryDetailMass.setDisplayInfo(displayInfoListForMass(row.Index))

        frmConnectionHistoryDetailMass.Show()

    End Sub

    ''' <summary>
    ''' 詳細データ画面表示
    ''' </summary>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub dispDetailFormBillionPlus(ByVal row As DataGridViewRow)

        Dim frmConnectionHistoryDetailPlus = New frmConnectionHistoryDetailPlus()
        ' Reads displayInfoListForPlus, the same list the isZ1CPlus detail window below uses. Only
        ' the window class differs.
        frmConnectionHistoryDetailPlus.setDisplayInfo(displayInfoListForPlus(row.Index))

        frmConnectionHistoryDetailPlus.Show()
    End Sub

    ''' <summary>
    ''' 詳細データ画面表示
    ''' </summary>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub dispDetailFormBillionZ1CPlus(ByVal row As DataGridViewRow)

        Dim frmConnectionHistoryDetailZ1CPlus = New frmConnectionHistoryDetailZ1CPlus()
        frmConnectionHistoryDetailZ1CPlus.setDisplayInfo(displayInfoListForPlus(row.Index))

        frmConnectionHistoryDetailZ1CPlus.Show()
    End Sub

    ''' <summary>
    ''' 画面更新Delegate
    ''' </summary>
    ''' <param name="binaryData"></param>
    ''' <remarks></remarks>
    Private Delegate Sub updateConnectionHistory_Delegate(ByVal binaryData() As Byte)

    ''' <summary>
    ''' リストを更新する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub updateConnectionHistory(ByVal binaryData() As Byte)
        Dim dlgt As updateConnectionHistory_Delegate
        ' Called from DoWork on the worker thread. Invoke re-enters this method on the UI thread
        ' and blocks until it returns, so the grid is filled before RunWorkerCompleted stops the
        ' progress bar.
        If Me.InvokeRequired Then
            dlgt = New updateConnectionHistory_Delegate(AddressOf Me.updateConnectionHistory)
            Me.Invoke(dlgt, binaryData)
        Else
            Dim type As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType

            ' The branch order must stay the same as in dispDetailForm and the CSV handlers.
            ' Otherwise a later path would index a list that this refresh did not fill.
            If (Me.frm.is71CPlus) Then
                dispSpliceDataBinPlus(binaryData)
            ElseIf (fusionSplicerTypeLogic.isMassBillion(type)) Then
                dispSpliceDataBinMass(binaryData)
            ElseIf Me.frm.isZ1CPlus Then
                dispSpliceDataBinZ1CPlus(binaryData)
            Else
                displaySpliceData(binaryData)
            End If
        End If
    End Sub

    ''' <summary>
    ''' スプライスデータの表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub displaySpliceData(ByVal binaryData() As Byte)


        Dim i As Integer = 0

        ' Columns are rebuilt on every refresh because each splicer type uses a different column
        ' set.
        dgvConnectionHistory.Columns.Clear()
        dgvConnectionHistory.Rows.Clear()

        i = dgvConnectionHistory.Columns.Add("data_no", "Data No.")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("date", "Date")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("time", "Time")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("align_method", "Align Method")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("fiber", "Fiber")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("memo", "Memo")
        dgvConnectionHistory.Columns(i).Width = 150

        Dim column As DataGridViewColumn

        ' Sorting is disabled so that grid row order always matches the cached list order that the
        ' detail windows and CSV export depend on.
        For Each column In dgvConnectionHistory.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dim splicedataInfoAnalyzer As New clsAnalyzeBinaryForSplicedataBin()
        ' Byte order for decoding comes from the serial communication settings, not from the data
        ' itself.
        Dim splicedataBinInfoList As List(Of clsAnalyzeBinaryForSplicedataBin.clsSplicedataBinInfo) = splicedataInfoAnalyzer.analyze(binaryData, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        Dim _clsSpliceDataLogic As New clsSpliceDataLogic()
        ' Formatting for display, such as padding, comma grouping and blank text for zero, happens
        ' in getDisplayInfo using the configured language. The grid only shows the resulting
        ' strings.
        displayInfoList = _clsSpliceDataLogic.getDisplayInfo(splicedataBinInfoList, settingInfoAccessHelper.getFixedMainteAppInfo.language)

        For index As Integer = 0 To displayInfoList.Count - 1

            Dim row As New DataGridViewRow
            row.CreateCells(dgvConnectionHistory)

            ' Cell indices 0 to 5 must follow the order in which the six columns were added above.
            row.Cells(0).Value = displayInfoList(index).dataNo
            row.Cells(1).Value = displayInfoList(index).dateString
            row.Cells(2).Value = displayInfoList(index).timeString
            row.Cells(3).Value = displayInfoList(index).alignMethod
            row.Cells(4).Value = displayInfoList(index).fiber
            row.Cells(5).Value = displayInfoList(index).memo

            dgvConnectionHistory.Rows.Add(row)

        Next
        fitRowsToFont(dgvConnectionHistory)

    End Sub

    ''' <summary>
    ''' スプライスデータの表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dispSpliceDataBinMass(ByVal binaryData() As Byte)

        Dim i As Integer = 0

        dgvConnectionHistory.Columns.Clear()
        dgvConnectionHistory.Rows.Clear()

        ' Unlike the other layouts, no widths are set here, so these five columns keep the grid's
        ' default width.
        i = dgvConnectionHistory.Columns.Add("data_no", "Data No.")

        i = dgvConnectionHistory.Columns.Add("date", "Date")

        i = dgvConnectionHistory.Columns.Add("time", "Time")

        i = dgvConnectionHistory.Columns.Add("fiber", "Fiber")

        i = dgvConnectionHistory.Columns.Add("memo", "Memo")

        Dim column As DataGridViewColumn

        For Each column In dgvConnectionHistory.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dim splicedataInfoAnalyzerMass As New clsAnalyzeBinaryForSplicedataBinMass()
        Dim splicedataBinInfoList As List(Of clsAnalyzeBinaryForSplicedataBinMass.clsSplicedataBinInfo) = splicedataInfoAnalyzerMass.analyze(binaryData, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        Dim _clsSpliceDataLogic As New clsSpliceDataLogic()
        displayInfoListForMass = _clsSpliceDataLogic.getDisplayInfoForMass(splicedataBinInfoList, settingInfoAccessHelper.getFixedMainteAppInfo.language)

        For index As Integer = 0 To displayInfoListForMass.Count - 1

            Dim row As New DataGridViewRow
            row.CreateCells(dgvConnectionHistory)

            ' Cells 0 to 4 follow the column order data_no, date, time, fiber, memo added above.
            row.Cells(0).Value = displayInfoListForMass(index).dataNo
            row.Cells(1).Value = displayInfoListForMass(index).dateString
            row.Cells(2).Value = displayInfoListForMass(index).timeString
            row.Cells(3).Value = displayInfoListForMass(index).fiber
            row.Cells(4).Value = displayInfoListForMass(index).memo

            dgvConnectionHistory.Rows.Add(row)

        Next
        fitRowsToFont(dgvConnectionHistory)

    End Sub

    ''' <summary>
    ''' スプライスデータの表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dispSpliceDataBinPlus(ByVal binaryData() As Byte)

        Dim i As Integer = 0

        dgvConnectionHistory.Columns.Clear()
        dgvConnectionHistory.Rows.Clear()

        ' This layout has no data number column, so date is cell 0.
        i = dgvConnectionHistory.Columns.Add("date", "Date")

        i = dgvConnectionHistory.Columns.Add("time", "Time")

        i = dgvConnectionHistory.Columns.Add("spliceMethod", "SpliceMethod")

        i = dgvConnectionHistory.Columns.Add("memo", "Memo")

        Dim column As DataGridViewColumn

        For Each column In dgvConnectionHistory.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dim splicedataInfoAnalyzerPlus As New clsAnalyzeBinaryForSplicedataBinPlus()
        Dim splicedataBinInfoList As List(Of clsAnalyzeBinaryForSplicedataBinPlus.clsSplicedataBinInfo) = splicedataInfoAnalyzerPlus.analyze(binaryData, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        Dim _clsSpliceDataLogic As New clsSpliceDataLogic()
        displayInfoListForPlus = _clsSpliceDataLogic.getDisplayInfoForPlus(splicedataBinInfoList, settingInfoAccessHelper.getFixedMainteAppInfo.language)


        For index As Integer = 0 To displayInfoListForPlus.Count - 1

            Dim row As New DataGridViewRow
            row.CreateCells(dgvConnectionHistory)

            row.Cells(0).Value = displayInfoListForPlus(index).dateString
            row.Cells(1).Value = displayInfoListForPlus(index).timeString
            ' The third column shows splice_method. The isZ1CPlus layout uses the same entry type
            ' but puts name there.
            row.Cells(2).Value = displayInfoListForPlus(index).splice_method
            row.Cells(3).Value = displayInfoListForPlus(index).memo

            dgvConnectionHistory.Rows.Add(row)

        Next
        fitRowsToFont(dgvConnectionHistory)

    End Sub

    ''' <summary>
    ''' スプライスデータの表示
    ''' Z1C8.0E/Z1C9.2A+
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dispSpliceDataBinZ1CPlus(ByVal binaryData() As Byte)

        ' Decodes with the same Plus analyzer and list as dispSpliceDataBinPlus, but uses a
        ' different column set.
        Dim i As Integer = 0

        dgvConnectionHistory.Columns.Clear()
        dgvConnectionHistory.Rows.Clear()

        i = dgvConnectionHistory.Columns.Add("date", "Date")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("time", "Time")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("fiber", "Fiber")
        dgvConnectionHistory.Columns(i).Width = 150

        i = dgvConnectionHistory.Columns.Add("memo", "Memo")
        dgvConnectionHistory.Columns(i).Width = 150

        Dim column As DataGridViewColumn

        For Each column In dgvConnectionHistory.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dim splicedataInfoAnalyzerPlus As New clsAnalyzeBinaryForSplicedataBinPlus()
        Dim splicedataBinInfoList As List(Of clsAnalyzeBinaryForSplicedataBinPlus.clsSplicedataBinInfo) = splicedataInfoAnalyzerPlus.analyze(binaryData, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        Dim _clsSpliceDataLogic As New clsSpliceDataLogic()
        displayInfoListForPlus = _clsSpliceDataLogic.getDisplayInfoForPlus(splicedataBinInfoList, settingInfoAccessHelper.getFixedMainteAppInfo.language)

        For index As Integer = 0 To displayInfoListForPlus.Count - 1

            With displayInfoListForPlus(index)

                Dim row As New DataGridViewRow
                row.CreateCells(dgvConnectionHistory)

                row.Cells(0).Value = .dateString
                row.Cells(1).Value = .timeString
                ' The column added as Fiber is filled from the entry's name field.
                row.Cells(2).Value = .name
                row.Cells(3).Value = .memo

                dgvConnectionHistory.Rows.Add(row)

            End With

        Next
        fitRowsToFont(dgvConnectionHistory)

    End Sub

    ''' <summary>
    ''' データグリッドビューのデータを消去します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearDataGridView()
        ' Same marshalling pattern as updateConnectionHistory. From DoWork, the call waits for the
        ' UI thread to empty the grid.
        If Me.InvokeRequired Then
            Dim dlgt As New MethodInvoker(AddressOf Me.clearDataGridView)
            Me.Invoke(dlgt)
        Else
            'リストを初期化
            Me.dgvConnectionHistory.Columns.Clear()
            Me.dgvConnectionHistory.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' CSVファイルを出力クリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmiOutputCsv_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim defaultFileName As String = ""

        ' With language "en" the timestamp is day-first (ddMMyyyy). Otherwise it is year-first
        ' (yyyyMMdd). Both use a 24-hour HHmmss time. A file saved at 14:05:09 gets a name ending
        ' in 140509.csv.
        If settingInfoAccessHelper.getFixedMainteAppInfo().language = "en" Then
            defaultFileName = "SpliceData_" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".csv"
        Else
            defaultFileName = "SpliceData_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".csv"
        End If

        ' The Using block disposes the dialog on every exit, including the Exit Sub taken on
        ' cancel.
        Using sfd As New SaveFileDialog()

        sfd.FileName = defaultFileName
        sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        sfd.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"
        sfd.FilterIndex = 1
        sfd.Title = My.Resources.COMMON_FRM_OUTPUT_CSV_CAPTION

        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' browsing does not change relative paths elsewhere.
        sfd.RestoreDirectory = True

        Dim outputCsvPath As String = ""

        If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '出力するファイルの先
            outputCsvPath = sfd.FileName
        Else
            'キャンセルボタンが押された場合
            Exit Sub
        End If

        ' Export writes the cached display lists from the last refresh, not fresh device data.
        ' Before the first refresh, the lists are empty.
        Dim clsSpliceDataLogic As clsSpliceDataLogic = New clsSpliceDataLogic()

        Dim type As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType

        ' Same branch order as the display path, so the list written is the one behind the grid.
        If (Me.frm.is71CPlus) Then
            'Z1C7.0C+
            clsSpliceDataLogic.outputCsvFileForPlus(outputCsvPath, displayInfoListForPlus, False)
        ElseIf (fusionSplicerTypeLogic.isMassBillion(type)) Then
            'FSM-200
            clsSpliceDataLogic.outputCsvFileForMass(outputCsvPath, displayInfoListForMass)
        ElseIf (Me.frm.isZ1CPlus) Then
            clsSpliceDataLogic.outputCsvFileForZ1CPlus(outputCsvPath, displayInfoListForPlus)
        Else
            'Z1
            clsSpliceDataLogic.outputCsvFile(outputCsvPath, displayInfoList, False)
        End If

        End Using
    End Sub

    Private Sub cmiOutputCsvAddSn_Click(ByVal sender As System.Object, ByVal e As EventArgs)

        Dim defaultFileName As String = ""

        ' The default file name is built exactly as in cmiOutputCsv_Click.
        If settingInfoAccessHelper.getFixedMainteAppInfo().language = "en" Then
            defaultFileName = "SpliceData_" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".csv"
        Else
            defaultFileName = "SpliceData_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".csv"
        End If

        Using sfd As New SaveFileDialog()

        sfd.FileName = defaultFileName
        sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        sfd.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"
        sfd.FilterIndex = 1
        sfd.Title = My.Resources.COMMON_FRM_OUTPUT_CSV_CAPTION

        sfd.RestoreDirectory = True

        Dim outputCsvPath As String = ""

        If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '出力するファイルの先
            outputCsvPath = sfd.FileName
        Else
            'キャンセルボタンが押された場合
            Exit Sub
        End If

        Dim clsSpliceDataLogic As clsSpliceDataLogic = New clsSpliceDataLogic()

        Dim type As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType

        ' Differs from the plain export only in passing True as the last argument. The Mass and
        ' isZ1CPlus branches write no file, even though the save dialog has already been
        ' confirmed.
        If (Me.frm.is71CPlus) Then
            'Z1C7.0C+
            clsSpliceDataLogic.outputCsvFileForPlus(outputCsvPath, displayInfoListForPlus, True)
        ElseIf (fusionSplicerTypeLogic.isMassBillion(type)) Then
            'FSM-200
            Return
        ElseIf (Me.frm.isZ1CPlus) Then
            Return
        Else
            'Z1
            clsSpliceDataLogic.outputCsvFile(outputCsvPath, displayInfoList, True)
        End If

        End Using
    End Sub

End Class
