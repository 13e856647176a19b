''' <summary>
''' Adds only a mail address to the common device model.
''' </summary>
Public Class clsUserRegitstModel
    Inherits clsBaseModel
    Private _mailAddress As String = ""
    Public Property mailAddress() As String
        Get
            Return Me._mailAddress
        End Get
        Set(ByVal Value As String)
            Me._mailAddress = Value
        End Set
    End Property

End Class
