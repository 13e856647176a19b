''' <summary>
''' Holds the device identity, version and status fields that most model classes here inherit before
''' adding their own members. Strings start empty rather than Nothing, resStatus starts as "0000",
''' both latest flags start True and isOutsideSalesArea starts False, so a freshly created instance
''' never carries a null string.
''' </summary>
Public Class clsBaseModel
  ''' <summary>ビーID</summary>
  Public Property bid As String = ""
  ''' <summary>機番</summary>
  Public Property serialNo As String = ""
  ''' <summary>融着機種別</summary>
  Public Property fusionSplicerType As String = ""
  ''' <summary>B：現在のファームウェアバージョン</summary>
  Public Property nowFirmwareVersion As String = ""
  ''' <summary>NB#******</summary>
  Public Property newFirmwareVersion As String = ""
  ''' <summary>v#******</summary>
  Public Property isLatest As Boolean = True
  ''' <summary>現在のメンアプのバージョン</summary>
  Public Property nowMainteAppVersion As String = ""
  ''' <summary>NM#******</summary>
  Public Property newMainteAppVersion As String = ""
  ''' <summary>m#****** V0.0</summary>
  Public Property isLatestMainteApp As Boolean = True

  ''' <summary>R：ステータスコード ※1</summary>
  Public Property resStatus As String = "0000"
   '4 商品設置住所のチェック結果が不可の場合、値に「1」を返却する。
  ''' <summary>IP</summary>
  Public Property isOutsideSalesArea As Boolean = False

End Class
