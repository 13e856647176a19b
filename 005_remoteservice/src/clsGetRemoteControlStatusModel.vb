''' <summary>
''' Adds remote-control status, a one-time password, three integer intervals and maintenance
''' permission and limit values to the base fields. The integer members default to 0,
''' maintenancePermissionFlg to False, and both strings to empty.
''' </summary>
Public Class clsGetRemoteControlStatusModel    : Inherits clsBaseModel
  ''' <summary>R：遠隔操作許可フラグ</summary>
  Public Property rcStatus As String = ""
  ''' <summary>R：ワンタイムパスワード</summary>
  Public Property onetimePassword As String = ""
  ''' <summary>R：開始処理時間隔</summary>
  Public Property startInterval As Integer = 0
  ''' <summary>R：ポーリング間隔</summary>
  Public Property pollingInterval As Integer = 0
  ''' <summary>R：キャプチャ間隔</summary>
  Public Property captureInterval As Integer = 0

  ''' <summary>メンテナンス受付可否判定フラグ</summary>
  Public Property maintenancePermissionFlg As Boolean = False

  ''' <summary>メンテナンス回数制限</summary>
  Public Property maintenanceLimitCount As Integer = 0
End Class
