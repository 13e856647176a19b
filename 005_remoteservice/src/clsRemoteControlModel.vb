''' <summary>
''' Carries remote-control request and response strings, the operator kind, an optional command file
''' as bytes plus its name, command text, a server message, and four integers for timing intervals
''' and image quality. The command file data defaults to Nothing, the other strings to empty, and
''' every integer to 0.
''' </summary>
Public Class clsRemoteControlModel : Inherits clsBaseModel
  ''' <summary>R：遠隔操作要求フラグ</summary>
  Public Property remoteControlReq As String = ""
  ''' <summary>遠隔操作要求フラグ</summary>
  Public Property remoteControlRes As String = ""
  ''' <summary>オペレータ種別</summary>
  Public Property operatorKind As String = ""
  ''' <summary>コマンドファイルデータ</summary>
  Public Property commandFileData As Byte() = Nothing
  ''' <summary>コマンドファイル名</summary>
  Public Property commandFileName As String = ""
  ''' <summary>コマンドテキスト</summary>
    Public Property commandText As String = ""
    ''' <summary>メッセージ</summary>
    Public Property serverMessage As String = ""
  ''' <summary>開始処理時間隔</summary>
  Public Property startInterval As Integer = 0
  ''' <summary>ポーリング間隔</summary>
  Public Property pollingInterval As Integer = 0
  ''' <summary>キャプチャ間隔</summary>
  Public Property captureInterval As Integer = 0
  ''' <summary>画像品質</summary>
  Public Property imageQuality As Integer = 0

End Class
