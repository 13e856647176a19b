''' <summary>
''' Adds an application version and latest state to the credential base; isLatest starts False and
''' latestVersion starts as "0.0".
''' </summary>
Public Class clsOperatorLoginModel : Inherits clsBaseSubstrateReplaceModel
  ''' <summary>オペレータアプリケーションのファームウエアバージョン</summary>
  Public Property substrateAplVersion As String = ""

  ''' <summary>最新かどうかの状態</summary>
  Public Property isLatest As Boolean = False

  ''' <summary>最新オペレータアプリケーションのバージョン</summary>
  Public Property latestVersion As String = "0.0"

End Class
