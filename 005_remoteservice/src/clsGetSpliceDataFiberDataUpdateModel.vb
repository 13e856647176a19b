''' <summary>
''' Tracks current and latest versions of the splice data and fiber data as integers, plus
''' latest-state and permission flags. Versions default to -1 rather than 0, so an unset value
''' differs from version 0; both latest flags default True, while both permission flags default
''' False.
''' </summary>
Public Class clsGetSpliceDataFiberDataUpdateModel    : Inherits clsBaseModel
  ''' <summary>B：現在のスプライスデータの情報</summary>
  Public Property splicedataCurrentVersion As Integer = -1

  ''' <summary>B：現在のファイバデータの情報</summary>
  Public Property fiberdataCurrentVersion As Integer = -1

  ''' <summary>B：サーバ上でのスプライスデータの状態</summary>
  Public Property splicedataIsLatest As Boolean = True

  ''' <summary>B：サーバ上でのスプライスデータの更新版バージョン</summary>
  Public Property splicedataLatestVersion As Integer = -1

  ''' <summary>B：サーバ上でのファイバデータの状態</summary>
  Public Property fiberdataIsLatest As Boolean = True

  ''' <summary>B：サーバ上でのファイバデータの更新版バージョン</summary>
  Public Property fiberdataLatestVersion As Integer = -1

  ''' <summary>R：アップデート許可フラグ ※2</summary>
  Public Property updatePermissionFlg As Boolean = False

  ''' <summary>R：アクセス許可フラグ ※3</summary>
  Public Property accessPermitFlg As Boolean = False
End Class
