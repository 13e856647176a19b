''' <summary>
''' Adds device and board identifiers to the account credentials from the base model. Every field
''' starts as an empty string.
''' </summary>
Public Class clsSubstrateReplaceInfoRegistModel
    Inherits clsBaseSubstrateReplaceModel
    Private _bId As String = ""
    Public Property bId() As String
        Get
            Return Me._bId
        End Get
        Set(ByVal Value As String)
            Me._bId = Value
        End Set
    End Property
    Private _serialNo As String = ""
    Public Property serialNo() As String
        Get
            Return Me._serialNo
        End Get
        Set(ByVal Value As String)
            Me._serialNo = Value
        End Set
    End Property
    Private _designTableNumber As String = ""
    Public Property designTableNumber() As String
        Get
            Return Me._designTableNumber
        End Get
        Set(ByVal Value As String)
            Me._designTableNumber = Value
        End Set
    End Property
    Private _substrateNo As String = ""
    Public Property substrateNo() As String
        Get
            Return Me._substrateNo
        End Get
        Set(ByVal Value As String)
            Me._substrateNo = Value
        End Set
    End Property

End Class
