''' <summary>
''' Copy dialog of the uctSplicerSettings page: one row per s...Val property of clsCopyDataInfoS4C (see frmAddProgram).
''' </summary>
Public Class frmAddSpliceProgramS4C
    Inherits frmAddProgram

    ''' <summary>コピーデータ情報</summary>
    Private _copyDataInfo As New clsCopyDataInfoS4C
    ''' <summary>
    ''' Load reads this object, so the caller must fill it before the dialog is shown.
    ''' </summary>
    Public Shadows Property copyDataInfo As clsCopyDataInfoS4C
        Get
            Return _copyDataInfo
        End Get
        Set(ByVal value As clsCopyDataInfoS4C)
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

    ''' <summary>
    ''' Carries ranges and starting values into the dialog and the entered values back out.
    ''' </summary>
    Public Class clsCopyDataInfoS4C
        Public Property programNumberList As New Dictionary(Of String, Integer)
        Public Property sFormTxt As String
        Public Property nProgramNumberMax As Decimal
        Public Property nProgramNumberMin As Decimal
        Public Property sProgramNumberVal As String
        Public Property nNameNameMax As Integer
        Public Property sNameNameVal As String
        Public Property sTemplateVal As String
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
        Public Property nCleaveAngleLimitMax As Decimal
        Public Property nCleaveAngleLimitMin As Decimal
        Public Property sCleaveAngleLimitVal As String
        Public Property nEstLossLimitMax As Decimal
        Public Property nEstLossLimitMin As Decimal
        Public Property sEstLossLimitVal As String
        Public Property sFiberPullingVal As String
        Public Property comboBoxFiberPulling As String() = New String() {}
        Public Property nFiberPullingStartMax As Decimal
        Public Property nFiberPullingStartMin As Decimal
        Public Property sFiberPullingStartVal As String
        Public Property nFiberPullingSpeedMax As Decimal
        Public Property nFiberPullingSpeedMin As Decimal
        Public Property sFiberPullingSpeedVal As String
        Public Property nFiberPullingLengthMax As Decimal
        Public Property nFiberPullingLengthMin As Decimal
        Public Property sFiberPullingLengthVal As String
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
    End Class

End Class
