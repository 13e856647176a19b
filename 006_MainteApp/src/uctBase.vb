' Base user control that the maintenance screens build on. It gives each instance helper objects
' and a parent-form field, and keeps the scroll position fixed when focus moves. Event and button
' handlers are routed through common wrappers that block re-entry with one flag shared by every
' instance, show a wait cursor, and turn any exception into a log entry and an error box.
' checkSerialComResult turns com_service result codes into clsMainteAppException, whose text the
' wrappers show unchanged.
Imports common
Imports com_service
Imports com_service.clsComUtil
Imports remote_service
Imports remote_service.clsRemoteServiceUtil
Imports remote_service.clsSmartSWUpdateUtil

''' <summary>
''' ベースユーザーコントロールクラス
''' </summary>
Public Class uctBase
    Inherits System.Windows.Forms.UserControl

    '---------------------------------------------------------------------
    '  メンバー変数定義
    '---------------------------------------------------------------------
    Protected settingInfoAccessHelper As New clsSettingInfoAccessHelper          ' 設定情報アクセス補助クラス
    ''' <summary>
    ''' Nothing is assigned to this field in this class.
    ''' </summary>
    Protected frm As frmMainteApp                                                ' 親フォームインスタンス
    ''' <summary>
    ''' Each instance creates its own helper objects here, so they are not shared between screens.
    ''' </summary>
    Protected remoteServiceHelper As New clsRemoteServiceHelper                  ' リモートサービスアクセス補助クラスのインスタンス
    Protected comServiceHelper As New clsComServiceHelper                        ' com_serviceアクセス補助クラスのインスタンス
    Protected commonLogic As New clsCommonLogic                                  ' commonロジッククラスのインスタンス

    ''' <summary>
    ''' イベント処理中スイッチ
    ''' </summary>
    Private Shared ReadOnly _IsEventProcessingSyncObject As New Object()
    ''' <summary>
    ''' Shared, so the busy state covers every uctBase-derived control, not just one. A handler
    ''' running on one screen blocks wrapped events on all the others.
    ''' </summary>
    Private Shared _IsEventProcessing As Boolean = False

    ''' <summary>
    ''' スクロール位置を固定
    ''' </summary>
    Protected Overrides Function ScrollToControl(ByVal activeControl As System.Windows.Forms.Control) As System.Drawing.Point
        ' WinForms calls ScrollToControl when a child control gets focus. Returning the current
        ' position instead of the child's position stops the panel from jumping.
        Return Me.AutoScrollPosition
    End Function


#Region " イベント共通処理群 "

    ''' <summary>
    ''' イベント処理中
    ''' </summary>
    ''' <remarks>
    ''' アイドル中にフラグを落とす。
    ''' </remarks>
    Protected Sub Application_Idle(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This matches the Application.Idle handler signature. It clears the flag without taking
        ' the lock used by the getter and setter.
        _IsEventProcessing = False
    End Sub

    ''' <summary>
    ''' ボタンクリックイベント共通処理
    ''' </summary>
    ''' <param name="callback">親フォームボタンクリックイベントハンドラオブジェクト</param>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="showLoading">(省略可能)ローディング画面を表示するか否か ※未使用 ※下位互換 </param>
    Protected Sub buttonCommonProc(ByVal callback As System.EventHandler, ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal showLoading As Boolean = False)
        ' If sender is not a Button, the cast throws before the Try, so the callback never runs.
        Dim b As Button = CType(sender, Button)
        Try
            ' Disabling the button stops repeat clicks while the callback runs. The Finally
            ' re-enables it even when eventCommonProc returns early because another handler is
            ' busy.
            b.Enabled = False
            eventCommonProc(callback, sender, e, showLoading)
        Finally
            b.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' ボタンクリックイベント共通処理
    ''' </summary>
    ''' <param name="callback">親フォームボタンクリックイベントハンドラオブジェクト</param>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="showLoading">(省略可能)ローディング画面を表示するか否か ※未使用 ※下位互換 </param>
    Protected Sub buttonCommonProc(ByVal callback As System.Windows.Forms.MouseEventHandler, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, Optional ByVal showLoading As Boolean = False)
        ' Mouse-event twin of the overload above, with the same cast and enable rules.
        Dim b As Button = CType(sender, Button)
        Try
            b.Enabled = False
            eventCommonProc(callback, sender, e, showLoading)
        Finally
            b.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' イベント共通処理
    ''' </summary>
    ''' <param name="callback">親フォームイベントハンドラオブジェクト</param>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="showLoading">(省略可能)ローディング画面を表示するか否か ※未使用 ※下位互換 </param>
    Protected Sub eventCommonProc(ByVal callback As System.EventHandler, ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal showLoading As Boolean = False)
        ' イベント処理中なら終了
        If getIsEventProcessing() Then
            ' Returning before the Try leaves the flag and cursor to the handler that is running.
            Return
        End If
        Try

            ' ビジーにする
            setIsEventProcessing(True)

            ' Cursor.Current only lasts until the message loop resets it. The Finally puts back
            ' the default cursor in case the callback returned or threw.
            Cursor.Current = Cursors.WaitCursor
            ' コールバック実行
            callback.Invoke(sender, e)
        Catch ex As Exception
            ' clsMainteAppException carries a message that is already meant for the user, such as
            ' those built in checkSerialComResult. Any other exception gets the generic message
            ' instead. Each branch passes its own tag string, so the error box can tell the call
            ' sites apart.
            If TypeOf ex Is clsMainteAppException Then
                'ログ出力
                pbLogWriter.writeError(ex)
                'メッセージボックス表示
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctBase_1")
            Else
                'ログ出力
                pbLogWriter.writeError(ex)
                'メッセージボックス表示
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctBase_2")
            End If
        Finally
            ' The flag is cleared on every path out of the Try, including after an exception has
            ' been shown. A failed handler therefore does not lock out later events.
            setIsEventProcessing(False)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' イベント共通処理
    ''' </summary>
    ''' <param name="callback">親フォームイベントハンドラオブジェクト</param>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <param name="showLoading">(省略可能)ローディング画面を表示するか否か ※未使用 ※下位互換 </param>
    Protected Sub eventCommonProc(ByVal callback As System.Windows.Forms.MouseEventHandler, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, Optional ByVal showLoading As Boolean = False)
        ' イベント処理中なら終了
        If getIsEventProcessing() Then
            ' The mouse overload returns early on the same busy check as the EventHandler
            ' overload.
            Return
        End If
        Try

            ' ビジーにする
            setIsEventProcessing(True)

            Cursor.Current = Cursors.WaitCursor
            ' コールバック実行
            callback.Invoke(sender, e)
        Catch ex As Exception
            If TypeOf ex Is clsMainteAppException Then
                'ログ出力
                pbLogWriter.writeError(ex)
                'メッセージボックス表示
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctBase_3")
            Else
                'ログ出力
                pbLogWriter.writeError(ex)
                'メッセージボックス表示
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctBase_4")
            End If
        Finally
            setIsEventProcessing(False)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' IsEventProcessingパラメータゲッター
    ''' </summary>
    Private Function getIsEventProcessing() As Boolean
        ' The initial True is always overwritten inside the lock.
        Dim result As Boolean = True
        SyncLock _IsEventProcessingSyncObject
            result = _IsEventProcessing
        End SyncLock

        Return result
    End Function

    ''' <summary>
    ''' IsEventProcessingパラメータセッター
    ''' </summary>
    Private Sub setIsEventProcessing(ByVal val As Boolean)
        SyncLock _IsEventProcessingSyncObject
            _IsEventProcessing = val
        End SyncLock
    End Sub

#End Region

    ''' <summary>
    ''' センターサービスが使用可能かどうかを判断する
    ''' </summary>
    Protected Function canCenterService() As Boolean
        Dim statusInfo As clsSettingInfo.clsMainteAppStatusInfo
        statusInfo = settingInfoAccessHelper.getMainteAppStatusInfo()
        ' The center service counts as usable only when it is both connected and permitted. If
        ' either flag is False, the result is False.
        If statusInfo.centerServiceConnected = True AndAlso statusInfo.centerServicePermission = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' com_serviceの戻り値をチェックする。処理に失敗していれば例外をthrowする
    ''' </summary>
    Protected Sub checkSerialComResult(ByVal result As com_service.clsCmdResInfo)
        ' An OK result returns normally. Every other code throws, so callers can treat a return as
        ' success.
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY)
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_IO_ERROR Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR)
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_TIMEOUT Then
            ' For example, SERIAL_COM_TIMEOUT becomes a clsMainteAppException with the timeout
            ' resource text. eventCommonProc then shows that text rather than the generic message.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_TIMEOUT)
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND)
        Else
            ' Any code not listed above, including values added to the enum later, falls back to
            ' the general serial-communication error.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM)
        End If
    End Sub


    ''' <summary>
    ''' コールバック関数
    ''' dumpをlogに書き込む
    ''' </summary>
    ''' <param name="msg">dumpするメッセージ</param>
    Protected Sub comDumpHandler(ByVal msg As String)
        'ダンプをlogに書く
        pbLogWriter.writeDebug(msg)
    End Sub
End Class
