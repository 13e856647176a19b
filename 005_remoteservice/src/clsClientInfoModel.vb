''' <summary>
''' Adds a file name and a byte array that starts as Nothing.
''' </summary>
Public Class clsClientInfoModel : Inherits clsBaseModel
  ''' <summary>ファイル名</summary>
  Public Property fileName As String = ""
  ''' <summary>クライアント環境情報データ</summary>
  Public Property clientInfo As Byte()
End Class
