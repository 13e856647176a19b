''' <summary>
''' Adds a single message string, empty by default, to the base fields.
''' </summary>
Public Class clsClientInfoMessageModel : Inherits clsBaseModel
  ''' <summary>メッセージ</summary>
  Public Property msg As String = ""
End Class
