''' <summary>
''' Adds maintenance application versions, download URLs and a language code. Its
''' isLatestMaintenanceApplication starts False, whereas the inherited isLatestMainteApp starts
''' True; members declared without a modifier are Public by the VB default for classes.
''' </summary>
Public Class clsGetMaintenanceApplicationModel
  Inherits clsBaseModel

  ''' <summary>メンテナンスアプリケーションのファームウエアバージョン</summary>
  Property maintenanceApplicationVersion As String = ""

  ''' <summary>現在のメンテナンスアプリケーションの状態</summary>
  Property isLatestMaintenanceApplication As Boolean = False

  ''' <summary>最新メンテナンスアプリケーションのファームウエアバージョン</summary>
  Property latestMaintenanceApplicationVersion As String = ""

  ''' <summary>ダウンロードするページURL</summary>
  Property downloadPageUrl As String = ""

  ''' <summary>バイナリダウンロードURL</summary>
  Property downloadUrl As String = ""

  ''' <summary>言語コード</summary>
  Property languageCode As String = ""
End Class
