''' <summary>
''' Adds a byte payload and a file name, both starting as Nothing.
''' </summary>
Public Class clsProductInfoUpdateModel : Inherits clsBaseModel
  ''' <summary>スプライシー情報データ</summary>
  Public Property productInfo As Byte()

  ''' <summary>ファイル名</summary>
  Public Property fileName As String
End Class
