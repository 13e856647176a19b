#Region "Option"

Option Explicit On
Option Strict On

#End Region

''' <summary>
''' 定数モジュール
''' </summary>
''' <remarks></remarks>
Public Module modComServiceConstants

    ''' <summary>
    ''' シリアルポートクローズ後のスリープ時間
    ''' </summary>
    ''' <remarks></remarks>
    Public Const SERIAL_CLOSE_SLEEP_TIME As Integer = 100

    ''' <summary>
    ''' シリアルポートOpenのリトライ回数
    ''' </summary>
    ''' <remarks></remarks>
    Public Const SERIAL_OPEN_RETRY_COUNT As Integer = 3

    ''' <summary>
    ''' ダンプ出力するログ行数
    ''' </summary>
    ''' <remarks></remarks>
    Public Const OUTPUT_DUMP_LOG_COUNT As Integer = 5

    ''' <summary>
    ''' 戻り値クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsComServiceReturnCode

        ''' <summary>
        ''' 戻り値定義：正常終了
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_OK As Integer = 0


        ''' <summary>
        ''' 戻り値定義：ファイルが存在しない
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_FILE_NOTHING_ERROR As Integer = 1

        ''' <summary>
        ''' 戻り値定義：ファイル使用中
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_BUSY_ERROR As Integer = 2

        ''' <summary>
        ''' 戻り値定義：入出力エラー
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_IO_ERROR As Integer = 3

        ''' <summary>
        ''' 戻り値定義：タイマアウトエラー
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_TIMEOUT_ERROR As Integer = 7

        ''' <summary>
        ''' 戻り値定義：コマンドエラー
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_COMMAND_ERROR As Integer = 8

        ''' <summary>
        ''' 戻り値定義：システムエラー
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_SYSTEM_ERROR As Integer = 9

        ''' <summary>
        ''' 戻り値定義：スプライス作業中エラー
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RETURN_SPLICE_RUNNING_ERROR As Integer = 10

    End Class

    ''' <summary>
    ''' 応答詳細
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsComServiceCommandResponse

        ''' <summary>
        ''' 応答詳細定義：OK
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RESPONSE_COMMAND_OK As String = "OK"

        ''' <summary>
        ''' 応答詳細定義：コマンドエラー
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RESPONSE_COMMAND_ERROR As String = "COMMAND ERROR"

        ''' <summary>
        ''' 応答詳細定義：BUSY
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RESPONSE_COMMAND_BUSY As String = "BUSY"

    End Class

    ''' <summary>
    ''' コマンド種別
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsComServiceCommandType

        ''' <summary>
        ''' コマンド種別定義：RECEIVE
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_TYPE_RECEIVE As String = "r"

        ''' <summary>
        ''' コマンド種別定義：SEND
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_TYPE_SEND As String = "s"

        ''' <summary>
        ''' コマンド種別定義：TEXT
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_TYPE_TEXT As String = "t"

        ''' <summary>
        ''' コマンド種別定義：MULTIPLE TEXT
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_TYPE_MULTIPLE_TEXT As String = "mt"

        ''' <summary>
        ''' コマンド種別定義：MULTIPLE TEXT ALL
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_TYPE_MULTIPLE_TEXT_ALL As String = "mta"

    End Class

    ''' <summary>
    ''' コマンドプレフィックス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsComServiceCommandPrefix

        ''' <summary>
        ''' コマンドプレフィックス定義：ファイル送信
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_FILE_SEND As String = "FT00"

        ''' <summary>
        ''' コマンドプレフィックス定義：ファイル送信ファイル名指定
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_FILE_SEND_FILENAME As String = "FT10"

        ''' <summary>
        ''' コマンドプレフィックス定義：ファイル受信
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_FILE_RECEIVE As String = "FT01"

        ''' <summary>
        ''' コマンドプレフィックス定義：ファイル受信ファイル名指定
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_FILE_RECEIVE_FILENAME As String = "FT11"

        ''' <summary>
        ''' コマンドプレフィックス定義：プログラム更新
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_PROGRAM_UPDATE As String = "PU00"

        ''' <summary>
        ''' コマンドプレフィックス定義：電源OFF
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_POWER_OFF As String = "PO00"

        ''' <summary>
        ''' コマンドプレフィックス定義：SystemData作成
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_SYSTEMDATA_CREATE As String = "GD00"

        ''' <summary>
        ''' コマンドプレフィックス定義：DustCheck作成
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_DUST_CHECK As String = "MM27"

        ''' <summary>
        ''' コマンドプレフィックス定義 : イメージデータの取得コマンドMM09
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_GET_IMAGE_DATA As String = "MM09"

        ''' <summary>
        ''' コマンドプレフィックス定義 : 9点輝度コマンド
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_GET_NINE_BRIGHTNESS As String = "MM70"

        ''' <summary>
        ''' コマンドプレフィックス定義 : 推定コマンド
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_GET_ESTIMATED_LOSS As String = "IP65"

        ''' <summary>
        ''' コマンドプレフィックス定義:画像処理計測
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_IMAGE_MEASUREMENT As String = "MM65"

        ''' <summary>
        ''' コマンドプレフィックス定義 : センサーコマンドCOMMAND_PREFIX_SENSOR
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_SENSOR As String = "MM19"

        ''' <summary>
        ''' SPDTFile作成
        ''' </summary>
        ''' <remarks></remarks>
        Public Const COMMAND_PREFIX_SPDT_FILE_CREATE As String = "MM54"
    End Class

End Module
