' A user control manages a list of pending changes and sends each entry's command string from a
' BackgroundWorker, keeping its buttons and status labels in step with that work. Entries are
' collected with addDiffInfo and given a command with setCommandByIdx. CsvWrite asks the user for
' confirmation, switches the screen to its writing state, copies the commands into an array and
' starts the worker. The worker reports a running count, and the completion handler shows the
' outcome and restores the side menu and cursor. Each screen state writes a numeric status (0
' idle, 1 ready to write, 2 finished), and every write raises StatusSettingCopyChanged.
Imports System.ComponentModel
Imports common
Imports remote_service

Public Class uctSplicerSettings_SettingCopy
    Inherits uctBase

#Region "クラス変数"
    ''' <summary>
    ''' Backing field for status_setting_copy. The state methods and the completion handler set it
    ''' to 0, 1 or 2. The writing state leaves it unchanged, so it stays 1 while the worker runs.
    ''' </summary>
    Private _status_setting_copy As Integer
    ''' <summary>
    ''' Total number of entries as text. setSettingCopyControlWritting fills it before the worker
    ''' starts, and the progress handler reuses it as the "Y" part of the counter.
    ''' </summary>
    Private str_total As String = ""
    ''' <summary>
    ''' Pending entries in insertion order. The list starts empty, grows by one for each addDiffInfo
    ''' call and is emptied by initSettingCopyControl.
    ''' </summary>
    Private diff_info() As t_diff_info = {}
#End Region

#Region "独自プロパティ定義"

    ''' <summary>
    ''' The setter raises StatusSettingCopyChanged on every assignment, even when the value is the
    ''' same, so listeners see each state transition.
    ''' </summary>
    Public Property status_setting_copy() As Integer
        Get
            Return _status_setting_copy
        End Get
        Set(ByVal value As Integer)
            _status_setting_copy = value
            OnStatusSettingCopyChanged(New EventArgs)
        End Set
    End Property

#End Region

#Region "独自イベント"
    Public Event StatusSettingCopyChanged(ByVal sender As Object, ByVal e As EventArgs)

    Protected Sub OnStatusSettingCopyChanged(ByVal e As EventArgs)
        RaiseEvent StatusSettingCopyChanged(Me, e)
    End Sub
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="_frm"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _frm As frmMainteApp)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm

        ' Button and label captions come from resources, so they follow the UI language.
        btnOutputCsv.Text = My.Resources.SPLICERSETTINGS_SAVE_CSV
        btnReadCsv.Text = My.Resources.SPLICERSETTINGS_READ_CSV
        btnCsvCopyCancel.Text = My.Resources.SPLICERSETTINGS_CSV_COPY_CANCEL
        btnCsvCopy.Text = My.Resources.SPLICERSETTINGS_CSV_COPY
        lblCsvCopyStatus.Text = My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_IDLE
        lblCsvCopyStatus.ForeColor = Color.Black
        lblCsvCopyCnt.Text = ""

        ' Progress reporting must be enabled, or the ReportProgress call in DoWork would throw.
        Me.bgwSettingCopy.WorkerReportsProgress = True
        Me.bgwSettingCopy.WorkerSupportsCancellation = True

        ' Only Japanese and Chinese get a fixed layout, with wider buttons and shifted labels. Any
        ' other language keeps the designer positions.
        If (settingInfoAccessHelper.getFixedMainteAppInfo().language = "ja") Then

            Me.btnOutputCsv.Width = 125
            Me.btnReadCsv.Width = 125
            Me.btnCsvCopy.Width = 125
            Me.btnCsvCopyCancel.Width = 125

            Me.btnCsvCopy.Left = 130
            Me.btnCsvCopyCancel.Left = 130

            Me.lblCsvCopyCnt.Left = 260
            Me.lblCsvCopyStatus.Left = 380
            ' The status label takes the rest of the panel width to the right of its left edge.
            Me.lblCsvCopyStatus.Width = Me.PanelSettingCopy.Width - 380

        ElseIf (settingInfoAccessHelper.getFixedMainteAppInfo().language = "zh") Then

            Me.btnOutputCsv.Width = 100
            Me.btnReadCsv.Width = 100
            Me.btnCsvCopy.Width = 100
            Me.btnCsvCopyCancel.Width = 100

            Me.btnCsvCopy.Left = 105
            Me.btnCsvCopyCancel.Left = 105

            Me.lblCsvCopyCnt.Left = 210
            Me.lblCsvCopyStatus.Left = 320
            Me.lblCsvCopyStatus.Width = Me.PanelSettingCopy.Width - 320

        End If

    End Sub
#End Region

#Region "技術メソッド"

    ''' <summary>
    ''' There is no bounds check. An index at or beyond getDiffInfoCount throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function getDiffInfoByIdx(ByVal idx As Integer) As t_diff_info
        Return diff_info(idx)
    End Function

    Public Sub addDiffInfo(ByVal row_idx As Integer, ByVal clm_idx As Integer, ByVal bfr_val As String, ByVal aft_val As String)
        ' ReDim Preserve grows the array by exactly one slot and copies the old entries. An empty
        ' array becomes length 1, and the new last slot is filled below. The command field is left
        ' Nothing until setCommandByIdx is called.
        ReDim Preserve diff_info(diff_info.Length)
        diff_info(diff_info.Length - 1).row_idx = row_idx
        diff_info(diff_info.Length - 1).clm_idx = clm_idx
        diff_info(diff_info.Length - 1).bfr_val = bfr_val
        diff_info(diff_info.Length - 1).aft_val = aft_val
    End Sub

    ''' <summary>
    ''' Assigns the command sent for entry idx. It must be called for each entry before CsvWrite,
    ''' which copies the commands as they are at that moment.
    ''' </summary>
    Public Sub setCommandByIdx(ByVal idx As Integer, ByVal command As String)
        diff_info(idx).command = command
    End Sub

    Public Function getDiffInfoCount() As Integer
        Return diff_info.Length
    End Function

    ''' <summary>
    ''' Formの初期化コントロールで
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub initSettingCopyControl()
        ' Control properties may only be touched on the UI thread. A call from another thread
        ' re-enters this method through Invoke, and that Invoke blocks until the UI thread has run
        ' it.
        If (Me.InvokeRequired) Then
            ' メインスレッド以外からはInvokeする必要がある
            Dim invoker As New MethodInvoker(AddressOf initSettingCopyControl)
            Me.Invoke(invoker)
        Else
            '----------------------------------------------------------------------------------------------------------
            ' コマンドボタン実行制御
            '----------------------------------------------------------------------------------------------------------
            btnOutputCsv.Enabled = True
            ' Idle state: only output and read are allowed. The entry list is emptied so a new set
            ' of changes can be collected from scratch.
            btnReadCsv.Enabled = True
            btnCsvCopy.Enabled = False
            btnCsvCopyCancel.Enabled = False

            '----------------------------------------------------------------------------------------------------------
            ' ステータス表示
            '----------------------------------------------------------------------------------------------------------
            lblCsvCopyStatus.Text = My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_IDLE
            lblCsvCopyStatus.ForeColor = Color.Black
            lblCsvCopyCnt.Text = ""

            '----------------------------------------------------------------------------------------------------------
            ' データ情報を初期化
            '----------------------------------------------------------------------------------------------------------
            ReDim diff_info(-1)

            '----------------------------------------------------------------------------------------------------------
            ' bgwのステータスを初期化
            '----------------------------------------------------------------------------------------------------------
            status_setting_copy = 0
        End If
    End Sub

    ''' <summary>
    ''' CSV復元を書込OK状態にする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setSettingCopyControlWriteOK()
        If (Me.InvokeRequired) Then
            ' メインスレッド以外からはInvokeする必要がある
            Dim invoker As New MethodInvoker(AddressOf setSettingCopyControlWriteOK)
            Me.Invoke(invoker)
        Else
            '----------------------------------------------------------------------------------------------------------
            ' コマンドボタン実行制御
            '----------------------------------------------------------------------------------------------------------
            btnOutputCsv.Enabled = False
            btnReadCsv.Enabled = False
            ' Ready state: output and read are locked and only write or cancel are offered. The
            ' status becomes 1.
            btnCsvCopy.Enabled = True
            btnCsvCopyCancel.Enabled = True

            '----------------------------------------------------------------------------------------------------------
            ' ステータス表示
            '----------------------------------------------------------------------------------------------------------
            lblCsvCopyStatus.Text = My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_OK
            lblCsvCopyStatus.ForeColor = Color.Blue
            lblCsvCopyCnt.Text = ""

            '----------------------------------------------------------------------------------------------------------
            ' bgwのステータスを設定
            '----------------------------------------------------------------------------------------------------------
            status_setting_copy = 1
        End If
    End Sub

    ''' <summary>
    ''' CSV書込中画面にする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setSettingCopyControlWritting()
        If (Me.InvokeRequired) Then
            ' メインスレッド以外からはInvokeする必要がある
            Dim invoker As New MethodInvoker(AddressOf setSettingCopyControlWritting)
            Me.Invoke(invoker)
        Else
            '----------------------------------------------------------------------------------------------------------
            ' コマンドボタン実行制御
            '----------------------------------------------------------------------------------------------------------
            btnOutputCsv.Enabled = False
            btnReadCsv.Enabled = False
            btnCsvCopy.Enabled = False
            btnCsvCopyCancel.Enabled = False

            '----------------------------------------------------------------------------------------------------------
            ' ステータス表示
            '----------------------------------------------------------------------------------------------------------
            lblCsvCopyStatus.Text = My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_PROGRESS
            lblCsvCopyStatus.ForeColor = Color.Blue
            ' Stored once so the progress counter shows the same total throughout the run.
            str_total = CStr(diff_info.Length)
            ' The progress text has an "X" for commands started and a "Y" for the total. Here X
            ' starts at 0, for example "0" of "12".
            lblCsvCopyCnt.Text = My.Resources.SPLICERSETTINGS_CSV_COPY_PROGRESS.Replace("X", "0").Replace("Y", str_total)
        End If
    End Sub

    Public Sub CsvWrite()
        Dim dResult As Windows.Forms.DialogResult
        Dim total_cnt As Integer = getDiffInfoCount()
        ' Estimates 200 ms per command. For example, 12 entries give 2.4 seconds, which
        ' Math.Ceiling shows as 3 in the confirmation text.
        Dim approximate_time As Double = (total_cnt * 200) / 1000
        Dim tmp_strinfo As String = My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_START
        tmp_strinfo = tmp_strinfo.Replace("*", CStr(total_cnt))
        tmp_strinfo = tmp_strinfo.Replace("#", CStr(Math.Ceiling(approximate_time)))
        ' Answering No returns before any state change, so the screen stays in its ready state.
        dResult = modUtil.showYesNoDialog(tmp_strinfo, My.Resources.COMMON_MSG_INFO_CAPTION)
        If (dResult = Windows.Forms.DialogResult.No) Then
            '' なにもしない
            Exit Sub
        End If

        Try
            '----------------------------------------------------------------------------------------------------------
            ' CSV書込中画面
            '----------------------------------------------------------------------------------------------------------
            setSettingCopyControlWritting()

            '----------------------------------------------------------------------------------------------------------
            ' COMMAND群を作成
            '----------------------------------------------------------------------------------------------------------
            Dim command_list(total_cnt - 1) As String
            ' The commands are copied into their own array and handed to the worker, so DoWork
            ' never reads diff_info from the background thread. With zero entries the array is
            ' empty and the worker sends nothing.
            For idx_command As Integer = 0 To total_cnt - 1 Step 1
                command_list(idx_command) = getDiffInfoByIdx(idx_command).command
            Next

            ' A second start while a run is still active would make RunWorkerAsync throw
            ' InvalidOperationException, so that case is only logged.
            If (Me.bgwSettingCopy.IsBusy <> True) Then
                '----------------------------------------------------------------------------------------------------------
                ' サイドメニュー使用不可
                '----------------------------------------------------------------------------------------------------------
                frm.changeEnableSidemenu(False)

                ' カーソルを変更
                frm.changeCursor(Cursors.WaitCursor)

                '----------------------------------------------------------------------------------------------------------
                ' 非同期処理を実行
                '----------------------------------------------------------------------------------------------------------
                bgwSettingCopy.RunWorkerAsync(command_list)
            Else
                ' This path leaves the screen in the writing state with every button disabled.
                pbLogWriter.writeInfomation("bgwSettingCopy Is Busy. Do Nothing.")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub bgwSettingCopy_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles bgwSettingCopy.ProgressChanged
        ' ProgressPercentage holds the one-based command count, not a percentage. With a total of
        ' 12, the label reads the third step as X=3 and Y=12.
        Dim tmp_str As String = My.Resources.SPLICERSETTINGS_CSV_COPY_PROGRESS.Replace("X", CStr(e.ProgressPercentage)).Replace("Y", str_total)
        setWrittingCount(tmp_str)
    End Sub

    Private Sub bgwSettingCopy_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgwSettingCopy.DoWork
        ' 自分を呼び出したBackgroundWorker
        Dim bg As BackgroundWorker = CType(sender, BackgroundWorker)

        Dim command_list As String() = CType(e.Argument, String())


        Dim idx As Integer = 0
        For Each command As String In command_list
            ' The count is reported before the command is sent, so the counter shows the command
            ' in flight. An exception from sendCommand ends the loop and reaches
            ' RunWorkerCompleted as e.Error.
            idx += 1
            bg.ReportProgress(idx)
            sendCommand(command)
        Next

    End Sub

    Private Sub bgwCsvCopy_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwSettingCopy.RunWorkerCompleted
        Try
            ' Both error branches show the same result message and differ only in the identifier
            ' passed to showErrMsgbox. A clsMainteAppException is checked first, and every other
            ' exception falls through to the general branch.
            If (e.Error IsNot Nothing) Then
                ' エラー処理をここに記述する
                If (TypeOf (e.Error) Is clsMainteAppException) Then
                    modUtil.showErrMsgbox(Me.ParentForm, My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_NG, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSettings_SettingCopy_1")
                ElseIf (TypeOf (e.Error) Is Exception) Then
                    modUtil.showErrMsgbox(Me.ParentForm, My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_NG, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSplicerSettings_SettingCopy_2")
                End If
            ElseIf (e.Cancelled) Then
                '----------------------------------------------------------------------------------------------------------
                ' キャンセル
                '----------------------------------------------------------------------------------------------------------
                ' Nothig To Do
            Else
                '----------------------------------------------------------------------------------------------------------
                ' 完了
                '----------------------------------------------------------------------------------------------------------
                modUtil.showInfoMsgbox(Me.ParentForm, My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_OK, My.Resources.COMMON_MSG_INFO_CAPTION)
            End If
        Catch ex As Exception
            ' A failure while showing the result is only logged. The Finally block still
            ' re-enables the side menu, resets the cursor and sets status 2, whatever the outcome.
            pbLogWriter.writeError(ex)
        Finally
            ' サイドメニュー使用可
            frm.changeEnableSidemenu(True)

            ' カーソルを変更
            frm.changeCursor(Cursors.Default)

            ' bgwステータス変更
            status_setting_copy = 2
        End Try

    End Sub

    ''' <summary>
    ''' The delegate lets setWrittingCount marshal itself onto the UI thread with its string
    ''' argument.
    ''' </summary>
    Private Delegate Sub setWrittingCount_Delegate(ByVal strCnt As String)
    Private Sub setWrittingCount(ByVal strCnt As String)
        If (lblCsvCopyCnt.InvokeRequired) Then
            ' メインスレッド以外からはInvokeする必要がある
            Me.Invoke(New setWrittingCount_Delegate(AddressOf setWrittingCount), strCnt)
        Else
            lblCsvCopyCnt.Text = strCnt
        End If
    End Sub


#End Region

#Region "構造体定義"
    ''' <summary>
    ''' One pending change: a row and column index, the value before and after, and the command
    ''' string sent for it.
    ''' </summary>
    Public Structure t_diff_info   ' ユーザー定義型の宣言
        Public row_idx As Integer
        Public clm_idx As Integer
        Public bfr_val As String
        Public aft_val As String
        Public command As String
    End Structure
#End Region

End Class
