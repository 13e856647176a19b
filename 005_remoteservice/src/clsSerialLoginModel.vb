''' <summary>
''' Adds only a base URI to the common device model.
''' </summary>
Public Class clsSerialLoginModel

    Inherits clsBaseModel

    Private _baseuri As String = ""
    Public Property baseuri() As String
        Get
            Return Me._baseuri
        End Get
        Set(ByVal Value As String)
            Me._baseuri = Value
        End Set
    End Property


End Class
