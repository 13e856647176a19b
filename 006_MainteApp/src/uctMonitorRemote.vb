' Lets the operator permit or deny remote control of the connected fusion splicer, shows the
' remote status and operator messages, and takes snapshots of the live view. showProcess adjusts
' the frame borders and axis labels for the splicer type. It then either runs remoteControlProcess
' directly or asks for permission and checks radPermit, whose handler runs it.
' remoteControlProcess passes through permission, network, sales-area and Aero gates, hands off to
' the standard or T72 logic object chosen by frm.is72C, and starts the polling timer. Deny, hide
' and finalize stop that timer, and the display methods marshal themselves onto the UI thread
' through frm.BeginInvoke.
Imports common.modUtil
Imports common.ErrorConst
Imports remote_service
Imports remote_service.clsUStreamModel
Imports Ionic.Zip

''' <summary>
''' Class about monitor remote control
''' </summary>
''' <remarks></remarks>
Public Class uctMonitorRemote
    Inherits uctBase

    'Remote control logic instance
    Private remoteControlLogic As New clsRemoteControlLogic
    ''' <summary>
    ''' Used in place of remoteControlLogic whenever frm.is72C is true; reset flags, session start
    ''' and finalization all branch on that same test.
    ''' </summary>
    Private remoteControlLogic_t72 As New clsRemoteControlLogic_T72
    ''' <summary>
    ''' Shared instance fetched at construction and used here only for snapshots.
    ''' </summary>
    Private dShowLibLogic As clsDShowLibLogic = clsDShowLibLogic.getInstance()

    Public Sub New(ByVal _frm As frmMainteApp)
        InitializeComponent()
        ''Set frm
        frm = _frm
        AddHandler Application.Idle, AddressOf Application_Idle
        'Add Event Handler
        AddHandler timRemoteControl.Tick, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf timRemoteControl_Tick, sender, e, False)
        ' Each handler is wrapped in a lambda that passes the real handler to a shared procedure
        ' with False, rather than subscribing it directly.
        AddHandler radPermit.CheckedChanged, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf radPermit_CheckedChanged, sender, e, False)
        AddHandler radDeny.CheckedChanged, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf radDeny_CheckedChanged, sender, e, False)
        AddHandler btnCapture.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnSnap_Click, sender, e, False)
        'Set message
        lblMessage.Text = My.Resources.REMOTE_LBL_MESSAGE
        lblOperatorMessage.Text = My.Resources.REMOTE_LBL_OPERATOR_MESSAGE
        ' The status label starts with the mismatch text; timRemoteControl_Tick polls only while
        ' the label holds exactly this text, so this value enables polling until
        ' dispRemoteControlStatus shows another status.
        lblRemoteControlStatus.Text = My.Resources.REMOTE_MSG_INFO_STATUS_MISMATCH
        btnCapture.Text = My.Resources.REMOTE_BTN_CAPTURE
        btnRec.Text = My.Resources.REMOTE_BTN_REC
        radPermit.Text = My.Resources.REMOTE_RAD_PERMIT
        radDeny.Text = My.Resources.REMOTE_RAD_DENY
    End Sub

    Private Sub timRemoteControl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Check remote control status
        Dim rcStatus As String
        Try
            ' Once dispRemoteControlStatus writes any other text, ticks do nothing although the
            ' timer keeps firing.
            If lblRemoteControlStatus.Text = My.Resources.REMOTE_MSG_INFO_STATUS_MISMATCH Then
                ' The call also resets the timer Interval from the server's startInterval, so the
                ' polling rate follows the server.
                rcStatus = getRemoteControlStatus()
                Dim tim As Timer = CType(sender, Timer)
                ' The timer is stopped while remoteControlProcess shows dialogs so that further
                ' ticks cannot re-enter it; remoteControlProcess restarts it on every path that
                ' does not deny.
                tim.Stop()
                remoteControlProcess(frm)
                ' If remoteControlProcess switched to deny (permission refused, network failure,
                ' Aero declined), the timer stays stopped.
                If Not radDeny.Checked Then
                    tim.Start()
                End If
            End If
        Catch ex As Exception
            ''Set control
            radDeny.Checked = True
            ' Deny is checked before rethrowing, so its handler stops the timer and re-enables the
            ' side menu before the error reaches the wrapping procedure.
            Throw
        End Try
    End Sub

    Private Sub radPermit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs both when permit gains and when it loses its check; the side menu is disabled only
        ' for the duration of remote control.
        If radPermit.Checked Then
            ''Add logic for change enable/disable sidemenu
            'Change enable/disable sidemenu
            frm.changeEnableSidemenu(False)
            ''Do remote control process
            ''Process remote control
            remoteControlProcess(frm)
        Else
            ''Add logic for change enable/disable sidemenu
            'Change enable/disable sidemenu
            frm.changeEnableSidemenu(True)
            'Stop remote control data update timer
            timRemoteControl.Stop()
            ' On release, flgResetRc is set on whichever logic object matches the splicer type.
            If frm.is72C Then
                'Set reset flag
                remoteControlLogic_t72.flgResetRc = True
            Else
                'Set reset flag
                remoteControlLogic.flgResetRc = True
            End If
        End If
    End Sub

    Private Sub radDeny_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Acts only when deny becomes checked; release of the permit side is handled in
        ' radPermit_CheckedChanged.
        If radDeny.Checked Then
            ''Add logic for change enable/disable sidemenu
            'Change enable/disable sidemenu
            frm.changeEnableSidemenu(True)
            ''Add logic for stop remote control
            'Stop remote control data update timer
            timRemoteControl.Stop()
        End If
    End Sub

    Private Sub btnSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Snapshot handling is delegated entirely to the shared DirectShow logic with the main
        ' form.
        dShowLibLogic.showSnap(frm)
    End Sub

    ''' <summary>
    ''' Main perform of show monitor remote control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub showProcess()
        Try
            Dim splicerTypeLogic As clsFusionSplicerTypeLogic = New clsFusionSplicerTypeLogic()
            ' The splicer info is fetched again for the 72C test below rather than reused.
            If splicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) Then
                Me.lblFrameBorderTop.Hide()
                Me.lblFrameBorderBottom.Hide()
                ' Point is a structure, so the location is copied, its Y changed, and the copy
                ' assigned back; with the top and bottom borders hidden, the center border then
                ' spans the full height of the capture panel.
                Dim lblFrameBorderCenterLocation As Point = Me.lblFrameBorderCenter.Location
                lblFrameBorderCenterLocation.Y = Me.pnlSplicerCapture.Location.Y
                Me.lblFrameBorderCenter.Location = lblFrameBorderCenterLocation
                Me.lblFrameBorderCenter.Height = Me.pnlSplicerCapture.Height
            End If

            ''Change label Left and Right
            If splicerTypeLogic.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) Then
                ''Change label Left Label
                lblLeft.Text = "X"
                ''Change Right Label
                lblRight.Text = "Y"
            End If
            ' Check status
            If radPermit.Checked Then
                'Permit is checked
                remoteControlProcess(frm)
            Else
                'Display popup to ask permission
                If DialogResult.Yes = showYesNoDialog(frm, My.Resources.REMOTE_MSG_INFO_PERMISSION_DIALOG, My.Resources.COMMON_MSG_INFO_CAPTION) Then
                    ' When Aero preview is on, a second Yes is required; declining either dialog
                    ' leaves permit unchecked and remote control never starts.
                    If getAeroPreviewStatus() Then
                        If DialogResult.Yes = showYesNoDialog(frm, My.Resources.REMOTE_MSG_INFO_AERO_PREVIEW_CHANGE, My.Resources.COMMON_MSG_INFO_CAPTION) Then
                            radPermit.Checked = True
                        End If
                    Else
                        ' Setting Checked raises radPermit_CheckedChanged, which disables the side
                        ' menu and runs remoteControlProcess.
                        radPermit.Checked = True
                    End If
                End If
            End If
        Catch ex As Exception
            ''Write log
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Main perform of hide monitor remote control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub hideProcess()
        ' Only polling stops; the radios and reset flags are untouched, so the next showProcess
        ' with permit still checked resumes directly.
        Try
            ''Stop timer
            timRemoteControl.Stop()
        Catch ex As Exception
            ''Write log
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    Private Delegate Sub dispRemoteControlStatus_Delegate(ByVal remoteControlStatus As String)
    ''' <summary>
    ''' Disp remote control status
    ''' </summary>
    ''' <param name="remoteControlStatus"></param>
    ''' <remarks></remarks>
    Public Sub dispRemoteControlStatus(ByVal remoteControlStatus As String)
        ' Callable from worker threads: off the UI thread, the call re-posts itself through
        ' frm.BeginInvoke, which queues it and returns at once, and the else branch then runs on
        ' the UI thread.
        If lblRemoteControlStatus.InvokeRequired Then
            Dim d As New dispRemoteControlStatus_Delegate(AddressOf dispRemoteControlStatus)
            frm.BeginInvoke(d, New Object() {remoteControlStatus})
        Else
            Dim text As String = ""
            ' Codes "0", "1" and "2" show their text on a blue background; "9" shows the mismatch
            ' text in gray, which also re-enables tick polling. Any other code leaves text empty,
            ' so the label is cleared with its color unchanged.
            Select Case remoteControlStatus
                Case "0"
                    text = My.Resources.REMOTE_MSG_INFO_STATUS_NORMAL
                    lblRemoteControlStatus.BackColor = Color.LightSteelBlue
                Case "1"
                    text = My.Resources.REMOTE_MSG_INFO_STATUS_START_REQUEST
                    lblRemoteControlStatus.BackColor = Color.LightSteelBlue
                Case "2"
                    text = My.Resources.REMOTE_MSG_INFO_STATUS_END_REQUEST
                    lblRemoteControlStatus.BackColor = Color.LightSteelBlue
                Case "9"
                    text = My.Resources.REMOTE_MSG_INFO_STATUS_MISMATCH
                    lblRemoteControlStatus.BackColor = Color.LightGray
                Case Else
            End Select
            lblRemoteControlStatus.Text = text
        End If
    End Sub

    Private Delegate Sub addOperatorMessage_Delegate(ByVal message As String)
    ''' <summary>
    ''' Add message
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub addMessage(ByVal value As String)
        Try
            ' Uses the same self-marshaling pattern as dispRemoteControlStatus.
            If txtOperatorMessage.InvokeRequired Then
                Dim d As New addOperatorMessage_Delegate(AddressOf addMessage)
                frm.BeginInvoke(d, New Object() {value})
            Else
                ' Each message is appended as its own CRLF-terminated line, then the caret is
                ' moved to the end and scrolled into view so the newest line stays visible.
                txtOperatorMessage.Text += value + vbCrLf
                txtOperatorMessage.SelectionStart = txtOperatorMessage.Text.Length
                txtOperatorMessage.Focus()
                txtOperatorMessage.ScrollToCaret()
            End If
        Catch ex As Exception
            ''Write log
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finalize process
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub finalizeProcess()
        ' The timer is stopped first so that no tick can start remoteControlProcess while the
        ' logic object finalizes.
        timRemoteControl.Stop()
        If frm.is72C Then
            remoteControlLogic_t72.finalizeProcess(frm)
        Else
            remoteControlLogic.finalizeProcess(frm)
        End If
    End Sub

    ''' <summary>
    ''' disp rec
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub dispRecStart()
        If lblRec.InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf dispRecStart)
            frm.BeginInvoke(d)
        Else
            lblRec.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' disp rec stop
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub dispRecStop()
        ' Checks the control's own InvokeRequired rather than the label's; either way the label is
        ' hidden on the UI thread.
        If InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf dispRecStop)
            frm.BeginInvoke(d)
        Else
            lblRec.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Get remote control status
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getRemoteControlStatus() As String
        Dim remoteControlStatus As String
        Dim model As clsGetRemoteControlStatusModel
        ' Each call queries the server. A startInterval below 1 makes the WinForms Timer Interval
        ' setter throw, which the tick handler turns into a deny followed by a rethrow.
        model = remoteServiceHelper.remoteControlStatus(frm)
        'Change remote control data update timer
        timRemoteControl.Interval = model.startInterval
        remoteControlStatus = model.rcStatus
        Return remoteControlStatus
    End Function

    ''' <summary>
    ''' check network connection with center service
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkNetworkConnection(ByVal frm As frmMainteApp) As Boolean
        ' Returns True only when serialLogin completes without throwing, and in that case also
        ' records the center connection and lights the login indicator.
        Dim isNetworkPermitted As Boolean = True
        ' The catch order matters: clsMainteAppException shows its own message as information,
        ' while any other exception shows the generic network-unavailable error.
        Try
            ''Login to center server
            Dim loginModel As clsSerialLoginModel = _
                remoteServiceHelper.serialLogin(frm)
            ''Set network permitted
            settingInfoAccessHelper.setCenterServiceConnected(True)
            ''Set status for indicator
            frm.setSerialLoginIndicator(True)
        Catch ex As clsMainteAppException
            ''Set network permitted
            isNetworkPermitted = False
            ''Show Info Message 
            showInfoMsgbox(ex.Message, My.Resources.COMMON_MSG_INFO_CAPTION)
        Catch ex As Exception
            ''Set network permitted
            isNetworkPermitted = False
            ''Show Info Message 
            showErrMsgbox(My.Resources.COMMON_MSG_INFO_NETWORK_ISNOT_AVAILABLE, _
            My.Resources.COMMON_MSG_ERR_CAPTION, _
            ex, "")
        End Try
        Return isNetworkPermitted
    End Function

    ''' <summary>
    ''' remote control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub remoteControlProcess(ByVal frm As frmMainteApp)
        ' First gate: without center-service permission, the user is informed and deny is checked,
        ' which stops the timer and restores the side menu.
        If Not settingInfoAccessHelper.getMainteAppStatusInfo().centerServicePermission Then
            showInfoMsgbox(My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            radDeny.Checked = True
            Exit Sub
        End If

        ' network connection
        If (settingInfoAccessHelper.getMainteAppStatusInfo.centerServiceConnected) OrElse _
            (Not settingInfoAccessHelper.getMainteAppStatusInfo.centerServiceConnected AndAlso Me.checkNetworkConnection(frm)) Then
            ' remote control status check
            Dim getRemoteControlInfo As clsGetRemoteControlStatusModel = _
                remoteServiceHelper.remoteControlStatus(frm)

            ' Reached only when already connected or a fresh serial login succeeds; OrElse means
            ' checkNetworkConnection runs only while not connected.
            If Not processOutsideSalesArea(getRemoteControlInfo) Then
                ''Set deny status
                radDeny.Checked = True
                Exit Sub
            End If

            ' Only statuses "1" and "0" start a session; other codes skip it but still fall
            ' through to starting the timer, so polling continues.
            If getRemoteControlInfo.rcStatus = "1" OrElse _
                getRemoteControlInfo.rcStatus = "0" Then
                '' check AERO is off
                If getAeroPreviewStatus() Then
                    ' AERO is on
                    If DialogResult.No = showYesNoDialog(frm, My.Resources.REMOTE_MSG_INFO_AERO_PREVIEW_CHANGE, My.Resources.COMMON_MSG_INFO_CAPTION) Then
                        radDeny.Checked = True
                        Exit Sub
                    End If
                End If
                ' The logic object is chosen by frm.is72C, matching the reset and finalize
                ' branches.
                If frm.is72C Then
                    remoteControlLogic_t72.remoteControlProcess(frm)
                Else
                    remoteControlLogic.remoteControlProcess(frm)
                End If
            End If
        Else
            ' Network failure denies without starting the timer.
            radDeny.Checked = True
            Exit Sub
        End If

        ' Reached on every path that did not deny, including statuses other than "0" and "1".
        timRemoteControl.Start()
    End Sub

    ''' <summary>
    ''' check and process outside sales area maintenance permission
    ''' </summary>
    ''' <param name="getRemoteControlInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function processOutsideSalesArea(ByVal getRemoteControlInfo As clsGetRemoteControlStatusModel) As Boolean
        ' Returns True unless the device is outside the sales area and lacks maintenance
        ' permission; for example, outside=True with permission=True returns True at once.
        Dim isReturnPermission As Boolean = True
        If Not (getRemoteControlInfo.isOutsideSalesArea AndAlso Not getRemoteControlInfo.maintenancePermissionFlg) Then
            ''Return permission
            Return isReturnPermission
        End If

        ' A positive limit count is inserted into a Yes/No message, and Yes keeps True while No
        ' gives False. A count of 0 or less is handled in the else branch.
        If getRemoteControlInfo.maintenanceLimitCount > 0 Then
            Dim yesNoDialogResult As DialogResult = showYesNoDialog(frm, String.Format(My.Resources.REMOTECONTROL_MSG_INFO_OUTSIDE_MAINTENANCE_YESNO, getRemoteControlInfo.maintenanceLimitCount), My.Resources.COMMON_MSG_INFO_CAPTION)
            If DialogResult.Yes = yesNoDialogResult Then
            Else
                isReturnPermission = False
            End If
        Else
            ' With no maintenance allowed, the user is informed, status "2" is reported to the
            ' server through maintenanceStatus, and False is returned.
            showInfoMsgbox(frm, My.Resources.REMOTECONTROL_MSG_INFO_OUTSIDE_MAINTENANCE_DISABLED, My.Resources.COMMON_MSG_INFO_CAPTION)
            ' Send no permission to maintenance
            remoteServiceHelper.maintenanceStatus(frm, "2")
            isReturnPermission = False
            Return isReturnPermission
        End If
        ' Return Permission
        Return isReturnPermission
    End Function

End Class
