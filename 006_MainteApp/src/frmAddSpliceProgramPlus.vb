''' <summary>
''' Copy dialog of the uctSplicerSettings page: one row per s...Val property of clsCopyDataInfoPlus (see frmAddProgram).
''' </summary>
Public Class frmAddSpliceProgramPlus
    Inherits frmAddProgram

    ''' <summary>コピーデータ情報</summary>
    Private _copyDataInfo As New clsCopyDataInfoPlus
    ''' <summary>
    ''' Load reads this object, so the caller must fill it before the dialog is shown.
    ''' </summary>
    Public Shadows Property copyDataInfo As clsCopyDataInfoPlus
        Get
            Return _copyDataInfo
        End Get
        Set(ByVal value As clsCopyDataInfoPlus)
            _copyDataInfo = value
        End Set
    End Property

    Protected Overrides ReadOnly Property dataInfo As Object
        Get
            Return _copyDataInfo
        End Get
    End Property

    Private frm As uctSplicerSettings

    Public Sub New(ByVal _frm As uctSplicerSettings)
        MyBase.New()
        frm = _frm
    End Sub

    ''' <summary>The 2nd. Arc and Add. Arc rows are editable only when the copy data enables them.</summary>
    Protected Overrides Function isItemEnabled(ByVal item As String) As Boolean
        If item.StartsWith("2ndArc") OrElse item.StartsWith("AddArc") Then Return _copyDataInfo.is2ndArcEnabled
        Return True
    End Function

    ''' <summary>
    ''' Carries ranges and starting values into the dialog and the entered values back out.
    ''' </summary>
    Public Class clsCopyDataInfoPlus
        Public Property programNumberList As New Dictionary(Of String, Integer)
        Public Property sFormTxt As String
        Public Property nProgramNumberMax As Decimal
        Public Property nProgramNumberMin As Decimal
        Public Property sProgramNumberVal As String
        Public Property nNameNameMax As Integer
        Public Property sNameNameVal As String
        Public Property sTemplateVal As String
        Public Property sAlignMethodVal As String
        Public Property comboBoxAlignMethod As String() = New String() {}
        Public Property sAutoPowerVal As String
        Public Property comboBoxAutoPower As String() = New String() {}
        Public Property nArcTimeMax As Decimal
        Public Property nArcTimeMin As Decimal
        Public Property sArcTimeVal As String
        Public Property nPrefuseTimeMax As Decimal
        Public Property nPrefuseTimeMin As Decimal
        Public Property sPrefuseTimeVal As String
        Public Property nGapMax As Decimal
        Public Property nGapMin As Decimal
        Public Property sGapVal As String
        Public Property nOverlapMax As Decimal
        Public Property nOverlapMin As Decimal
        Public Property sOverlapVal As String
        Public Property nArcPowerMax As Decimal
        Public Property nArcPowerMin As Decimal
        Public Property sArcPowerVal As String
        Public Property nGapsetPositionMax As Decimal
        Public Property nGapsetPositionMin As Decimal
        Public Property sGapsetPositionVal As String
        Public Property nCleaningArcTimeMax As Decimal
        Public Property nCleaningArcTimeMin As Decimal
        Public Property sCleaningArcTimeVal As String
        Public Property nRearcTimeMax As Decimal
        Public Property nRearcTimeMin As Decimal
        Public Property sRearcTimeVal As String
        Public Property sSpliceMethodVal As String
        Public Property comboBoxSpliceMethod As String() = New String() {}
        Public Property sFiberDetectionVal As String
        Public Property comboBoxFiberDetection As String() = New String() {}
        Public Property nCleaveAngleLimitMax As Decimal
        Public Property nCleaveAngleLimitMin As Decimal
        Public Property sCleaveAngleLimitVal As String
        Public Property nCoreAngleLimitMax As Decimal
        Public Property nCoreAngleLimitMin As Decimal
        Public Property sCoreAngleLimitVal As String
        Public Property nEstLossLimitMax As Decimal
        Public Property nEstLossLimitMin As Decimal
        Public Property sEstLossLimitVal As String
        Public Property sFiberPullingVal As String
        Public Property comboBoxFiberPulling As String() = New String() {}
        Public Property nFiberPullingStartMax As Decimal
        Public Property nFiberPullingStartMin As Decimal
        Public Property sFiberPullingStartVal As String
        Public Property nFiberPullingLengthMax As Decimal
        Public Property nFiberPullingLengthMin As Decimal
        Public Property sFiberPullingLengthVal As String
        Public Property sLossEstimationModeVal As String
        Public Property comboBoxLossEstimationMode As String() = New String() {}
        Public Property nMFDLMax As Decimal
        Public Property nMFDLMin As Decimal
        Public Property sMFDLVal As String
        Public Property nMFDRMax As Decimal
        Public Property nMFDRMin As Decimal
        Public Property sMFDRVal As String
        Public Property sWavelengthVal As String
        Public Property comboBoxWavelength As String() = New String() {}
        Public Property nMinimumLossMax As Decimal
        Public Property nMinimumLossMin As Decimal
        Public Property sMinimumLossVal As String
        Public Property nEstLossCoefMax As Decimal
        Public Property nEstLossCoefMin As Decimal
        Public Property sEstLossCoefVal As String
        Public Property nMFDMismatchCoefMax As Decimal
        Public Property nMFDMismatchCoefMin As Decimal
        Public Property sMFDMismatchCoefVal As String
        Public Property nTargetLossMax As Decimal
        Public Property nTargetLossMin As Decimal
        Public Property sTargetLossVal As String
        Public Property nAttnCoefMax As Decimal
        Public Property nAttnCoefMin As Decimal
        Public Property sAttnCoefVal As String
        Public Property s2ndArcVal As String
        Public Property comboBox2ndArc As String() = New String() {}
        Public Property n2ndArcTimeMax As Decimal
        Public Property n2ndArcTimeMin As Decimal
        Public Property s2ndArcTimeVal As String
        Public Property n2ndArcTimeOnMax As Decimal
        Public Property n2ndArcTimeOnMin As Decimal
        Public Property s2ndArcTimeOnVal As String
        Public Property n2ndArcTimeOffMax As Decimal
        Public Property n2ndArcTimeOffMin As Decimal
        Public Property s2ndArcTimeOffVal As String
        Public Property n2ndArcPowerMax As Decimal
        Public Property n2ndArcPowerMin As Decimal
        Public Property s2ndArcPowerVal As String
        Public Property n2ndArcWaitingTimeMax As Decimal
        Public Property n2ndArcWaitingTimeMin As Decimal
        Public Property s2ndArcWaitingTimeVal As String
        Public Property nAddArcTimeMax As Decimal
        Public Property nAddArcTimeMin As Decimal
        Public Property sAddArcTimeVal As String
        Public Property nAddArcTimeOnMax As Decimal
        Public Property nAddArcTimeOnMin As Decimal
        Public Property sAddArcTimeOnVal As String
        Public Property nAddArcTimeOffMax As Decimal
        Public Property nAddArcTimeOffMin As Decimal
        Public Property sAddArcTimeOffVal As String
        Public Property nAddArcPowerMax As Decimal
        Public Property nAddArcPowerMin As Decimal
        Public Property sAddArcPowerVal As String
        Public Property nAddArcWaitingTimeMax As Decimal
        Public Property nAddArcWaitingTimeMin As Decimal
        Public Property sAddArcWaitingTimeVal As String
        Public Property is2ndArcEnabled As Boolean
    End Class

End Class
