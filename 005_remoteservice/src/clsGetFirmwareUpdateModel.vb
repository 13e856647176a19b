''' <summary>
''' Adds update permission, URL and request-count fields; every boolean defaults to False and
''' updateLimitCount defaults to 0.
''' </summary>
Public Class clsGetFirmwareUpdateModel : Inherits clsBaseModel
  ''' <summary>B：可否情報</summary>
  Public Property canUpdate As Boolean = False
  ''' <summary>B：ダウンロード先URL</summary>
  Public Property downloadUrl As String = ""
  ''' <summary>IP：v#******  V0.0</summary>
  Public Property mainteAppVersionUpFlg As Boolean = False

  ''' <summary>R：ファームウェア更新許可フラグ ※4</summary>
  Public Property updatePermissionFlg As Boolean = False
  ''' <summary>R：リクエスト回数 ※5</summary>
  Public Property updateLimitCount As Integer = 0
  ''' <summary>
  ''' Starts empty like the other string members.
  ''' </summary>
  Public Property designTableNumber As String = ""
End Class
