''' <summary>
''' Extends the base fields with a capture byte array, remote-control state strings and three
''' integer intervals. The capture starts as Nothing rather than an empty array, and the intervals
''' start at 0.
''' </summary>
Public Class clsClientCaptureModel : Inherits clsBaseModel
  ''' <summary>キャプチャデータ</summary>
  Public Property capture As Byte() = Nothing
  ''' <summary>コマンド実行フラグ</summary>
  Public Property commandExecutionFlg As String = ""
  ''' <summary>遠隔操作状態</summary>
  Public Property remoteControlStatus As String = ""
  ''' <summary>オペレータ種別</summary>
  Public Property operatorKind As String = ""
  ''' <summary>開始処理時間隔</summary>
  Public Property startInterval As Integer = 0
  ''' <summary>ポーリング間隔</summary>
  Public Property pollingInterval As Integer = 0
  ''' <summary>キャプチャ間隔</summary>
  Public Property captureInterval As Integer = 0
End Class
