''' <summary>
''' Copy dialog of the uctSplicerSettings_Z2C page: one row per s...Val property of clsCopyDataInfo (see frmAddProgram).
''' </summary>
Public Class frmAddSpliceProgramZ2C
    Inherits frmAddProgram

    ''' <summary>コピーデータ情報</summary>
    Private _copyDataInfo As New clsCopyDataInfo
    ''' <summary>
    ''' Load reads this object, so the caller must fill it before the dialog is shown.
    ''' </summary>
    Public Shadows Property copyDataInfo As clsCopyDataInfo
        Get
            Return _copyDataInfo
        End Get
        Set(ByVal value As clsCopyDataInfo)
            _copyDataInfo = value
        End Set
    End Property

    Protected Overrides ReadOnly Property dataInfo As Object
        Get
            Return _copyDataInfo
        End Get
    End Property

    Private frm As uctSplicerSettings_Z2C

    Public Sub New(ByVal _frm As uctSplicerSettings_Z2C)
        MyBase.New()
        frm = _frm
    End Sub

    ''' <summary>Display flags of the page; rows of items the page hides are not shown here either.</summary>
    Public is2ndArcDisp As Boolean
    Public isAlignMethodDisp As Boolean
    Public isCoreDisp As Boolean
    Public isFiberDetectionDisp As Boolean
    Public isSupportFsmaVer250t72Cz2C As Boolean
    ''' <summary>Align method names last chosen on the page.</summary>
    Public splcie_name_ATTN As String
    Public splcie_name_AIAS As String
    ''' <summary>Template choices of the page.</summary>
    Public cmbChangeSpliceTmplateList As List(Of String)
    ''' <summary>Program number of the copied column.</summary>
    Public copy_program_number As Integer

    Protected Overrides Function isItemVisible(ByVal item As String) As Boolean
        Select Case item
            Case "Note"
                Return isSupportFsmaVer250t72Cz2C
            Case "AlignMethod", "AIAS"
                Return isAlignMethodDisp
            Case "CoreAngleLimit"
                Return isCoreDisp
            Case "FiberDetection"
                Return isFiberDetectionDisp
        End Select
        Return is2ndArcDisp OrElse Not item.StartsWith("2ndArc")
    End Function

    Protected Overrides Function getChoices(ByVal item As String) As String()
        If item = "Template" AndAlso cmbChangeSpliceTmplateList IsNot Nothing Then Return cmbChangeSpliceTmplateList.ToArray()
        Return MyBase.getChoices(item)
    End Function

    ''' <summary>
    ''' Carries ranges and starting values into the dialog and the entered values back out.
    ''' </summary>
    Public Shadows Class clsCopyDataInfo
        Public Property programNumberList As New Dictionary(Of String, Integer)
        Public Property sFormTxt As String
        Public Property nProgramNumberMax As Decimal
        Public Property nProgramNumberMin As Decimal
        Public Property sProgramNumberVal As String
        Public Property sNameNameVal As String
        Public Property sAbbreviatedNameVal As String
        Public Property sTemplateVal As String
        Public Property sNoteVal As String
        Public Property nArcPowerMax As Decimal
        Public Property nArcPowerMin As Decimal
        Public Property sArcPowerVal As String
        Public Property sAutoPowerVal As String
        Public Property nGapsetPositionMax As Decimal
        Public Property nGapsetPositionMin As Decimal
        Public Property sGapsetPositionVal As String
        Public Property nCleaningArcTimeMax As Decimal
        Public Property nCleaningArcTimeMin As Decimal
        Public Property sCleaningArcTimeVal As String
        Public Property nGapMax As Decimal
        Public Property nGapMin As Decimal
        Public Property sGapVal As String
        Public Property nCleaveAngleLimitMax As Decimal
        Public Property nCleaveAngleLimitMin As Decimal
        Public Property sCleaveAngleLimitVal As String
        Public Property sFiberDetectionVal As String
        Public Property nCoreAngleLimitMax As Decimal
        Public Property nCoreAngleLimitMin As Decimal
        Public Property sCoreAngleLimitVal As String
        Public Property nArcTimeMax As Decimal
        Public Property nArcTimeMin As Decimal
        Public Property sArcTimeVal As String
        Public Property nPrefuseTimeMax As Decimal
        Public Property nPrefuseTimeMin As Decimal
        Public Property sPrefuseTimeVal As String
        Public Property nPrefusePowerMax As Decimal
        Public Property nPrefusePowerMin As Decimal
        Public Property sPrefusePowerVal As String
        Public Property nOverlapMax As Decimal
        Public Property nOverlapMin As Decimal
        Public Property sOverlapVal As String
        Public Property sFiberPullingVal As String
        Public Property nFiberPullingStartMax As Decimal
        Public Property nFiberPullingStartMin As Decimal
        Public Property sFiberPullingStartVal As String
        Public Property nFiberPullingLengthMax As Decimal
        Public Property nFiberPullingLengthMin As Decimal
        Public Property sFiberPullingLengthVal As String
        Public Property nFiberPullingSpeedMax As Decimal
        Public Property nFiberPullingSpeedMin As Decimal
        Public Property sFiberPullingSpeedVal As String
        Public Property sAlignMethodVal As String
        Public Property sAIASVal As String
        Public Property sSpliceMethodVal As String
        Public Property nMFDMismatchCoefMax As Decimal
        Public Property nMFDMismatchCoefMin As Decimal
        Public Property sMFDMismatchCoefVal As String
        Public Property nTargetLossMax As Decimal
        Public Property nTargetLossMin As Decimal
        Public Property sTargetLossVal As String
        Public Property nFiberCoreOffsetforATTNMax As Decimal
        Public Property nFiberCoreOffsetforATTNMin As Decimal
        Public Property sFiberCoreOffsetforATTNVal As String
        Public Property nATTNCoefMax As Decimal
        Public Property nATTNCoefMin As Decimal
        Public Property sATTNCoefVal As String
        Public Property sWavelengthVal As String
        Public Property nMFDLMax As Decimal
        Public Property nMFDLMin As Decimal
        Public Property sMFDLVal As String
        Public Property nMFDRMax As Decimal
        Public Property nMFDRMin As Decimal
        Public Property sMFDRVal As String
        Public Property nEstLossCoefMax As Decimal
        Public Property nEstLossCoefMin As Decimal
        Public Property sEstLossCoefVal As String
        Public Property nMinimumLossMax As Decimal
        Public Property nMinimumLossMin As Decimal
        Public Property sMinimumLossVal As String
        Public Property nEstLossLimitMax As Decimal
        Public Property nEstLossLimitMin As Decimal
        Public Property sEstLossLimitVal As String
        Public Property nRearcTimeMax As Decimal
        Public Property nRearcTimeMin As Decimal
        Public Property sRearcTimeVal As String
        Public Property sEstimationModeVal As String
        Public Property nRearcPowerMax As Decimal
        Public Property nRearcPowerMin As Decimal
        Public Property sRearcPowerVal As String
        Public Property sProofTestVal As String
        Public Property sBubbleCheckVal As String
        Public Property s2ndArcVal As String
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
    End Class

End Class
