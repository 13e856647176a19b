''' <summary>
''' Base for the account-credential models, separate from clsBaseModel, with its own resStatus
''' defaulting to "0000".
''' </summary>
Public Class clsBaseSubstrateReplaceModel
  ''' <summary>アカウントID</summary>
  Public Property accountId As String = ""
  ''' <summary>パスワード</summary>
  Public Property password As String = ""

  ''' <summary>リクエスト処理状況</summary>
  Public Property resStatus As String = "0000"
End Class
