''' <summary>
''' Adds luminance data as a single string, empty by default.
''' </summary>
Public Class clsLuminanceDataRegistModel : Inherits clsBaseModel
  ''' <summary>輝度情報</summary>
  Public Property luminanceData As String = ""
End Class
