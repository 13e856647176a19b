''' <summary>
''' Adds old and new firmware version strings and an update status string, all empty by default, to
''' the base fields.
''' </summary>
Public Class clsFirmwareUpdateStatusModel : Inherits clsBaseModel
  ''' <summary>B：更新ファイルのファームウェアバージョン</summary>
  Public Property fusOldFirmwareVersion As String = ""
  ''' <summary>NB：更新後のファームウェアバージョン</summary>
  Public Property fusNewFirmwareVersion As String = ""
  ''' <summary>u：ファームウェア更新要求ステータス</summary>
  Public Property updateStatus As String = ""
End Class
