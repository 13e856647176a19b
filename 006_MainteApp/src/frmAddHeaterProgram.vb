''' <summary>
''' Copy dialog of the uctSplicerSettings page: one row per s...Val property of clsCopyDataInfo (see frmAddProgram).
''' </summary>
Public Class frmAddHeaterProgram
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

    Private frm As uctSplicerSettings

    Public Sub New(ByVal _frm As uctSplicerSettings)
        MyBase.New()
        frm = _frm
    End Sub

    ''' <summary>
    ''' Carries ranges and starting values into the dialog and the entered values back out.
    ''' </summary>
    Public Shadows Class clsCopyDataInfo
        Public Property programNumberList As New Dictionary(Of String, Integer)
        Public Property sFormTxt As String
        Public Property nProgramNumberMax As Decimal
        Public Property nProgramNumberMin As Decimal
        Public Property sProgramNumberVal As String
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
        Public Property nSleeveIDNameMax As Integer
        Public Property sSleeveIDNameVal As String
        Public Property nHeaterIDNameMax As Integer
        Public Property sHeaterIDNameVal As String
    End Class

End Class
