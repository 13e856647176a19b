''' <summary>
''' Adds one message string, empty by default, to the base fields.
''' </summary>
Public Class clsClientInfoPopupMessageModel : Inherits clsBaseModel
  ''' <summary>ポップアップするメッセージ</summary>
  Public Property msg As String = ""
End Class
