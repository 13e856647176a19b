''' <summary>
''' Adds a file type string and a download URL string, both empty by default.
''' </summary>
Public Class clsGetFusionSplicerTypeFileModel : Inherits clsBaseModel
  ''' <summary>R：ファイルダウンロード要求 ファイルの種類</summary>
  Public Property fileType As String = ""
  ''' <summary>R：ダウンロード先URL</summary>
  Public Property downloadUrl As String = ""
End Class
