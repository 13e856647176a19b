' Provides a dialog for entering a new splice program. At Load, limits, current values,
' align-method choices and a name-length cap are copied from a clsCopyDataInfo object into
' numeric, combo and text controls. On OK, they are copied back into that same object. The caller
' must fill copyDataInfo before the form loads and reads it afterwards. OK also checks the entered
' program number against the keys of programNumberList and keeps the dialog open on a clash.
Imports common
Imports common.clsCommon
Public Class frmAddSpliceProgram

    ''' <summary>コピーデータ情報</summary>
    Private _copyDataInfo As New clsCopyDataInfo
    Public Property copyDataInfo As clsCopyDataInfo
        Get
            Return _copyDataInfo
        End Get
        Set(ByVal value As clsCopyDataInfo)
            _copyDataInfo = value
        End Set
    End Property
    Private frm As uctSplicerSettings

    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper
    Private fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic


    Public Sub New(ByVal _frm As uctSplicerSettings)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        frm = _frm
        btnOK.Text = My.Resources.ADDSPLICEPROGRAM_BTN_OK
        btnCancel.Text = My.Resources.ADDSPLICEPROGRAM_BTN_CANCEL
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub frmAddSpliceProgram_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Only visibility changes here. loadDetailSettings still fills cmbAlignMethod, and
            ' saveDetailSettings still reads its index and text, so the hidden combo still
            ' supplies values.
            If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                lblAlignMethod.Visible = False
                cmbAlignMethod.Visible = False
            Else
                lblAlignMethod.Visible = True
                cmbAlignMethod.Visible = True
            End If

            Call loadDetailSettings()
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Saving runs before the duplicate check, so copyDataInfo holds the entered values
            ' even when the number clashes and the dialog stays open.
            saveDetailSettings()

            ' The dictionary keys are strings, so a match needs the exact text that
            ' Decimal.ToString gives. A key written another way, such as with leading zeros, will
            ' not match.
            If copyDataInfo.programNumberList.ContainsKey(nudProgramNumber.Value.ToString()) Then

                showInfoMsgbox(Me, My.Resources.COMMON_MSG_INFO_OVERLAP_NUMBER, My.Resources.COMMON_MSG_INFO_CAPTION)
                ' Setting DialogResult to None cancels the close that clicking OK would otherwise
                ' cause, leaving the entries on screen for correction.
                Me.DialogResult = DialogResult.None

            End If
            ' Exception
        Catch ex As Exception
            ' Both branches log the exception. Application exceptions show their own message,
            ' while any other exception shows the generic undefined-error text.
            If (TypeOf (ex) Is clsMainteAppException) Then
                pbLogWriter.writeError(ex)
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Else
                pbLogWriter.writeError(ex)
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            End If
        Finally

        End Try

    End Sub


    Private Sub loadDetailSettings()
        Me.Text = copyDataInfo.sFormTxt

        ' Maximum is set before Minimum. If the new Maximum is below the current Minimum,
        ' NumericUpDown pulls Minimum down, and the next line then sets the real minimum. The
        ' final range matches the copy data as long as its minimum does not exceed its maximum.
        nudProgramNumber.Maximum = copyDataInfo.nProgramNumberMax
        nudProgramNumber.Minimum = copyDataInfo.nProgramNumberMin
        ' The value is assigned as text rather than through Value, so it comes straight from the
        ' string field.
        nudProgramNumber.Text = copyDataInfo.sProgramNumberVal

        nudFusionTime.Maximum = copyDataInfo.nFusionTimeMax
        nudFusionTime.Minimum = copyDataInfo.nFusionTimeMin
        nudFusionTime.Text = copyDataInfo.sFusionTimeVal

        nudPrefusionTime.Maximum = copyDataInfo.nPrefusionTimeMax
        nudPrefusionTime.Minimum = copyDataInfo.nPrefusionTimeMin
        nudPrefusionTime.Text = copyDataInfo.sPrefusionTimeVal

        nudArcGap.Maximum = copyDataInfo.nArcGapMax
        nudArcGap.Minimum = copyDataInfo.nArcGapMin
        nudArcGap.Text = copyDataInfo.sArcGapVal

        nudOverLap.Maximum = copyDataInfo.nOverLapMax
        nudOverLap.Minimum = copyDataInfo.nOverLapMin
        nudOverLap.Text = copyDataInfo.sOverLapVal

        nudArcPower.Maximum = copyDataInfo.nArcPowerMax
        nudArcPower.Minimum = copyDataInfo.nArcPowerMin
        nudArcPower.Text = copyDataInfo.sArcPowerVal

        nudArcCenter.Maximum = copyDataInfo.nArcCenterMax
        nudArcCenter.Minimum = copyDataInfo.nArcCenterMin
        nudArcCenter.Text = copyDataInfo.sArcCenterVal

        cmbAlignMethod.Items.Clear()
        ' The Text assignment below selects the item whose text matches, if one exists.
        cmbAlignMethod.Items.AddRange(copyDataInfo.comboBoxAlignMethod)
        cmbAlignMethod.Text = copyDataInfo.sAlignMethodVal


        ' This only disables the combo and never re-enables it. Because the property defaults to
        ' False, the combo stays disabled unless the caller sets it to True.
        If Not copyDataInfo.iAlignMethodEnabled Then
            cmbAlignMethod.Enabled = False
        End If

        ' MaxLength limits typing only, so the name assigned on the next line is not cut to this
        ' length.
        txtSpliceIDName.MaxLength = copyDataInfo.nSpliceIDNameMax
        txtSpliceIDName.Text = copyDataInfo.sSpliceIDNameVal

    End Sub

    Private Sub saveDetailSettings()


        ' The limits are written back unchanged because the dialog never edits them. Only the
        ' value strings can differ from what was loaded.
        copyDataInfo.nProgramNumberMax = nudProgramNumber.Maximum
        copyDataInfo.nProgramNumberMin = nudProgramNumber.Minimum
        copyDataInfo.sProgramNumberVal = nudProgramNumber.Text

        copyDataInfo.nFusionTimeMax = nudFusionTime.Maximum
        copyDataInfo.nFusionTimeMin = nudFusionTime.Minimum
        copyDataInfo.sFusionTimeVal = nudFusionTime.Text

        copyDataInfo.nPrefusionTimeMax = nudPrefusionTime.Maximum
        copyDataInfo.nPrefusionTimeMin = nudPrefusionTime.Minimum
        copyDataInfo.sPrefusionTimeVal = nudPrefusionTime.Text

        copyDataInfo.nArcGapMax = nudArcGap.Maximum
        copyDataInfo.nArcGapMin = nudArcGap.Minimum
        copyDataInfo.sArcGapVal = nudArcGap.Text

        copyDataInfo.nOverLapMax = nudOverLap.Maximum
        copyDataInfo.nOverLapMin = nudOverLap.Minimum
        copyDataInfo.sOverLapVal = nudOverLap.Text

        copyDataInfo.nArcPowerMax = nudArcPower.Maximum
        copyDataInfo.nArcPowerMin = nudArcPower.Minimum
        copyDataInfo.sArcPowerVal = nudArcPower.Text

        copyDataInfo.nArcCenterMax = nudArcCenter.Maximum
        copyDataInfo.nArcCenterMin = nudArcCenter.Minimum
        copyDataInfo.sArcCenterVal = nudArcCenter.Text

        ' SelectedIndex is -1 when nothing is selected, so the index and the text can disagree.
        copyDataInfo.nAlignMethodIdx = cmbAlignMethod.SelectedIndex
        copyDataInfo.sAlignMethodVal = cmbAlignMethod.Text

        copyDataInfo.nSpliceIDNameMax = txtSpliceIDName.MaxLength
        copyDataInfo.sSpliceIDNameVal = txtSpliceIDName.Text
    End Sub


    ''' <summary>
    ''' Carries data between the caller and the dialog. Each setting has a Max and a Min bound as
    ''' Decimal and its current value as a String, and the form copies these both ways.
    ''' </summary>
    Public Class clsCopyDataInfo
        ''' <summary>アライメント方式リスト</summary>
        Public Property comboBoxAlignMethod() As String() = New String() {}

        ''' <summary>
        ''' Only the keys are read here, as program numbers already in use. The Integer values are
        ''' not consulted by this form.
        ''' </summary>
        Public Property programNumberList As New Dictionary(Of String, Integer)


        ''' <summary>フォームBody</summary>
        Public Property sFormTxt As String
        Public Property nProgramNumberMax As Decimal
        Public Property nProgramNumberMin As Decimal
        Public Property sProgramNumberVal As String
        Public Property nFusionTimeMax As Decimal
        Public Property nFusionTimeMin As Decimal
        Public Property sFusionTimeVal As String
        Public Property nPrefusionTimeMax As Decimal
        Public Property nPrefusionTimeMin As Decimal
        Public Property sPrefusionTimeVal As String
        Public Property nArcGapMax As Decimal
        Public Property nArcGapMin As Decimal
        Public Property sArcGapVal As String
        Public Property nOverLapMax As Decimal
        Public Property nOverLapMin As Decimal
        Public Property sOverLapVal As String
        Public Property nArcPowerMax As Decimal
        Public Property nArcPowerMin As Decimal
        Public Property sArcPowerVal As String
        Public Property nArcCenterMax As Decimal
        Public Property nArcCenterMin As Decimal
        Public Property sArcCenterVal As String

        ''' <summary>アライメント方式</summary>
        Public Property sAlignMethodVal As String
        Public Property nAlignMethodIdx As Integer

        ''' <summary>スプライスID名</summary>
        Public Property nSpliceIDNameMax As Integer
        Public Property sSpliceIDNameVal As String

        ''' <summary>アライメント方式コンボボックスの有効/無効</summary>
        Public Property iAlignMethodEnabled As Boolean = False

    End Class

End Class
