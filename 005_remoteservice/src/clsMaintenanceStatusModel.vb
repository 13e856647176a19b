''' <summary>
''' Adds one maintenance status string, empty by default, to the base fields.
''' </summary>
Public Class clsMaintenanceStatusModel : Inherits clsBaseModel
  ''' <summary>メンテナンス状態</summary>
  Public Property maintenanceStatus As String = ""
End Class
