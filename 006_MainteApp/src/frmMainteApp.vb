' Hosts the maintenance tool's main window. It reads the connected splicer's type code and
' firmware version and turns them into model flags. It then builds a side menu where each node
' brings one docked user control into view, and prunes that menu by model, firmware version and
' the splicer's own lock settings. Load must run discriminateSplicer before init, because the
' pruning in limitFunction and the page choice in trvSidemenu_AfterSelect both read the flags it
' sets. The page controls receive this form in their constructors and call back into its public
' helpers, which move status bar, cursor and menu changes onto the UI thread. WndProc watches
' device-change messages: on arrival it finds the USB serial port again, and on removal it probes
' the link and closes the form if the splicer no longer answers.
Imports common
Imports com_service

Public Class frmMainteApp
    ' デリゲートの定義
    Private Delegate Sub startProgressBar_Delegate(ByVal message As String)
    Private Delegate Sub setSerialLoginIndicator_Delegate(ByVal isSerialLoggedIn As Boolean)
    Private Delegate Sub changeEnableSidemenu_Delegate(ByVal enable As Boolean)
    Private Delegate Sub changeCursor_Delegate(ByVal crsr As Cursor)

    ' 定数定義：コピーライト
    Private Const STR_COPYRIGHT As String = "(C) 2011 SOLTEZO ELECTRIC INDUSTRIES, LTD."

    ' 定数定義：バージョン
    Private Const VER_T72C_REMOTE_OK As Double = 1.04  ' リモート制御対応の最低バージョン
    ''' <summary>
    ''' These thresholds are compared as Doubles against firmwareVersion parsed with the invariant
    ''' culture, so "1.10" becomes 1.1 and meets VER_T72C_SPDATA_OK_2 exactly, and 1.003 sorts
    ''' between 1.0 and 1.01. Rejections always test strict less-than and support checks test
    ''' greater-or-equal, so a version equal to a threshold counts as supported.
    ''' </summary>
    Private Const VER_T72C_SPDATA_OK As Double = 1.09  ' 接続履歴対応の最低バージョン（T-72C）
    Private Const VER_Z2C_SPDATA_OK As Double = 1.04  ' 接続履歴対応の最低バージョン(Z2C)
    Private Const VER_T72C_SPDATA_OK_2 As Double = 1.1 ' 接続履歴＆画像履歴対応の最低バージョン（T-72C ＆ Z2C)
    Private Const VER_Z2C_SPDATA_OK_2 As Double = 1.05  ' 接続履歴＆画像履歴対応の最低バージョン（T-72C ＆ Z2C)
    ''' <summary>
    ''' Read only together with is72CPlusFusionSplicer in limitFunction: such a type below 1.19
    ''' loses the settings node.
    ''' </summary>
    Private Const VER_T72C_SETTING_OK As Double = 1.19
    Private Const VER_T72M_OK As Double = 1.001   ' MainteApp対応の最低バージョン
    Private Const VER_T502S_OK As Double = 1.0   ' MainteApp対応の最低バージョン
    Private Const VER_Z2CP_OK As Double = 1.003   ' MainteApp対応の最低バージョン
    Private Const VER_Z2CP_SETTING_SPDATA_OK As Double = 1.005   ' 機器設定と接続履歴対応の最低バージョン
    Private Const VER_T72M_SPDATA_OK As Double = 1.01   ' 接続履歴対応の最低バージョン
    Private Const VER_T72M_SPDATA2_OK As Double = 1.04   ' 接続履歴対応（日付けずれ）の最低バージョン
    ''' <summary>
    ''' Upper band edge in getVersionTypeT72M: versions from this value up fall into band 4 instead
    ''' of 3, and limitFunction treats both bands alike.
    ''' </summary>
    Private Const VER_T72M_SPDATA3_OK As Double = 9.999   ' 接続履歴対応（日付けずれ）の最高バージョン

    ' メヌテ操作制御クラス
    Private applicationControl As uctApplication
    ''' <summary>
    ''' One user control per page. All are created in the constructor, added to the same panel in
    ''' initControl and shown one at a time. Model-specific variants share a menu node with the
    ''' generic control, and the model flags decide which of them a node shows. Three fields are
    ''' separate uctSplicerSettings_Z2C instances and two are uctSplicerSettings_T72 instances, so
    ''' each keeps its own tab pages when limitFunction_t72c or limitFunction_t502s removes tabs.
    ''' </summary>
    Private connectionHistoryControl As uctConnectionHistory
    Private errorLogControl As uctErrorLog
    Private hardwareControl As uctHardware
    Private imageHistoryControl As uctImageHistory
    ''' <summary>
    ''' Friend so code elsewhere in the assembly can reach these two. FormClosing and closeProcess
    ''' check whether they are Visible to decide whether a close must wait or must finalize them.
    ''' </summary>
    Friend monitorRemoteControl As uctMonitorRemote
    Friend operationControl As uctOperation
    Private softwareUpdateControl As uctSoftwareUpdate
    Private splicerSettingsControl As uctSplicerSettings
    Private maintenanceControl As uctMaintenance
    Private splicerSettingsControl_T72 As uctSplicerSettings_T72
    Private imageHistoryControl_T72 As uctImageHistory_T72
    Private imageHistoryControl_Z2C As uctImageHistory_Z2C
    Private splicerSettingsControl_Z2C As uctSplicerSettings_Z2C
    Private connectionHistoryControl_T72C_Z2C As uctConnectionHistory_T72_Z2C
    Private splicerSettingsControl_T72M As uctSplicerSettings_T72
    Private imageHistoryControl_T72M As uctImageHistory_T72M
    Private splicerSettingsControl_T502S As uctSplicerSettings_Z2C
    Private splicerSettingsControl_Z2CPlus As uctSplicerSettings_Z2C

    ''' <summary>融着機設定情報アクセス補助クラス</summary>
    Protected settingInfoAccessHelper As clsSettingInfoAccessHelper

    ''' <summary>融着機タイプから種類への判定クラス</summary>
    Private fusionSplicerTypeLogic As clsFusionSplicerTypeLogic

    ''' <summary>融着機タイプリスト</summary>
    Public isS4C As Boolean
    ''' <summary>
    ''' Model flags set once by discriminateSplicer from the connected splicer's type code. One type
    ''' can set several of them, which is why the page switches test them in a fixed order, such as
    ''' isZ2CPlus before isZ2C before is72C.
    ''' </summary>
    Public is71CPlus As Boolean
    Public isZ1CPlus As Boolean
    Public is81CPlusFa As Boolean
    Public is72C As Boolean
    Public isZ2C As Boolean
    Public is72M As Boolean
    Public is72CMinimal As Boolean
    Public is72CPlus As Boolean
    Public is502S As Boolean
    Public isUJ As Boolean
    Public isZ2CPlus As Boolean
    Public is72MPlus As Boolean
    ''IF-250 対応フラグ(T-72C, Z2C)
    Public isSupportFsmaVer250t72Cz2C As Boolean
    ''IF-251 対応フラグ(T-72C, T-72M, Z2C)
    Public isSupportFsmaVer251t72Cz2C_t72m As Integer
    ''' <summary>
    ''' isSupportFsmaVer251t72Cz2C_t72m holds a code from -1 to 2, not a Boolean. verType72M holds
    ''' the band from getVersionTypeT72M; limitFunction stores it only on the path where that code
    ''' is 2.
    ''' </summary>
    Public verType72M As Integer
    ''' <summary>
    ''' Read at the end of limitFunction, where True removes the software update node. It has to be
    ''' set before the form loads to take effect.
    ''' </summary>
    Public isUpdateMainteApp As Boolean

    ''' <summary>
    ''' Creates the helpers and every page control up front, passing this form so each control can
    ''' call back into it. The controls are parented and docked only later in initControl, so none
    ''' is on screen until Load runs. The helpers must exist before Load, because
    ''' discriminateSplicer reads the type and firmware through them.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        settingInfoAccessHelper = New clsSettingInfoAccessHelper
        fusionSplicerTypeLogic = New clsFusionSplicerTypeLogic
        applicationControl = New uctApplication(Me)
        operationControl = New uctOperation(Me)
        monitorRemoteControl = New uctMonitorRemote(Me)
        softwareUpdateControl = New uctSoftwareUpdate(Me)
        splicerSettingsControl = New uctSplicerSettings(Me)
        connectionHistoryControl = New uctConnectionHistory(Me)
        errorLogControl = New uctErrorLog(Me)
        imageHistoryControl = New uctImageHistory(Me)
        hardwareControl = New uctHardware(Me)
        maintenanceControl = New uctMaintenance(Me)
        splicerSettingsControl_T72 = New uctSplicerSettings_T72(Me)
        imageHistoryControl_T72 = New uctImageHistory_T72(Me)
        imageHistoryControl_Z2C = New uctImageHistory_Z2C(Me)
        splicerSettingsControl_Z2C = New uctSplicerSettings_Z2C(Me)
        connectionHistoryControl_T72C_Z2C = New uctConnectionHistory_T72_Z2C(Me)
        splicerSettingsControl_T72M = New uctSplicerSettings_T72(Me)
        imageHistoryControl_T72M = New uctImageHistory_T72M(Me)
        splicerSettingsControl_T502S = New uctSplicerSettings_Z2C(Me)
        splicerSettingsControl_Z2CPlus = New uctSplicerSettings_Z2C(Me)

    End Sub

#Region "プロパティ"
    Private ReadOnly syncObject As New Object

    ''' <summary>
    ''' Set while WndProc handles a device arrival or removal, so a WM_DEVICECHANGE delivered during
    ''' that handling goes straight to the base handler instead of starting a second probe. Reads
    ''' and writes lock syncObject2.
    ''' </summary>
    Public Property processingFlg() As Boolean
        Get
            SyncLock syncObject2
                Return Me._processingFlg
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock syncObject2
                Me._processingFlg = value
            End SyncLock
        End Set
    End Property
    Private ReadOnly syncObject2 As New Object
    Private _processingFlg As Boolean
    Private Property WM_DEVICECHANGE_WPPARAMS_DBT_CONFIGCHANGECANCELED() As IntPtr
#End Region


    '----------------------------------------------------------------------
    ' イベント他
    '----------------------------------------------------------------------

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Device changes are handled only while the form is shown and no earlier device change is
        ' still being processed. Every other message, and these when skipped, fall through to the
        ' base handler at the end.
        If m.Msg = WM_DEVICECHANGE AndAlso Not Me.processingFlg AndAlso Me.Visible Then

            ' USB有線通信の抜去と挿入を抑止(HIF-23)
            pbLogWriter.writeDebug("HWnd : " + m.HWnd.ToString + " Msg : " + m.Msg.ToString + " WParam : " + m.WParam.ToString + " LParam : " + m.LParam.ToString + " Result : " + m.Result.ToString)
            ' WParam is compared with IntPtr fields built from the DBT constants; device-change
            ' events that match no case are ignored.
            Select Case m.WParam
                Case WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEARRIVAL
                    pbLogWriter.writeDebug("DBT_DEVICEARRIVAL")

                    ' Set before the port work so that device messages raised by reopening the
                    ' port are not handled again; the Finally clears it even if the lookup throws.
                    Me.processingFlg = True

                    Dim comFusionSplicer As clsComFusionSplicer
                    Try

                        ' ポートの再設定
                        comFusionSplicer = New clsComFusionSplicer(Nothing)
                        ' The COM number is looked up again only when no port is open. There are
                        ' up to three tries, with a one-second pause before each, so the UI thread
                        ' can block for about three seconds. getUsbComNumber returns -1 while no
                        ' port is found. The first other value is stored as "COM" plus the number,
                        ' a dummy command is sent to open it, and the loop stops. Errors from that
                        ' command are ignored, so the stored port name is kept.
                        If Not comFusionSplicer.isOpen Then
                            ' ポートがオープンされていないなら
                            Dim i As Integer
                            For i = 0 To 2
                                Threading.Thread.Sleep(1000) ' 多少待つ
                                Dim cmnLogic As New clsCommonLogic
                                Dim portNumber As Integer = cmnLogic.getUsbComNumber
                                If portNumber <> -1 Then
                                    pbLogWriter.writeDebug("COMポート番号の再設定[COM" + portNumber.ToString + "]")
                                    settingInfoAccessHelper.setComPortName("COM" & portNumber)
                                    Try
                                        ' シリアルポートをオープンする
                                        cmnLogic.sendDummyCommand()
                                    Catch ex As Exception
                                    End Try
                                    Exit For
                                End If
                            Next

                        End If

                        ' USB抜去と判断できるないなら何もしない(半ロック等を避ける)
                    Catch ex As Exception
                        ' Failures are only logged; the arrival is otherwise dropped and
                        ' processingFlg is still cleared.
                        pbLogWriter.writeError(ex)
                    Finally
                        Me.processingFlg = False
                    End Try

                ' getCaptureDeviceIndex returns -1 when no capture device is found. Any other
                ' value leaves the serial connection open, and Exit Select hands the message to
                ' the base handler.
                Case WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEREMOVECOMPLETE
                    ' キャプチャデバイスが存在する場合は何もしない
                    Dim chardev As clsDShowLibLogic
                    chardev = clsDShowLibLogic.getInstance
                    If chardev.getCaptureDeviceIndex > -1 Then
                        pbLogWriter.writeDebug("キャプチャデバイスが存在するので融着機との接続（COM）をクローズしない")
                        Exit Select
                    End If

                    'プレビュー表示中でない場合以下を実行
                    pbLogWriter.writeInfomation("DBT_DEVICEREMOVECOMPLETE")
                    Me.processingFlg = True
                    Try

                        ' USBの抜去と判断
                        Dim comFusionSplicer As New clsComFusionSplicer(Nothing)
                        ' An open port may still reach a live splicer, so it is probed before
                        ' anything is closed. A port that is already closed goes straight to the
                        ' close-and-exit path.
                        If comFusionSplicer.isOpen Then
                            Dim commonLogic As New clsCommonLogic
                            ' The current read and write timeouts are saved and the probe runs
                            ' with 500 and 500, so a dead link fails quickly. The inner Finally
                            ' puts the saved values back on every exit, including the early
                            ' Return.
                            Dim readTout As Integer = settingInfoAccessHelper.getSerialComSettingInfo.readTimeout    ' タイムアウト時間保持
                            Dim writeTout As Integer = settingInfoAccessHelper.getSerialComSettingInfo.writeTimeout
                            settingInfoAccessHelper.setSerialTimeout(500, 500)  ' タイムアウト時間を変更

                            Try
                                Dim command As String = "MM888" ' 0xffを返すだけの空コマンド
                                Dim serviceHelper As New clsComServiceHelper()
                                'USB未接続時に、3回ほどコマンド処理待ちする。(HIF-23)
                                Dim result As clsCmdResInfo = serviceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
                                ' An OK result means the splicer answered, so the form stays open.
                                ' Return here skips both the close and MyBase.WndProc for this
                                ' message, while both Finally blocks still restore the timeouts
                                ' and clear processingFlg. Any other result, or a logged
                                ' exception, falls through to closing.
                                If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                                    ' コマンドが送信できているのでシリアル通信可能と判断する(HIF-24)
                                    pbLogWriter.writeDebug("コマンド実行が可能なので融着機との接続（COM）をクローズしない")
                                    Return
                                End If
                            Catch ex As Exception
                                pbLogWriter.writeError(ex)
                                'シリアル通信で問題が発生した旨を出力
                            Finally
                                settingInfoAccessHelper.setSerialTimeout(readTout, writeTout)
                            End Try
                        End If

                        ' Reached when the port was not open, the probe failed, or the probe
                        ' threw. The port is closed, the user is told the USB link is gone, and
                        ' closeForm closes this window, which runs FormClosing and its checks.
                        comFusionSplicer.close()
                        showInfoMsgbox(Me, My.Resources.COMMON_MSG_INFO_USB_UNCONNECTED, My.Resources.COMMON_MSG_INFO_CAPTION)
                        Call closeForm()
                    Catch ex As Exception
                        pbLogWriter.writeError(ex)
                    Finally
                        Me.processingFlg = False
                    End Try
            End Select
        End If
        MyBase.WndProc(m)
    End Sub




    ''' <summary>
    ''' Win32 device-change values. WndProc and RegisterDeviceNotifications read WM_DEVICECHANGE,
    ''' DBT_DEVICEARRIVAL, DBT_DEVICEREMOVECOMPLETE, DBT_DEVTYP_DEVICEINTERFACE and
    ''' DEVICE_NOTIFY_ALL_INTERFACE_CLASSES.
    ''' </summary>
    Private Const WM_DEVICECHANGE As Integer = &H219
    Private Const DEVICE_NOTIFY_ALL_INTERFACE_CLASSES As Integer = &H4 'Windows XP
    Private Const DEVICE_NOTIFY_WINDOW_HANDLE As Short = &H0
    Private Const WM_POWERBROADCAST As Integer = &H218
    Private Const PBT_APMSUSPEND As Integer = &H4
    Private Const DBT_DEVICEARRIVAL As Integer = &H8000
    Private Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
    Private Const DBT_DEVTYP_VOLUME As Integer = &H2
    Private Const DBT_DEVTYP_DEVICEINTERFACE As Integer = 5
    Private Const DBT_DEVTYP_HANDLE As Integer = 6
    Private Const DBT_DEVTYP_OEM As Integer = 0
    Private Const DBT_DEVTYP_PORT As Integer = 3
    ''' <summary>
    ''' Only the arrival and remove-complete fields are given values; the other ReadOnly IntPtr
    ''' fields stay IntPtr.Zero, so WndProc matches WParam against just those two.
    ''' </summary>
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_CONFIGCHANGED As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_CUSTOMEVENT As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEARRIVAL As New IntPtr(DBT_DEVICEARRIVAL)
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEQUERYREMOVE As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEQUERYREMOVEFAILED As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEREMOVECOMPLETE As New IntPtr(DBT_DEVICEREMOVECOMPLETE)
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVICEREMOVEPENDING As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVICETYPESPECIFIC As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_DEVNODES_CHANGED As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_QUERYCHANGECONFIG As IntPtr
    Private ReadOnly WM_DEVICECHANGE_WPPARAMS_DBT_USERDEFINED As IntPtr

    ' メインフォームだけ特別
    Private maximumSizeHeight As Integer
    ''' <summary>
    ''' Maximum window size restored on every page switch; the settings and connection history pages
    ''' then lift the limit with Size.Empty so they can be enlarged beyond it.
    ''' </summary>
    Private maximumSizeWidth As Integer


    ''' <summary>
    ''' discriminateSplicer sets the model flags and rejects unsupported firmware, then init builds
    ''' and trims the menu. Any exception from either shows the generic init error and closes the
    ''' form.
    ''' </summary>
    Private Sub frmMainteApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call discriminateSplicer()
            '初期化
            Call init()
            ' Registration happens only after the menu is built. If either earlier step throws,
            ' the form closes without ever registering for device notifications.
            Call RegisterDeviceNotifications()
        Catch ex As Exception
            pbLogWriter.writeError(ex)

            ' 初期化処理で失敗
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_INIT, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")

            ' 閉じます
            Me.Close()
        End Try

    End Sub

    Private Sub frmMainteApp_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only a user-initiated close can be vetoed; other close reasons, such as Windows
            ' shutdown, go straight to closeProcess.
            If e.CloseReason = CloseReason.UserClosing Then

                Dim comFusionSplicer As New clsComFusionSplicer(Nothing)
                ' While the port is open and the remote monitor or operation page is on screen,
                ' the close is cancelled and closeProcess does not run, so the user must leave
                ' that page first.
                If comFusionSplicer.isOpen Then
                    ' 融着機との通信が可能な状態だったらキャンセルする
                    If Me.monitorRemoteControl.Visible Then
                        e.Cancel = True
                        Return
                    End If
                    If Me.operationControl.Visible Then
                        e.Cancel = True
                        Return
                    End If
                End If
            End If
            ' Every close that is not cancelled runs closeProcess; errors are logged and the close
            ' goes ahead.
            Call closeProcess()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Page switches always follow the same order. First every listed page is hidden, the live
    ''' pages are stopped through hideProcess, the serial link is cleared with a dummy command, and
    ''' the window limits are restored. Then the one control chosen by node name and model flags is
    ''' shown. The chosen node is painted white on blue here, while hideAllPage repaints the others.
    ''' Errors are reported and the switch stops where it failed.
    ''' </summary>
    Private Sub trvSidemenu_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvSidemenu.AfterSelect
        Try

            ' すべてのページを非表示
            Call hideAllPage()

            ' 各操作画面を閉じる
            If Me.monitorRemoteControl IsNot Nothing Then
                ' hideProcess runs on these four even when they were not the page being left, so
                ' each has to accept being stopped while idle.
                Me.monitorRemoteControl.hideProcess()
            End If
            If Me.operationControl IsNot Nothing Then
                Me.operationControl.hideProcess()
            End If
            If Me.maintenanceControl IsNot Nothing Then
                Me.maintenanceControl.hideProcess()
            End If
            If Me.connectionHistoryControl_T72C_Z2C IsNot Nothing Then
                Me.connectionHistoryControl_T72C_Z2C.hideProcess()
            End If

            ' コネクションクリア
            Dim commonLogic As New clsCommonLogic
            ' Sent before the new page loads so connection state from the previous page is
            ' cleared; an exception here aborts the switch before any page is shown.
            commonLogic.sendDummyCommand()

            ' フォームサイズの復元
            Me.MaximumSize = New Size(maximumSizeWidth, maximumSizeHeight)
            ' Restores the size limit and a normal window for every page; only the branches below
            ' that set Size.Empty lift it again.
            Me.StartPosition = FormStartPosition.WindowsDefaultLocation
            Me.WindowState = FormWindowState.Normal

            ' TreeViewの選択項目により表示する制御クラスを切り替える
            Select Case e.Node.Name
                Case "nodApplication"
                    ' 選択項目・選択項目ヘルプテキストの部分を自動更新
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_APPLICATION

                    ' 制御クラスを表示してフォーカスをセットする
                    Me.applicationControl.Visible = True
                    ' When limitFunction hid both upload groups, the help text switches to the
                    ' limited-function wording.
                    If Not applicationControl.gpbUpload.Visible AndAlso Not applicationControl.gpbUpload_T72_Z2C.Visible Then
                        Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_APPLICATION_LIMIT
                    End If
                    Me.applicationControl.Focus()
                Case "nodOperation"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_OPERATION
                    Me.operationControl.Visible = True
                    Me.operationControl.Focus()
                    ' showProcess returning False means the page cannot be used now. Selecting
                    ' Nodes(0) runs this handler again and shows nodApplication, which is added
                    ' first and which limitFunction never removes.
                    If Not Me.operationControl.showProcess() Then
                        ' 表示できない
                        Me.trvSidemenu.SelectedNode = Me.trvSidemenu.Nodes(0)
                    End If
                Case "nodMonitorRemote"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_REMOTE
                    Me.monitorRemoteControl.Visible = True
                    Me.monitorRemoteControl.Focus()
                    Me.monitorRemoteControl.showProcess()
                Case "nodSoftwareUpdate"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_SOFTWARE_UPDATE
                    Me.softwareUpdateControl.Visible = True
                    Me.softwareUpdateControl.Focus()
                    Me.softwareUpdateControl.showProcess()
                Case "nodSplicerSettings"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_SPLICER_SETTINGS
                    ' One type can set several of these flags, because limitFunction nests the
                    ' Z2C, 72M and T502S checks inside is72CFusionSplicer. Order therefore
                    ' matters: isZ2CPlus wins over isZ2C, then is72M, is502S and is72C, and the
                    ' generic settings control shows only when none is set. Each model branch also
                    ' appends the extra help text and lifts the size limit.
                    If isZ2CPlus Then
                        Me.lblHelpText.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & My.Resources.COMMON_LBL_HELP_SPLICER_SETTINGS_ADD
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_Z2CPlus.Visible = True
                        Me.splicerSettingsControl_Z2CPlus.Focus()
                        Me.splicerSettingsControl_Z2CPlus.updateData()
                    ElseIf isZ2C Then
                        Me.lblHelpText.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & My.Resources.COMMON_LBL_HELP_SPLICER_SETTINGS_ADD
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_Z2C.Visible = True
                        Me.splicerSettingsControl_Z2C.Focus()
                        Me.splicerSettingsControl_Z2C.updateData()
                    ElseIf is72M Then
                        Me.lblHelpText.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & My.Resources.COMMON_LBL_HELP_SPLICER_SETTINGS_ADD
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_T72M.Visible = True
                        Me.splicerSettingsControl_T72M.Focus()
                        Me.splicerSettingsControl_T72M.updateData()
                    ElseIf is502S Then
                        Me.lblHelpText.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & My.Resources.COMMON_LBL_HELP_SPLICER_SETTINGS_ADD
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_T502S.Visible = True
                        Me.splicerSettingsControl_T502S.Focus()
                        Me.splicerSettingsControl_T502S.updateData()
                    ElseIf is72C Then
                        Me.lblHelpText.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & My.Resources.COMMON_LBL_HELP_SPLICER_SETTINGS_ADD
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_T72.Visible = True
                        Me.splicerSettingsControl_T72.Focus()
                        Me.splicerSettingsControl_T72.updateData()
                    Else
                        Me.splicerSettingsControl.Visible = True
                        Me.splicerSettingsControl.Focus()
                        Me.splicerSettingsControl.updateData()
                    End If

                Case "nodConnectionHistory"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_SPLICEDATA
                    ' is72C covers the whole is72CFusionSplicer family, so all of its types use
                    ' connectionHistoryControl_T72C_Z2C. If that control's showProcess refuses,
                    ' the first menu entry is selected instead and no data is loaded.
                    If is72C Then
                        Me.connectionHistoryControl_T72C_Z2C.Visible = True
                        Me.connectionHistoryControl_T72C_Z2C.Focus()
                        If Not Me.connectionHistoryControl_T72C_Z2C.showProcess() Then
                            Me.trvSidemenu.SelectedNode = Me.trvSidemenu.Nodes(0)
                        Else
                            Me.connectionHistoryControl_T72C_Z2C.updateData()
                            Me.MaximumSize = Size.Empty
                        End If
                    Else
                        Me.connectionHistoryControl.Visible = True
                        Me.connectionHistoryControl.Focus()
                        Me.connectionHistoryControl.updateData()
                    End If
                Case "nodErrorLog"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_ERROR_LOG
                    Me.errorLogControl.Visible = True
                    Me.errorLogControl.Focus()
                    Me.errorLogControl.updateData()
                Case "nodImageHistory"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_IMAGE_HISTORY
                    ' isZ2C and is502S share the Z2C image history control; their test comes
                    ' before is72C because the flags can overlap.
                    If isZ2C OrElse is502S Then
                        Me.imageHistoryControl_Z2C.Visible = True
                        Me.imageHistoryControl_Z2C.Focus()
                        Me.imageHistoryControl_Z2C.updateData()
                    ElseIf is72M Then
                        Me.imageHistoryControl_T72M.Visible = True
                        Me.imageHistoryControl_T72M.Focus()
                        Me.imageHistoryControl_T72M.updateData()
                    ElseIf is72C Then
                        Me.imageHistoryControl_T72.Visible = True
                        Me.imageHistoryControl_T72.Focus()
                        Me.imageHistoryControl_T72.updateData()
                    Else
                        Me.imageHistoryControl.Visible = True
                        Me.imageHistoryControl.Focus()
                        Me.imageHistoryControl.updateData()
                    End If
                Case "nodHardware"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_HARDWARE
                    Me.hardwareControl.Visible = True
                    Me.hardwareControl.Focus()
                    Me.hardwareControl.updateData()
                Case "nodMaintenance"
                    e.Node.BackColor = Color.DodgerBlue
                    e.Node.ForeColor = Color.White
                    Me.lblHelpText.Text = My.Resources.COMMON_LBL_HELP_MAINTENANCE
                    Me.maintenanceControl.Visible = True
                    Me.maintenanceControl.Focus()
                    Me.maintenanceControl.showProcess()
            End Select

        Catch ex As clsMainteAppException
            ' Application exceptions carry text meant for the user and it is shown as is; anything
            ' else shows the generic undefined-error text. Both are logged.
            pbLogWriter.writeError(ex)
            showErrMsgbox(Me, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Return
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking refreshes the current page's data without running the show logic again. It
    ''' clears the link and restores the size like AfterSelect, then calls only updateData for the
    ''' five data pages, choosing the control with the same flag order. Other nodes still get the
    ''' dummy command and the size reset. With no selected node, reading Name throws and the generic
    ''' error is shown.
    ''' </summary>
    Private Sub trvSidemenu_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trvSidemenu.DoubleClick
        Try

            ' TreeView内の選択項目を取得
            Dim trvMenu As TreeView = CType(sender, TreeView)
            Dim nodeName As String = trvMenu.SelectedNode.Name

            ' コネクションクリア
            Dim commonLogic As New clsCommonLogic
            commonLogic.sendDummyCommand()

            ' フォームサイズの復元
            Me.MaximumSize = New Size(maximumSizeWidth, maximumSizeHeight)
            Me.StartPosition = FormStartPosition.WindowsDefaultLocation
            Me.WindowState = FormWindowState.Normal

            ' TreeViewの選択項目により表示する制御クラスを切り替える
            Select Case nodeName
                Case "nodSplicerSettings"
                    If isZ2CPlus Then
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_Z2CPlus.updateData()
                    ElseIf isZ2C Then
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_Z2C.updateData()
                    ElseIf is72M Then
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_T72M.updateData()
                    ElseIf is502S Then
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_T502S.updateData()
                    ElseIf is72C Then
                        Me.MaximumSize = Size.Empty
                        Me.splicerSettingsControl_T72.updateData()
                    Else
                        Me.splicerSettingsControl.updateData()
                    End If
                Case "nodConnectionHistory"
                    If is72C Then
                        Me.connectionHistoryControl_T72C_Z2C.updateData()
                        Me.MaximumSize = Size.Empty
                    Else
                        Me.connectionHistoryControl.updateData()
                    End If
                Case "nodErrorLog"
                    Me.errorLogControl.updateData()
                Case "nodImageHistory"
                    If isZ2C OrElse is502S Then
                        Me.imageHistoryControl_Z2C.updateData()
                    ElseIf is72M Then
                        Me.imageHistoryControl_T72M.updateData()
                    ElseIf is72C Then
                        Me.imageHistoryControl_T72.updateData()
                    Else
                        Me.imageHistoryControl.updateData()
                    End If
                Case "nodHardware"
                    Me.hardwareControl.updateData()
            End Select

        Catch ex As clsMainteAppException
            pbLogWriter.writeError(ex)
            showErrMsgbox(Me, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the settings window modeless and owned by this form, so both stay usable; each click
    ''' opens a new instance.
    ''' </summary>
    Private Sub tsbSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSettings.Click
        Try
            ' 設定画面を表示
            Dim form As New frmSettings(Me)
            form.Show(Me)
        Catch ex As clsMainteAppException
            pbLogWriter.writeError(ex)
            showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Return
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Return
        End Try

    End Sub

    ''' <summary>
    ''' The about box is modal and is disposed by Using once it closes.
    ''' </summary>
    Private Sub pbxAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAbout.Click
        Using form As New frmAbout()
            form.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>プログレスバーの開始</summary>
    Public Sub startProgressBar(ByVal message As String)
        ' Also called from worker threads. Off the UI thread it queues itself with BeginInvoke and
        ' returns at once, so the update may land after the caller moves on. On the UI thread it
        ' sets the bar to Marquee, which animates without a value, and shows the message.
        If Me.InvokeRequired Then
            Dim d As New startProgressBar_Delegate(AddressOf startProgressBar)
            Me.BeginInvoke(d, New Object() {message})
        Else
            Me.tspProgressBar.Style = ProgressBarStyle.Marquee
            Me.tslMessage.Text = message
        End If
    End Sub

    ''' <summary>プログレスバーによるメッセージクリア</summary>
    Public Sub stopProgressBar()
        ' Blocks style stops the marquee animation and the message is cleared; it is queued the
        ' same way as startProgressBar, so a stop posted after a start is processed after it.
        If Me.InvokeRequired Then
            Dim d As MethodInvoker = AddressOf stopProgressBar
            Me.BeginInvoke(d)
        Else
            Me.tspProgressBar.Style = ProgressBarStyle.Blocks
            Me.tslMessage.Text = ""
        End If
    End Sub

    ''' <summary>プログレスバーの下のメッセージ更新</summary>
    Public Sub msgProgressBar(ByVal message As String)
        ' Changes only the text under the bar and leaves the bar style as it is.
        If Me.InvokeRequired Then
            Dim d As New startProgressBar_Delegate(AddressOf msgProgressBar)
            Me.BeginInvoke(d, New Object() {message})
        Else
            Me.tslMessage.Text = message
        End If
    End Sub

    ''' <summary>フォームを閉じる</summary>
    Public Sub closeForm()
        ' Can be called from worker threads: the Close is queued onto the UI thread, and errors
        ' are logged rather than raised, so callers need no handling.
        Try
            If Me.InvokeRequired Then
                Dim d As MethodInvoker = AddressOf closeForm
                Me.BeginInvoke(d)
            Else
                Me.Close()
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub


    ''' <summary>ソフトウェアバージョン設定</summary>
    Public Sub setSoftwareVersion(ByVal currentVersion As String, ByVal latestVersion As String, ByVal isLatest As Boolean)
        ' Each version string is cut to its first four characters, so "1.234" shows as "1.23",
        ' while shorter strings pass through unchanged. The method touches controls directly with
        ' no InvokeRequired check, so it must be called on the UI thread. isLatest picks the green
        ' up-to-date indicator or the red outdated one.
        If currentVersion.Length > 4 Then
            ' 4バイトまで
            Me.softwareUpdateControl.setCurrentSoftwareVersion(currentVersion.Substring(0, 4))
        Else
            Me.softwareUpdateControl.setCurrentSoftwareVersion(currentVersion)
        End If
        If latestVersion.Length > 4 Then
            ' 4バイトまで
            Me.softwareUpdateControl.setLatestSoftwareVersion(latestVersion.Substring(0, 4))
        Else
            Me.softwareUpdateControl.setLatestSoftwareVersion(latestVersion)
        End If
        Me.softwareUpdateControl.setSoftwareUpdateMessage(isLatest)
        If isLatest Then
            Me.tslSoftwareUpdateIndicator.Text = My.Resources.COMMON_TSL_UPDATE_CHECKER_NEW
            Me.tslSoftwareUpdateIndicator.Image = My.Resources.IMG_SOFTWARE_UPDATE_GREEN
            Me.tslSoftwareUpdateIndicator.ForeColor = Color.Green
        Else
            Me.tslSoftwareUpdateIndicator.Text = My.Resources.COMMON_TSL_UPDATE_CHECKER_OLD
            Me.tslSoftwareUpdateIndicator.Image = My.Resources.IMG_SOFTWARE_UPDATE_RED
            Me.tslSoftwareUpdateIndicator.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>シリアルログオンインジケータの設定</summary>
    ''' <param name="isSerialLoggedIn"></param>
    Public Sub setSerialLoginIndicator(ByVal isSerialLoggedIn As Boolean)
        ' Queued onto the UI thread when needed. Logged in shows the on icon with black text;
        ' logged out shows the off icon with red text.
        If Me.InvokeRequired Then
            Dim d As New setSerialLoginIndicator_Delegate(AddressOf setSerialLoginIndicator)
            Me.BeginInvoke(d, New Object() {isSerialLoggedIn})
        Else
            If isSerialLoggedIn Then
                Me.tslSerialLoginIndicator.Image = My.Resources.IMG_SERIAL_LOGIN_ON
                Me.tslSerialLoginIndicator.Text = My.Resources.COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_ON
                Me.tslSerialLoginIndicator.ForeColor = Color.Black
            Else
                Me.tslSerialLoginIndicator.Image = My.Resources.IMG_SERIAL_LOGIN_OFF
                Me.tslSerialLoginIndicator.Text = My.Resources.COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_OFF
                Me.tslSerialLoginIndicator.ForeColor = Color.Red
            End If
        End If
    End Sub

    Public Sub changeEnableSidemenu(ByVal enable As Boolean)
        ' The check uses the tree's InvokeRequired but posts through the form's BeginInvoke; both
        ' belong to the same UI thread.
        If Me.trvSidemenu.InvokeRequired Then
            Dim d As New changeEnableSidemenu_Delegate(AddressOf changeEnableSidemenu)
            Me.BeginInvoke(d, New Object() {enable})
        Else
            Me.trvSidemenu.Enabled = enable
        End If
    End Sub

    ''' <summary>
    ''' Marshalled like the other helpers so worker threads can switch the form cursor, for example
    ''' to a wait cursor and back.
    ''' </summary>
    Public Sub changeCursor(ByVal crsr As System.Windows.Forms.Cursor)
        If Me.InvokeRequired Then
            Dim d As New changeCursor_Delegate(AddressOf changeCursor)
            Me.BeginInvoke(d, New Object() {crsr})
        Else
            Me.Cursor = crsr
        End If
    End Sub

    ''' <summary>
    ''' Writes the status label directly, so callers must be on the UI thread.
    ''' </summary>
    Public Sub setSyncDateMessage(ByVal message As String)
        Me.tslDateSync.Text = message
    End Sub

    ''' <summary>
    ''' For models that support time sync, a server sync runs only while automatic mode is checked
    ''' on the application page, and a failed sync writes the failure text into the status label.
    ''' Models without support get the sync button disabled instead.
    ''' </summary>
    Public Sub syncServerTime()
        If isSyncTimeSplicer() Then
            If Me.applicationControl.chkAutoMode.Checked() Then
                Dim err As String
                If Not Me.applicationControl.syncServerTime(False) Then
                    err = My.Resources.COMMAND_MSG_ERR_SYNC_FAILED
                    Call Me.setSyncDateMessage(err)
                End If
            End If
        Else
            Me.disableSyncTimeButton()
        End If

    End Sub

    ''' <summary>
    ''' True when any of is72C, isZ2C, isS4C, is71CPlus or isZ1CPlus is set, and False otherwise. It
    ''' reads the flags, so discriminateSplicer must already have run.
    ''' </summary>
    Public Function isSyncTimeSplicer() As Boolean
        Dim ret As Boolean = False
        If is72C OrElse isZ2C Then
            ret = True
        ElseIf isS4C Then
            ret = True
        ElseIf is71CPlus Then
            ret = True
        ElseIf isZ1CPlus Then
            ret = True
        End If
        Return ret
    End Function

    '各種融着機判定処理
    Public Sub discriminateSplicer()
        ' Each flag is computed independently from the same type code through
        ' clsFusionSplicerTypeLogic, so several can be true together. is81CPlusFa is the only flag
        ' decided here, by comparing the code with a single literal.
        Me.isS4C = fusionSplicerTypeLogic.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is71CPlus = fusionSplicerTypeLogic.is71CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.isZ1CPlus = fusionSplicerTypeLogic.isZ1CPlus(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        'SVERT01-995
        If settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType = "56" Then
            Me.is81CPlusFa = True
        Else
            Me.is81CPlusFa = False
        End If

        Me.isZ2C = fusionSplicerTypeLogic.isZ2CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is72C = fusionSplicerTypeLogic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is72M = fusionSplicerTypeLogic.is72MFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is72CMinimal = fusionSplicerTypeLogic.is72CMinimal(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is72CPlus = fusionSplicerTypeLogic.is72CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is502S = fusionSplicerTypeLogic.isT502S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.isUJ = fusionSplicerTypeLogic.isUJ(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.isZ2CPlus = fusionSplicerTypeLogic.isZ2CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        Me.is72MPlus = fusionSplicerTypeLogic.isT72MPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)

        'IF-250対応機種(T-72C, Z2C)
        isSupportFsmaVer250t72Cz2C = Me.isSupport_FsmaVer250_T72C_Z2C

        'VerUp対応機種
        isSupportFsmaVer251t72Cz2C_t72m = Me.isSupport_FsmaVer251_T72C_Z2C_or_T72M

        ' Booleans assigned to this String become "True" or "False" for the debug lines below.
        Dim tmp As String
        pbLogWriter.writeDebug("[frmMainteApp_Load]" & "fusionSplicerType=" & settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
        tmp = is71CPlus
        pbLogWriter.writeDebug("is71CPlus->" & tmp)
        tmp = isZ1CPlus
        pbLogWriter.writeDebug("isZ1CPlus->" & tmp)
        tmp = is81CPlusFa
        pbLogWriter.writeDebug("is81CPlusFa->" & tmp)
        tmp = isS4C
        pbLogWriter.writeDebug("isS4C->" & tmp)
        tmp = isZ2C
        pbLogWriter.writeDebug("isZ2C->" & tmp)
        tmp = is72C
        pbLogWriter.writeDebug("is72C->" & tmp)
        tmp = is72M
        pbLogWriter.writeDebug("is72M->" & tmp)
        tmp = is502S
        pbLogWriter.writeDebug("is502S->" & tmp)
        tmp = isUJ
        pbLogWriter.writeDebug("isUJ->" & tmp)


        ' T-72M未対応のバージョンは弾く
        If is72M AndAlso Double.Parse(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < VER_T72M_OK Then
            ' A firmware version below the model's minimum raises clsMainteAppException, which
            ' Load catches before showing the init error and closing the form. AndAlso parses the
            ' version only for the matching model, but a string Double.Parse cannot read throws
            ' FormatException and takes the same path. Example: 72M firmware "1.000" parses to
            ' 1.0, which is below 1.001, so it is rejected.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED)
        End If


        If is502S AndAlso Double.Parse(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < VER_T502S_OK Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED)
        End If

        ' z2cplus未対応のバージョン(v.1.002以下)は弾く
        If isZ2CPlus AndAlso Double.Parse(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < VER_Z2CP_OK Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED)
        End If

    End Sub

    Public Sub disableSyncTimeButton()
        Call Me.applicationControl.setSyncTimeButton(False)
    End Sub


    '----------------------------------------------------------------------
    ' プライベートメンバ
    '----------------------------------------------------------------------

    Private Sub init()
        ' 自身を中央に
        Me.CenterToScreen()

        ' メインフォーム表示
        Me.Activate()

        ' 制御クラスの初期化
        Call Me.initControl()

        ' 機種ごとに機能制限
        Call Me.limitFunction()

        ' TreeView初期表示ページ
        Me.trvSidemenu.SelectedNode = Me.trvSidemenu.Nodes(0)

    End Sub

    ''' <summary>
    ''' Builds the fixed menu of ten nodes and parents every page control to spcMain.Panel2, docked
    ''' to fill it, then hides them all and resets the status bar. All ten nodes exist when this
    ''' ends, and limitFunction removes nodes afterwards, so it has to run later. The title adds the
    ''' first four characters of the app version, and Substring throws when the version is shorter,
    ''' which Load reports as an init failure.
    ''' </summary>
    Private Sub initControl()

        ' 自身を中央に
        Me.CenterToScreen()

        'フォームテキスト
        Me.lblCopyright.Text = STR_COPYRIGHT
        Me.Text = My.Resources.COMMON_FRM_TITLE_MAITEAPP + Me.settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4)

        ' ラベルテキスト
        Me.lblTitle.Text = My.Resources.COMMON_LBL_MAINTEAPP
        Me.tsbSettings.Text = My.Resources.COMMON_TSB_SETTINGS

        ' 融着機ステータス取得
        Dim mainteAppStatus As clsSettingInfo.clsMainteAppStatusInfo = Me.settingInfoAccessHelper.getMainteAppStatusInfo
        Dim connectionFusionInfo As clsSettingInfo.clsConnectedFusionSplicerInfo

        ' ヘッダーの背景を設定
        Me.tstHeaderTool.BackgroundImage = clsImageUtil.getGradientBitmap(Me.pnlHeaderTool.Width, Me.pnlHeaderTool.Height, Color.White, Color.LightSteelBlue, Drawing2D.LinearGradientMode.Vertical)

        ' 登録するアイコンを結び付け
        imgIcon.Images.Add("IMG_APPLICATION", My.Resources.IMG_APPLICATION)
        ' The keys registered here are the image keys the nodes below refer to; IMG_LINE_GRAPH is
        ' loaded from the IMG_GRAPH resource and used by the maintenance node.
        imgIcon.Images.Add("IMG_OPERATION", My.Resources.IMG_OPERATION)
        imgIcon.Images.Add("IMG_REMOTE_CONTROL", My.Resources.IMG_REMOTE_CONTROL)
        imgIcon.Images.Add("IMG_SOFTWARE_UPDATE_GREEN", My.Resources.IMG_SOFTWARE_UPDATE_GREEN)
        imgIcon.Images.Add("IMG_DATA_TABLE", My.Resources.IMG_DATA_TABLE)
        imgIcon.Images.Add("IMG_IMAGE_HISTORY", My.Resources.IMG_IMAGE_HISTORY)
        imgIcon.Images.Add("IMG_HARDWARE", My.Resources.IMG_HARDWARE)
        imgIcon.Images.Add("IMG_LINE_GRAPH", My.Resources.IMG_GRAPH)

        ' コントロールとTreeViewの項目を結び付ける(アイコンを使う場合：Key,Text,ImageListでの参照Key,SelectedItemImageListでの参照Key)
        Me.trvSidemenu.ImageList = imgIcon
        '初期表示で選択される項目
        Me.trvSidemenu.Nodes.Add("nodApplication", My.Resources.APPLICATION_LBL_TITLE, "IMG_APPLICATION", "IMG_APPLICATION")

        ' Node keys must match the Case labels in trvSidemenu_AfterSelect, trvSidemenu_DoubleClick
        ' and hideAllPage, and the keys limitFunction removes.
        Me.trvSidemenu.Nodes.Add("nodOperation", My.Resources.OPERATION_LBL_TITLE, "IMG_OPERATION", "IMG_OPERATION")
        Me.trvSidemenu.Nodes.Add("nodMonitorRemote", My.Resources.REMOTE_LBL_TITLE, "IMG_REMOTE_CONTROL", "IMG_REMOTE_CONTROL")
        Me.trvSidemenu.Nodes.Add("nodSoftwareUpdate", My.Resources.SOFTWAREUPDATE_LBL_TITLE, "IMG_SOFTWARE_UPDATE_GREEN", "IMG_SOFTWARE_UPDATE_GREEN")
        Me.trvSidemenu.Nodes.Add("nodSplicerSettings", My.Resources.SPLICERSETTINGS_LBL_TITLE, "IMG_DATA_TABLE", "IMG_DATA_TABLE")
        Me.trvSidemenu.Nodes.Add("nodConnectionHistory", My.Resources.SPLICEDATA_LBL_TITLE, "IMG_DATA_TABLE", "IMG_DATA_TABLE")
        Me.trvSidemenu.Nodes.Add("nodErrorLog", My.Resources.ERRORLOG_LBL_TITLE, "IMG_DATA_TABLE", "IMG_DATA_TABLE")
        Me.trvSidemenu.Nodes.Add("nodImageHistory", My.Resources.IMAGEHISTORY_LBL_TITLE, "IMG_IMAGE_HISTORY", "IMG_IMAGE_HISTORY")
        Me.trvSidemenu.Nodes.Add("nodHardware", My.Resources.HARDWARE_LBL_TITLE, "IMG_HARDWARE", "IMG_HARDWARE")
        Me.trvSidemenu.Nodes.Add("nodMaintenance", My.Resources.MOTORDRIVING_LBL_TITLE, "IMG_LINE_GRAPH", "IMG_LINE_GRAPH")

        ' 融着機情報の取得
        connectionFusionInfo = Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo()


        ' ユーザコントロールの登録
        Me.spcMain.Panel2.Controls.Add(Me.applicationControl)
        ' All page controls share Panel2 and fill it, so visibility alone decides which one the
        ' user sees; hideAllPage therefore runs before any page is shown.
        Me.spcMain.Panel2.Controls.Add(Me.operationControl)
        Me.spcMain.Panel2.Controls.Add(Me.splicerSettingsControl)
        Me.spcMain.Panel2.Controls.Add(Me.monitorRemoteControl)
        Me.spcMain.Panel2.Controls.Add(Me.connectionHistoryControl)
        Me.spcMain.Panel2.Controls.Add(Me.errorLogControl)
        Me.spcMain.Panel2.Controls.Add(Me.imageHistoryControl)
        Me.spcMain.Panel2.Controls.Add(Me.softwareUpdateControl)
        Me.spcMain.Panel2.Controls.Add(Me.hardwareControl)
        Me.spcMain.Panel2.Controls.Add(Me.maintenanceControl)

        ' ユーザコントロールの表示設定
        Me.applicationControl.Dock = DockStyle.Fill
        Me.operationControl.Dock = DockStyle.Fill
        Me.splicerSettingsControl.Dock = DockStyle.Fill
        Me.monitorRemoteControl.Dock = DockStyle.Fill
        Me.connectionHistoryControl.Dock = DockStyle.Fill
        Me.errorLogControl.Dock = DockStyle.Fill
        Me.imageHistoryControl.Dock = DockStyle.Fill
        Me.softwareUpdateControl.Dock = DockStyle.Fill
        Me.hardwareControl.Dock = DockStyle.Fill
        Me.maintenanceControl.Dock = DockStyle.Fill

        ''add t72c code
        Me.spcMain.Panel2.Controls.Add(Me.splicerSettingsControl_T72)
        Me.splicerSettingsControl_T72.Dock = DockStyle.Fill

        Me.spcMain.Panel2.Controls.Add(Me.imageHistoryControl_T72)
        Me.imageHistoryControl_T72.Dock = DockStyle.Fill

        Me.spcMain.Panel2.Controls.Add(Me.imageHistoryControl_Z2C)
        Me.imageHistoryControl_Z2C.Dock = DockStyle.Fill


        Me.spcMain.Panel2.Controls.Add(Me.splicerSettingsControl_Z2C)
        Me.splicerSettingsControl_Z2C.Dock = DockStyle.Fill


        Me.spcMain.Panel2.Controls.Add(Me.connectionHistoryControl_T72C_Z2C)
        Me.connectionHistoryControl_T72C_Z2C.Dock = DockStyle.Fill

        Me.spcMain.Panel2.Controls.Add(Me.imageHistoryControl_T72M)
        Me.imageHistoryControl_T72M.Dock = DockStyle.Fill

        Me.spcMain.Panel2.Controls.Add(Me.splicerSettingsControl_T72M)
        Me.splicerSettingsControl_T72M.Dock = DockStyle.Fill

        Me.spcMain.Panel2.Controls.Add(Me.splicerSettingsControl_T502S)
        Me.splicerSettingsControl_T502S.Dock = DockStyle.Fill

        Me.spcMain.Panel2.Controls.Add(Me.splicerSettingsControl_Z2CPlus)
        Me.splicerSettingsControl_Z2CPlus.Dock = DockStyle.Fill

        ' 全てのメニューを非表示にする
        Call Me.hideAllPage()

        ' プログレスバーの初期化
        Me.tspProgressBar.Style = ProgressBarStyle.Blocks
        Me.tslMessage.Text = ""
        ' Spring lets the date-sync label take the spare status-bar width, with its text aligned
        ' to the right.
        Me.tslDateSync.Spring = True
        Me.tslDateSync.TextAlign = ContentAlignment.MiddleRight

        ' シリアル通信ログインインジケータの初期化
        setSerialLoginIndicator(mainteAppStatus.centerServiceConnected)

    End Sub

    ''' <summary>機能制限</summary>
    Private Sub limitFunction()

        ' T400Sはモータードライブ指示等を使用不能とする
        If fusionSplicerTypeLogic.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            ' 使用不能項目の選択不能化
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
            ' For types isT400S accepts, six data and hardware nodes are removed and the old
            ' upload group is hidden. This leaves the application, operation, remote and software
            ' update entries unless later checks remove them.
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodErrorLog"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodHardware"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodMaintenance"))

            ' アップロード不能項目の非表示化
            Me.applicationControl.gpbUpload.Visible = False
        End If

        ' The is72CFusionSplicer family loses hardware and maintenance here, so the guarded
        ' cleanup at the end of this method finds those keys already gone for these types.
        If fusionSplicerTypeLogic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodHardware"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodMaintenance"))
            ' アップロード不能項目の非表示化
            Me.applicationControl.gpbUpload.Visible = False
        End If

        ' 遠隔操作不能機種は遠隔操作機能を使用不能とする
        If fusionSplicerTypeLogic.isUnuserbleOperation(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            ' isUnuserbleOperation and isUnuserbleRemoteControl decide per type code, and these
            ' two checks run for every model.
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodOperation"))
        End If

        ' 遠隔監視不能機種は遠隔監視機能を使用不能とする
        If fusionSplicerTypeLogic.isUnuserbleRemoteControl(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodMonitorRemote"))
        End If

        ''add t72c code
        If (fusionSplicerTypeLogic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
            ' Inside the is72CFusionSplicer family the subtype is picked in this order:
            ' isZ2CFusionSplicer, is72MFusionSplicer, isT502S, isUJ, and otherwise the plain type.
            ' The plain type loses the remote and settings nodes below VER_T72C_REMOTE_OK.
            ' Example: a plain type at firmware 1.03 is below 1.04, so it loses both.
            If (fusionSplicerTypeLogic.isZ2CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
                ' A single type code, compared literally, removes the image history node.
                If settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType = "A1" Then
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))

                End If
                ' isZ2CPlus turns on log upload. Below VER_Z2CP_SETTING_SPDATA_OK (for example
                ' firmware 1.004), settings and connection history are removed. One further type
                ' code then strips every data page, each removal guarded because some may already
                ' be gone.
                If isZ2CPlus Then
                    Me.applicationControl.gpbUpload_T72_Z2C.Visible = True
                    Me.applicationControl.isUpdLog = True
                    ' VER-1.005未満は設定関連と接続履歴関連の機能を使用不能とする
                    If Double.Parse(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < VER_Z2CP_SETTING_SPDATA_OK Then
                        ' 使用不能項目の選択不能化
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                    End If
                    ' プリフュージョン搭載ZsPlusの制限
                    If settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType = "AL" Then
                        If Me.trvSidemenu.Nodes.ContainsKey("nodSplicerSettings") Then
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                        End If
                        If Me.trvSidemenu.Nodes.ContainsKey("nodConnectionHistory") Then
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        End If
                        If Me.trvSidemenu.Nodes.ContainsKey("nodErrorLog") Then
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodErrorLog"))
                        End If
                        If Me.trvSidemenu.Nodes.ContainsKey("nodImageHistory") Then
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                        End If
                    End If
                End If
            ElseIf (fusionSplicerTypeLogic.is72MFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
                '処理対象のT-72Mは、以下の通り。
                '・v1.01以降:接続履歴機能の対応バージョン
            ElseIf (fusionSplicerTypeLogic.isT502S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
                ' Enables the new upload group with log upload. For one specific type code it also
                ' removes the four data pages, each guarded so a node already removed is skipped.
                Me.applicationControl.gpbUpload_T72_Z2C.Visible = True
                Me.applicationControl.isUpdLog = True
                ' 接続履歴機能の対応バージョン
                ' T-502Sの場合は、設定関連と接続履歴関連の機能を使用不能とする
                If settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType = "AX" Then
                    ' 使用不能項目の選択不能化
                    If Me.trvSidemenu.Nodes.ContainsKey("nodSplicerSettings") Then
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                    End If
                    If Me.trvSidemenu.Nodes.ContainsKey("nodConnectionHistory") Then
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                    End If
                    If Me.trvSidemenu.Nodes.ContainsKey("nodErrorLog") Then
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodErrorLog"))
                    End If
                    If Me.trvSidemenu.Nodes.ContainsKey("nodImageHistory") Then
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                    End If
                End If
            ElseIf (fusionSplicerTypeLogic.isUJ(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)) Then
                ' UJ types lose the four data pages and both the new upload and server-sync
                ' groups; the block below then skips them.
                Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodErrorLog"))
                Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                Me.applicationControl.gpbUpload_T72_Z2C.Visible = False
                Me.applicationControl.gpbSyncServer.Visible = False
            Else
                ' IF-250 に対応していないT-72C, Z2Cは遠隔機能と機器設定を使用不能とする
                If Double.Parse(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < VER_T72C_REMOTE_OK Then
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodMonitorRemote"))
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                End If
            End If

            ' isSupport_FsmaVer251_T72C_Z2C_or_T72Mを利用したT-502S,ZsPlusの挙動を無効化
            If Not is502S AndAlso Not isUJ AndAlso Not isZ2CPlus Then
                ' Types flagged is502S, isUJ or isZ2CPlus skip this block. Code 2 means the 72M
                ' subtype: log and splice-data upload are enabled, then the getVersionTypeT72M
                ' band decides. Band 0 leaves the whole method at once, skipping the per-model
                ' limits and the cleanup at the end. Bands 1 and 2 remove settings and connection
                ' history and turn splice-data upload off. Bands 3 and 4 keep both nodes.
                If (Me.isSupportFsmaVer251t72Cz2C_t72m = 2) Then
                    '-----  対象機種はT-72M
                    Me.applicationControl.isUpdLog = True
                    Me.applicationControl.isUpdSpdt = True
                    Me.applicationControl.gpbUpload_T72_Z2C.Visible = True
                    Me.verType72M = Me.getVersionTypeT72M
                    Select Case Me.verType72M
                        Case 0
                            '-----  以下処理は自信なし。
                            ' 何も表示しない
                            '   --->   MainteAppのバージョンアップを生かせるため、以下の処理は実行しない。
                            Exit Sub
                        Case 1
                            ' 機器設定・接続履歴を表示しない
                            ' アップロード不能項目の非表示化
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                            Me.applicationControl.isUpdSpdt = False
                        Case 2
                            ' 接続履歴をOFFsetに含めない形で表示する
                            ' 機器設定を表示しない
                            ' --->   機器設定・接続履歴を表示しない対応に変更
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                            Me.applicationControl.isUpdSpdt = False
                        Case 3, 4
                            ' 接続履歴をOFFsetに含めて表示する
                    End Select
                    ' is72MPlus removes the same two nodes whatever the band; the guards cover
                    ' bands 1 and 2, which already removed them.
                    If Me.is72MPlus Then
                        ' 何も表示しないと対応可能
                        If Me.trvSidemenu.Nodes.ContainsKey("nodSplicerSettings") Then
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                        End If
                        If Me.trvSidemenu.Nodes.ContainsKey("nodConnectionHistory") Then
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        End If
                    End If
                Else
                    ' For the other family members, code 0 (below the export threshold) removes
                    ' connection history and hides the new upload group. Code 1 shows that group
                    ' with log upload, and an is72CPlusFusionSplicer type below
                    ' VER_T72C_SETTING_OK also loses settings. Example: Z2C firmware 1.04 is below
                    ' 1.05, so it gets 0.
                    If (Me.isSupportFsmaVer251t72Cz2C_t72m = 0) Then
                        '-----  対象機種はT-72C, Z2C（バージョンアップ未対応）
                        ' 接続履歴を表示しない
                        ' 機器設定を表示する
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        Me.applicationControl.gpbUpload_T72_Z2C.Visible = False
                    Else
                        '-----  対象機種はT-72C,Z2C
                        ' 画像履歴を表示する
                        Me.applicationControl.gpbUpload_T72_Z2C.Visible = True
                        Me.applicationControl.isUpdLog = True
                        If fusionSplicerTypeLogic.is72CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) AndAlso Double.Parse(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < VER_T72C_SETTING_OK Then
                            '-----  対象機種はT-72C Plus
                            '-----  機器設定を表示しない
                            ' アップロード不能項目の非表示化
                            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                        Else
                            ' 機器設定を表示する
                        End If
                    End If
                End If
            End If

            ' Every family member that reaches this point hides the old upload group and lays out
            ' the new one, whatever upload choice was made above.
            Me.applicationControl.gpbUpload.Visible = False
            Me.applicationControl.LayoutInit_GpbUpload_T72_Z2C()
        End If

        ' Only the first matching flag applies its lock-based limits: is71CPlus, then
        ' is72CMinimal, is72M, isZ2C and is502S. is72M and isZ2C share the common routine.
        If is71CPlus Then
            ' T-71C Plus対応
            Call Me.limitFunction_t71cPlus()
        ElseIf is72CMinimal Then
            ' 制限をかける
            Call limitFunction_t72c()
        ElseIf is72M Then
            ' 制限をかける
            Call limitFunction_t72c_common()
        ElseIf isZ2C Then
            ' 制限をかける
            Call limitFunction_t72c_common()
        ElseIf is502S Then
            ' 制限をかける
            Call limitFunction_t502s()
        End If

        ' Types that none of is72CFusionSplicer, is71CPlusFusionSplicer, isZ1CPlus or isT400S
        ' accepts get the application page layout without server sync.
        If fusionSplicerTypeLogic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False _
            AndAlso fusionSplicerTypeLogic.is71CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False _
            AndAlso fusionSplicerTypeLogic.isZ1CPlus(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False _
            AndAlso fusionSplicerTypeLogic.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False Then

            Me.applicationControl.LayoutNoSync()
        End If

        ' Any hardware or maintenance node still listed after the model checks is removed here and
        ' its control disposed. With the node gone, no menu handler or hideAllPage reaches the
        ' disposed control.
        If Me.trvSidemenu.Nodes.ContainsKey("nodHardware") Then
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodHardware"))

            ' 選択不能に伴いウィンドウもDispose
            Me.hardwareControl.Dispose()
        End If

        If Me.trvSidemenu.Nodes.ContainsKey("nodMaintenance") Then
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodMaintenance"))

            ' 選択不能に伴いウィンドウもDispose
            Me.maintenanceControl.Dispose()
        End If
        ' When isUpdateMainteApp is True, the software update node is removed as the last pruning
        ' step.
        If isUpdateMainteApp = True Then
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSoftwareUpdate"))

        End If
    End Sub
    ''IF-250対応機種(T-72C, Z2C)
    Private Function isSupport_FsmaVer250_T72C_Z2C() As Boolean
        ' Returns True only inside the is72CFusionSplicer family. Z2C subtypes need
        ' VER_T72C_REMOTE_OK (1.04) or later, the 72M subtype never qualifies, and the remaining
        ' types need VER_T72C_SPDATA_OK (1.09). Example: a non-Z2C, non-72M type at 1.08 gives
        ' False, and at 1.09 gives True.
        Dim ret As Boolean
        '-----
        If (Me.fusionSplicerTypeLogic.is72CFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
            '-----  対象機種はT-72C, Z2C
            If (Me.fusionSplicerTypeLogic.isZ2CFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
                'Z2C
                If (Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) >= VER_T72C_REMOTE_OK) Then
                    ' バージョン1.04以降の機種について
                    ret = True
                Else
                    ret = False
                End If
            Else
                'T-72C, T-72M
                If (Me.fusionSplicerTypeLogic.is72MFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
                    'T-72Mは未対応
                    ret = False
                Else
                    If (Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) >= VER_T72C_SPDATA_OK) Then
                        ' バージョン1.09以降の機種
                        ret = True
                    Else
                        ret = False
                    End If
                End If
            End If
        Else
            '-----  対象機種は上記以外
            ret = False
        End If
        '-----
        Return ret
    End Function
    ''isSupported_FsmaVer251x_T72C_Z2C_or_T72M
    Private Function isSupport_FsmaVer251_T72C_Z2C_or_T72M() As Integer
        ' Returns a code rather than a Boolean. It gives -1 outside the is72CFusionSplicer family
        ' and 2 for the 72M subtype regardless of version. Other family members get 1 at or above
        ' the export threshold and 0 below it. Z2C subtypes use VER_Z2C_SPDATA_OK_2 (1.05) and the
        ' rest use VER_T72C_SPDATA_OK_2 (1.1). Example: plain firmware 1.09 gives 0, and 1.10
        ' gives 1.
        Dim ret As Integer
        '-----
        If (Me.fusionSplicerTypeLogic.is72CFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
            '-----  対象機種はT-72C, Z2C, T-72M
            If (Me.fusionSplicerTypeLogic.isZ2CFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
                'Z2C
                If (Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) >= VER_Z2C_SPDATA_OK_2) Then
                    ' v1.05以降はT-72Cと同じく機器設定・接続履歴書き出し対応
                    ret = 1
                Else
                    ' v1.05未満は未対応のため機器設定の表示のみON
                    ret = 0
                End If
            Else
                'T-72C, T-72M
                If (Me.fusionSplicerTypeLogic.is72MFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
                    'T-72Mの場合のみ特別処理
                    ret = 2
                Else
                    If (Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture) >= VER_T72C_SPDATA_OK_2) Then
                        ' v1.10以降はZ2Cと同じく機器設定・接続履歴書き出し対応
                        ret = 1
                    Else
                        ' v1.10未満は未対応のため機器設定の表示のみON
                        ret = 0
                    End If
                End If
            End If
        Else
            ' 該当なし
            ' --->   機器設定を表示する
            ret = -1
        End If
        '-----
        Return ret
    End Function
    ''' <summary>
    ''' Splits 72M firmware into bands with strict less-than tests: below 1.001 is 0, below 1.01 is
    ''' 1, below 1.04 is 2, below 9.999 is 3, and anything higher is 4. Any other type returns -1.
    ''' Example: "1.02" fails the first two tests and passes the third, so it falls in band 2.
    ''' </summary>
    Private Function getVersionTypeT72M() As Integer
        Dim ret As Integer
        '-----
        If (Me.fusionSplicerTypeLogic.is72MFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True) Then
            '-----
            Dim verTmp As Double = Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture)
            If verTmp < VER_T72M_OK Then
                ret = 0
            ElseIf verTmp < VER_T72M_SPDATA_OK Then
                ret = 1
            ElseIf verTmp < VER_T72C_REMOTE_OK Then
                ret = 2
            ElseIf verTmp < VER_T72M_SPDATA3_OK Then
                ret = 3
            Else
                ret = 4
            End If
            '-----
        Else
            ret = -1
        End If
        '-----
        Return ret
    End Function
    ''' <summary>T-71C Plus対応</summary>
    Private Sub limitFunction_t71cPlus()
        ' The firmware string is cut to five characters before parsing, so only the first three
        ' decimals count. Example: "1.0315" becomes "1.031", which is below 1.032. That removes
        ' the settings, connection history and image pages and locks both program boxes on the
        ' operation page.
        Dim connectionFusionInfo As clsSettingInfo.clsConnectedFusionSplicerInfo = Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo()
        Dim strfw As String
        Dim dblfw As Double

        '-----
        strfw = connectionFusionInfo.firmwareVersion
        If 5 <= strfw.Length Then
            strfw = strfw.Substring(0, 5)
        End If
        dblfw = Double.Parse(strfw, System.Globalization.CultureInfo.InvariantCulture)
        '-----
        If dblfw < 1.032 Then
            '-----
            ' SVERT01-451
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
            Me.operationControl.cmbSpliceProgram.Enabled = False
            Me.operationControl.cmbHeaterProgram.Enabled = False
            pbLogWriter.writeDebug("limitFunction_t71cPlus() [1]" & CStr(dblfw))
        Else
            ' From 1.032 on, the splicer's own lock decides. With function_lock_sw off nothing is
            ' restricted. With it on, both program boxes are locked, and a login value of 1 also
            ' removes the three data pages while any other value leaves them.
            Dim addInfo As clsSettingInfo.clsConnectedFusionSplicerAddInfo
            addInfo = Me.settingInfoAccessHelper.getConnectedFusionSplicerAddInfo
            If addInfo.function_lock_sw = False Then
                ' 融着機側では制限がない
                '-----
                pbLogWriter.writeDebug("limitFunction_t71cPlus() [2]")
            Else
                ' 融着機側で制限がかけられている
                '-----
                ' SVERT01-451
                Me.operationControl.cmbSpliceProgram.Enabled = False
                Me.operationControl.cmbHeaterProgram.Enabled = False
                If (addInfo.login = 1) Then
                    ' SVERT01-451
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                    pbLogWriter.writeDebug("limitFunction_t71cPlus() [4]")
                Else
                    ' SVERT01-451
                    '  何も表示しない(何もしない)
                    pbLogWriter.writeDebug("limitFunction_t71cPlus() [3]" & CStr(addInfo.login))
                End If
            End If
            addInfo = Nothing
            '-----
            ' SVERT01-451
        End If
        '-----
    End Sub

    ''' <summary>T-72C共通機能制限</summary>
    Private Sub limitFunction_t72c_common()

        ' Applies only the lock rule. With function_lock_sw on and login equal to 1, the settings,
        ' connection history and image history nodes are removed, each guarded because
        ' limitFunction may already have removed it. Otherwise the menu is left alone.
        Dim addInfo As clsSettingInfo.clsConnectedFusionSplicerAddInfo
        addInfo = Me.settingInfoAccessHelper.getConnectedFusionSplicerAddInfo

        If addInfo.function_lock_sw = False Then
            pbLogWriter.writeDebug("limitFunction_t72c_common() [1]")
        Else
            If (addInfo.login = 1) Then
                ' SVERT01-451
                If Me.trvSidemenu.Nodes.ContainsKey("nodSplicerSettings") Then
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                End If
                If Me.trvSidemenu.Nodes.ContainsKey("nodConnectionHistory") Then
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                End If
                If Me.trvSidemenu.Nodes.ContainsKey("nodImageHistory") Then
                    Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                End If
                pbLogWriter.writeDebug("limitFunction_t72c_common() [3]")
            Else
                ' SVERT01-451
                '  何も表示しない(何もしない)
                pbLogWriter.writeDebug("limitFunction_t72c_common() [2]" & CStr(addInfo.login))
            End If
        End If

        addInfo = Nothing
    End Sub

    ''' <summary>T-72C機能制限</summary>
    Private Sub limitFunction_t72c()
        ' Firmware below 1.26 falls back to the common lock rule. From 1.26 on, a locked splicer
        ' with login 1 is filtered by its panel switches. All three off removes the three data
        ' pages. The menu switch off removes the function and operation tabs plus both history
        ' nodes. Each program switch that is off removes its own tab. Example: menu on, splice
        ' program off, heater on removes only tbpSpliceProgram.
        Dim versionInfo As Double = Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture)

        If versionInfo < 1.26 Then
            Call limitFunction_t72c_common()
        Else
            Dim addInfo As clsSettingInfo.clsConnectedFusionSplicerAddInfo
            addInfo = Me.settingInfoAccessHelper.getConnectedFusionSplicerAddInfo

            If addInfo.function_lock_sw = False Then
                ' 融着機側では制限がない
                pbLogWriter.writeDebug("limitFunction_t72c() [2]")
            Else
                ' 融着機側で制限がかけられている
                If (addInfo.login = 1) Then
                    ' SVERT01-451
                    If (addInfo.setPanelMenuEnabledSw_menu = False AndAlso addInfo.setPanelMenuEnabledSw_sp = False AndAlso addInfo.setPanelMenuEnabledSw_hp = False) Then
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                        pbLogWriter.writeDebug("limitFunction_t72c() [4]")
                    ElseIf (addInfo.setPanelMenuEnabledSw_menu = False) Then
                        ' Tabs are removed by key from the single T72 settings control and are not
                        ' added back, so the change lasts for the rest of the session.
                        Me.splicerSettingsControl_T72.tabSplicerSettings.TabPages.RemoveByKey("tbpFunction")
                        Me.splicerSettingsControl_T72.tabSplicerSettings.TabPages.RemoveByKey("tbpOperatinSettings")
                        If (addInfo.setPanelMenuEnabledSw_sp = False) Then
                            Me.splicerSettingsControl_T72.tabSplicerSettings.TabPages.RemoveByKey("tbpSpliceProgram")
                        End If
                        If (addInfo.setPanelMenuEnabledSw_hp = False) Then
                            Me.splicerSettingsControl_T72.tabSplicerSettings.TabPages.RemoveByKey("tbpHeaterProgram")
                        End If
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                        pbLogWriter.writeDebug("limitFunction_t72c() [5]")
                    Else
                        If (addInfo.setPanelMenuEnabledSw_sp = False) Then
                            Me.splicerSettingsControl_T72.tabSplicerSettings.TabPages.RemoveByKey("tbpSpliceProgram")
                        End If
                        If (addInfo.setPanelMenuEnabledSw_hp = False) Then
                            Me.splicerSettingsControl_T72.tabSplicerSettings.TabPages.RemoveByKey("tbpHeaterProgram")
                        End If
                    End If
                    ' SVERT01-451
                Else
                    ' SVERT01-451
                    '  何も表示しない(何もしない)
                    pbLogWriter.writeDebug("limitFunction_t72c() [3]" & CStr(addInfo.login))
                End If
            End If

            addInfo = Nothing
        End If
    End Sub

    ''' <summary>T-502S機能制限</summary>
    Private Sub limitFunction_t502s()
        ' Follows the same pattern as limitFunction_t72c, with two differences. The cut-off is
        ' VER_Z2C_SPDATA_OK_2 (1.05), below which the three data pages are removed outright. The
        ' menu switch also removes the tbpMaintenance tab from the T502S settings control.
        Dim versionInfo As Double = Double.Parse(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, System.Globalization.CultureInfo.InvariantCulture)

        If versionInfo < VER_Z2C_SPDATA_OK_2 Then
            ' IF-250(ユーザー設定・接続履歴)に対応していないバージョン(1.05未満)にはすべての制限かける
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
            Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
            pbLogWriter.writeDebug("limitFunction_t502s() [1]" & CStr(versionInfo))
        Else
            Dim addInfo As clsSettingInfo.clsConnectedFusionSplicerAddInfo
            addInfo = Me.settingInfoAccessHelper.getConnectedFusionSplicerAddInfo

            If addInfo.function_lock_sw = False Then
                ' 融着機側では制限がない
                pbLogWriter.writeDebug("limitFunction_t502s() [2]")
            Else
                ' 融着機側で制限がかけられている
                If (addInfo.login = 1) Then
                    ' SVERT01-451
                    If (addInfo.setPanelMenuEnabledSw_menu = False AndAlso addInfo.setPanelMenuEnabledSw_sp = False AndAlso addInfo.setPanelMenuEnabledSw_hp = False) Then
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodSplicerSettings"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                        pbLogWriter.writeDebug("limitFunction_t502s() [4]")
                    ElseIf (addInfo.setPanelMenuEnabledSw_menu = False) Then
                        Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpFunction")
                        Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpOperatinSettings")
                        Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpMaintenance")
                        If (addInfo.setPanelMenuEnabledSw_sp = False) Then
                            Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpSpliceProgram")
                        End If
                        If (addInfo.setPanelMenuEnabledSw_hp = False) Then
                            Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpHeaterProgram")
                        End If
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodConnectionHistory"))
                        Me.trvSidemenu.Nodes.Remove(Me.trvSidemenu.Nodes.Item("nodImageHistory"))
                        pbLogWriter.writeDebug("limitFunction_t502s() [5]")
                    Else
                        If (addInfo.setPanelMenuEnabledSw_sp = False) Then
                            Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpSpliceProgram")
                        End If
                        If (addInfo.setPanelMenuEnabledSw_hp = False) Then
                            Me.splicerSettingsControl_T502S.tabSplicerSettings.TabPages.RemoveByKey("tbpHeaterProgram")
                        End If
                    End If
                    ' SVERT01-451
                Else
                    ' SVERT01-451
                    '  何も表示しない(何もしない)
                    pbLogWriter.writeDebug("limitFunction_t502s() [3]" & CStr(addInfo.login))
                End If
            End If

            addInfo = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Ends running work before the window closes. Application page processes are cancelled, and
    ''' remote monitor and operation are finalized only if they are on screen. The image history
    ''' control matching the model flags, in the same order as the page switch, is finalized and its
    ''' selected view index passed to setImageHistoryView. The Finally resets the cursor even after
    ''' the Return, and failures are only logged.
    ''' </summary>
    Private Sub closeProcess()
        Try
            Me.Cursor = Cursors.WaitCursor

            Call Me.applicationControl.cancelProcess()
            If (Me.monitorRemoteControl.Visible) Then
                Call Me.monitorRemoteControl.finalizeProcess()
            End If
            If (Me.operationControl.Visible) Then
                Call Me.operationControl.finalizeProcess()
            End If
            If (isZ2C OrElse is502S) Then
                Call Me.imageHistoryControl_Z2C.finalizeProcess()
                Call Me.settingInfoAccessHelper.setImageHistoryView(Me.imageHistoryControl_Z2C.cmbSelectView.SelectedIndex)

            ElseIf (is72M) Then
                Call Me.imageHistoryControl_T72M.finalizeProcess()
                Call Me.settingInfoAccessHelper.setImageHistoryView(Me.imageHistoryControl_T72M.cmbSelectView.SelectedIndex)
            ElseIf (is72C) Then
                Call Me.imageHistoryControl_T72.finalizeProcess()
                Call Me.settingInfoAccessHelper.setImageHistoryView(Me.imageHistoryControl_T72.cmbSelectView.SelectedIndex)
            Else
                Call Me.imageHistoryControl.finalizeProcess()
                Call Me.settingInfoAccessHelper.setImageHistoryView(Me.imageHistoryControl.cmbSelectView.SelectedIndex)
            End If

            Return
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Works only from the nodes still in the menu, so controls behind removed nodes are never
    ''' touched. For each present node, every control variant behind it is hidden and the node
    ''' repainted black on white. The three model-specific image history controls also have their
    ''' running loads cancelled; the generic one is only hidden.
    ''' </summary>
    Private Sub hideAllPage()
        ' メニュー名が一致するからcontrolで識別してない
        For Each node As TreeNode In trvSidemenu.Nodes
            Select Case node.Name
                Case "nodApplication"
                    applicationControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodOperation"
                    operationControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodSplicerSettings"
                    splicerSettingsControl.Visible = False
                    splicerSettingsControl_Z2C.Visible = False
                    splicerSettingsControl_T72.Visible = False
                    splicerSettingsControl_T72M.Visible = False
                    splicerSettingsControl_T502S.Visible = False
                    splicerSettingsControl_Z2CPlus.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodMonitorRemote"
                    monitorRemoteControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodConnectionHistory"
                    connectionHistoryControl.Visible = False
                    connectionHistoryControl_T72C_Z2C.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodErrorLog"
                    errorLogControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodImageHistory"
                    imageHistoryControl_Z2C.Visible = False
                    imageHistoryControl_Z2C.cancelUpdateData()
                    imageHistoryControl_T72.Visible = False
                    imageHistoryControl_T72.cancelUpdateData()
                    imageHistoryControl_T72M.cancelUpdateData()
                    imageHistoryControl_T72M.Visible = False
                    imageHistoryControl.Visible = False

                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodSoftwareUpdate"
                    softwareUpdateControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodHardware"
                    hardwareControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
                Case "nodMaintenance"
                    maintenanceControl.Visible = False
                    node.BackColor = Color.White
                    node.ForeColor = Color.Black
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Registers this window to receive WM_DEVICECHANGE for all device interface classes, so
    ''' WndProc sees USB serial arrivals and removals. The header gets its own marshalled size and
    ''' the device-interface type, and is copied into unmanaged memory with Marshal.StructureToPtr.
    ''' That pointer is passed with Me.Handle, which needs the window to exist, as it does during
    ''' Load.
    ''' </summary>
    Private Sub RegisterDeviceNotifications()

        'Create a broadcast header. This can be passed as is as an unmanaged
        'pointer for standard interfaces such as HID and Audio.
        Dim broadcastHeader As New DEV_BROADCAST_DEVICEINTERFACE
        Dim broadcastHeaderSize As Integer = Runtime.InteropServices.Marshal.SizeOf(broadcastHeader)
        broadcastHeader.dbcc_size = broadcastHeaderSize
        broadcastHeader.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE

        Dim devBroadcastBufferHandle As IntPtr = Nothing
        devBroadcastBufferHandle = Runtime.InteropServices.Marshal.AllocHGlobal(broadcastHeaderSize)
        Runtime.InteropServices.Marshal.StructureToPtr(broadcastHeader, devBroadcastBufferHandle, True)

        Dim devNotificationHandle As IntPtr = Nothing
        devNotificationHandle = RegisterDeviceNotification(Me.Handle, devBroadcastBufferHandle, DEVICE_NOTIFY_ALL_INTERFACE_CLASSES)

    End Sub
End Class
