''' <summary>
''' Copy dialog of the uctSplicerSettings_Z2C page: one row per s...Val property of clsCopyDataInfo (see frmAddProgram).
''' </summary>
Public Class frmAddHeaterProgramZ2C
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

    ''' <summary>Set by the page: the splicer supports the note item.</summary>
    Public isSupportFsmaVer250t72Cz2C As Boolean

    ''' <summary>The note row is shown only when the splicer supports notes.</summary>
    Protected Overrides Function isItemVisible(ByVal item As String) As Boolean
        Return item <> "Note" OrElse isSupportFsmaVer250t72Cz2C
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
        Public Property sAbbreviatedNameVal As String
        Public Property sTemplateVal As String
        Public Property sNoteVal As String
        Public Property sHeaterIDNameVal As String
        Public Property sSleeveIDNameVal As String
        Public Property nHeatUpTempAMax As Decimal
        Public Property nHeatUpTempAMin As Decimal
        Public Property sHeatUpTempAVal As String
        Public Property nHeatingDurationAMax As Decimal
        Public Property nHeatingDurationAMin As Decimal
        Public Property sHeatingDurationAVal As String
        Public Property nHeatUpTempBMax As Decimal
        Public Property nHeatUpTempBMin As Decimal
        Public Property sHeatUpTempBVal As String
        Public Property nHeatingDurationBMax As Decimal
        Public Property nHeatingDurationBMin As Decimal
        Public Property sHeatingDurationBVal As String
        Public Property nFinishTempMax As Decimal
        Public Property nFinishTempMin As Decimal
        Public Property sFinishTempVal As String
        Public Property nAddCoolingFinishTempMax As Decimal
        Public Property nAddCoolingFinishTempMin As Decimal
        Public Property sAddCoolingFinishTempVal As String
    End Class

End Class
