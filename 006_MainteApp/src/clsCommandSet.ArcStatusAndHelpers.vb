' Sends status and query commands to the fusion splicer through comServiceHelper, then builds a
' brightness report from a reply. Both AT3 loops send the same status command and repeat it only
' while the splicer answers busy, with a limit of ten sends. On an OK reply they either return at
' once or hand off to the matching sendAT3Command method. Each reply is reported to the form
' through sendOkMessage, sendErrorMessage or sendComErrorMessage. getConditionNo returns its value
' through a ByRef argument, and on any failure it calls stopRecProcess before returning False.
#Region "Imports"

Imports com_service
Imports common_components
Imports common_service
Imports Ionic.Zip

#End Region

Partial Public Class clsCommandSet

    '設定情報アクセスヘルパー


    'comサービスヘルパー


    '共通ロジック

    '融着機種別ロジック


    Private Class recordingInfo
        ''' <summary>
        ''' Groups a form, a recording time and a recording file path so they can be handed around
        ''' as one object.
        ''' </summary>
        Public form As frmMainteApp
        Public recordingTime As Integer
        Public recordingFilePath As String
    End Class

    ''' <summary>
    ''' No member sets a value, so they number from zero: Normal=0, SM=1, MM=2, DS_NZ=3.
    ''' </summary>
    Private Enum splicingType As Integer
        Normal 'SM or MM
        SM
        MM
        DS_NZ 'MM between DS NZ
    End Enum

    ''' <summary>
    ''' Implicit values are NORMAL=0, CAN_CONTINUE=1 and CANNOT_CONTINUE=2.
    ''' </summary>
    Private Enum fusionSpliceResult As Integer
        NORMAL
        CAN_CONTINUE 'O or P
        CANNOT_CONTINUE 'X or N or F
    End Enum


#Region "アーク放電をしてステータス確認コマンド(T7 2C)送信処理"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     アーク放電をしてステータス確認コマンド(T7 2C)送信処理
    ''' </summary>
    ''' <remarks></remarks>
    ''' <hitsory>
    ''' 2014/03/31
    ''' </hitsory>
    ''' --------------------------------------------------------------------------------
    Private Function sendAT3CommandLoop_t72c(ByVal frm As frmMainteApp, ByVal stopStatusBeforeArcing As Boolean) As Boolean
        '実行結果
        Dim retBl As Boolean = False

        '送受信結果情報クラス
        Dim sendRecvResult As clsCmdResInfo = Nothing

        '受信結果取得用
        Dim resText As String = ""
        ' loopCount caps the number of sends at ten, and busyFlg is the only thing that makes the
        ' loop run again.
        Dim loopCount As Integer = 0
        Dim busyFlg As Boolean = False

        Do

            '【融着機→PC】（SET）ステータス確認（アーク放電中）応答
            busyFlg = False 'ビジーフラグ初期化
            '（SET）ステータス確認（アーク放電中）送信
            sendRecvResult = comServiceHelper.doCommand("AT3", Nothing, Nothing, Nothing, Nothing, "0")
            ' CR and LF are removed so that the StartsWith and equality tests below compare only
            ' the bare reply text.
            resText = sendRecvResult.resText.Replace(vbCr, "").Replace(vbLf, "")

            '送受信結果判定
            If sendRecvResult.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                '正常受信時

                If resText.StartsWith("AT3E00") _
                    OrElse resText = "AT3E017000" Then

                    'OK応答時
                    'OKメッセージ送信処理呼び出し
                    sendOkMessage(frm)

                    'ステータス確認コマンド後の動作モードがアーク放電の場合
                    '（SET）ステータス確認送信
                    If stopStatusBeforeArcing = False Then
                        'アーク放電はしないため結果取得
                        retBl = True
                    Else
                        'アーク放電実行
                        retBl = sendAT3Command_t72c(frm)
                    End If

                ElseIf resText.StartsWith("AT3E01") Then

                    'BUSY応答時
                    'NGメッセージ送信処理呼び出し
                    sendErrorMessage(frm, resText)

                    'BUSY状況確認
                    Dim errorCode As String = resText.Replace("AT3E01", "")

                    ' errorCode is what follows "AT3E01". Only a code accepted by
                    ' checkErrorCodeForAT1 sets busyFlg and causes another send. Any other code
                    ' ends the loop with False. The exact reply "AT3E017000" is caught by the OK
                    ' branch above, so it never gets here.
                    If commonLogic.checkErrorCodeForAT1(errorCode) Then
                        '結果待ち時
                        busyFlg = True
                    Else
                        'BUSY以外のエラー
                    End If
                Else
                    'NG応答時
                    'NGメッセージ送信処理呼び出し
                    sendErrorMessage(frm, resText)
                End If
            Else
                'エラー時
                'エラーメッセージ送信処理呼び出し
                sendComErrorMessage(frm, sendRecvResult)
            End If

            ' The count goes up after every reply, whatever the outcome. Example: nine busy
            ' replies followed by an OK on the tenth send return the OK result, but ten busy
            ' replies leave retBl False.
            loopCount = loopCount + 1
            If loopCount >= 10 Then
                '最大10回で終了
                Exit Do
            End If

            'コマンド応答待ちなのはビジーの場合のみに
            'ビジーですすむ
        Loop While busyFlg

        ' retBl can become True only in the OK branch, either directly or from
        ' sendAT3Command_t72c.
        Return retBl

    End Function

#End Region

#Region "アーク放電をしてステータス確認コマンド(T7 2M)送信処理"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     アーク放電をしてステータス確認コマンド(T7 2M)送信処理
    ''' </summary>
    ''' <remarks></remarks>
    ''' <hitsory>
    ''' 2014/03/31
    ''' </hitsory>
    ''' --------------------------------------------------------------------------------
    Private Function sendAT3CommandLoop_t72m(ByVal frm As frmMainteApp, ByVal stopStatusBeforeArcing As Boolean) As Boolean
        '実行結果
        Dim retBl As Boolean = False

        '送受信結果情報クラス
        Dim sendRecvResult As clsCmdResInfo = Nothing

        '受信結果取得用
        Dim resText As String = ""
        Dim loopCount As Integer = 0
        Dim busyFlg As Boolean = False

        ' The loop works like the T7 2C version, with two differences: the exact nine-character
        ' reply "AT3E01700" counts as OK, and the follow-up call is sendAT3Command_t72m.
        Do

            '【融着機→PC】（SET）ステータス確認（アーク放電中）応答
            busyFlg = False 'ビジーフラグ初期化
            '（SET）ステータス確認（アーク放電中）送信
            sendRecvResult = comServiceHelper.doCommand("AT3", Nothing, Nothing, Nothing, Nothing, "0")
            resText = sendRecvResult.resText.Replace(vbCr, "").Replace(vbLf, "")

            '送受信結果判定
            If sendRecvResult.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                '正常受信時

                If resText.StartsWith("AT3E00") _
                      OrElse resText = "AT3E01700" Then

                    'OK応答時
                    'OKメッセージ送信処理呼び出し
                    sendOkMessage(frm)

                    'ステータス確認コマンド後の動作モードがアーク放電の場合
                    '（SET）ステータス確認送信
                    If stopStatusBeforeArcing = False Then
                        'アーク放電はしないため結果取得
                        retBl = True
                    Else
                        'アーク放電実行
                        retBl = sendAT3Command_t72m(frm)
                    End If

                ElseIf resText.StartsWith("AT3E01") Then

                    'NG応答時
                    'NGメッセージ送信処理呼び出し
                    sendErrorMessage(frm, resText)

                    'BUSY状況確認
                    Dim errorCode As String = resText.Replace("AT3E01", "")

                    ' A busy code repeats the send. Any other code stops the loop, and the
                    ' function returns False.
                    If commonLogic.checkErrorCodeForAT1(errorCode) Then
                        'BUSY時
                        busyFlg = True
                    Else
                        'BUSY以外のエラー
                    End If
                Else
                    'NG応答時
                    'NGメッセージ送信処理呼び出し
                    sendErrorMessage(frm, resText)
                End If
            Else
                'エラー時
                'エラーメッセージ送信処理呼び出し
                sendComErrorMessage(frm, sendRecvResult)
            End If

            ' The same ten-send limit applies, so a splicer that stays busy yields False after ten
            ' replies.
            loopCount = loopCount + 1
            If loopCount >= 10 Then
                '最大10回で終了
                Exit Do
            End If

            'コマンド応答待ちなのはビジーの場合のみに
            'ビジーですすむ
        Loop While busyFlg

        Return retBl

    End Function

#End Region

#Region "Geコマンド"

    ''' <summary>
    ''' 待受条件番号取得処理
    ''' </summary>
    Private Function getConditionNo(ByVal frm As frmMainteApp, ByVal isRecording As Boolean, ByRef conditionNo As String) As Boolean
        '送受信結果情報クラス
        Dim sendRecvResult As clsCmdResInfo = Nothing

        '融着機からの受信結果
        Dim resText As String = ""

        '送受信結果判定
        sendRecvResult = comServiceHelper.doCommand("RM0001", Nothing, Nothing, Nothing, Nothing, "0") 'Get待受条件

        '融着機からの受信結果
        resText = sendRecvResult.resText.Replace(vbCr, "").Replace(vbLf, "")

        ' conditionNo is assigned only on success. On either failure path the caller's variable
        ' keeps its previous value.
        If sendRecvResult.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            If resText.StartsWith("RM00E") Then
                ' Everything after the five-character prefix is the number. For example, "RM00E12"
                ' gives "12".
                conditionNo = resText.Substring(5).Replace(vbCrLf, "")
                'OKメッセージ送信処理呼び出し
                sendOkMessage(frm)
            Else
                'エラーメッセージ送信処理呼び出し
                sendErrorMessage(frm, resText)
                '記録停止
                stopRecProcess(frm, isRecording)
                ' Recording is stopped through stopRecProcess before the failure is returned, so
                ' the caller does not have to stop it again.
                Return False
            End If
        Else
            'エラーメッセージ送信処理呼び出し
            sendComErrorMessage(frm, sendRecvResult)
            '記録停止
            stopRecProcess(frm, isRecording)
            Return False
        End If

        ' True is reached only after a reply starting with "RM00E".
        Return True
    End Function

#End Region

#Region "2-1.輝度チェック結果メッセージ編集処理"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     輝度チェック結果メッセージ編集処理
    ''' </summary>
    ''' <remarks>融着機から受信した輝度チェック結果を編集する</remarks>
    ''' --------------------------------------------------------------------------------
    Private Function getBrightnessResultString(ByVal resultCommand As String, ByVal headerString As String) As String

        '各レンズの値を取り出す
        Dim brightnessResult As String = resultCommand.Replace("MM70E00", "")
        ' Each comma-separated item must have the form key=value. At least nine items are
        ' required, or the loop below indexes past the end of the array.
        Dim brightnessResult_work() As String = brightnessResult.Split(","c)

        ' The array has bounds 0 To 8, which gives nine lens values.
        Dim brightnessValue(8) As Integer

        Dim maxValue As Integer = 0
        ' Max starts at 0 and min at 999, so the first counted value replaces both.
        Dim minValue As Integer = 999
        '最大、最小
        Dim resultString As String = ""

        Dim i As Integer
        For i = 0 To 8
            '測定値
            brightnessValue(i) = Convert.ToInt32(brightnessResult_work(i).Split("="c)(1))

            ' On a multi-core splicer, positions 4 and 6 (i=3 and i=5) are still parsed but left
            ' out of the max and min. For example, values 100..108 normally give 108 - 100 = 8.
            ' With those two positions skipped, the result is the same here, because 103 and 105
            ' lie inside the range.
            If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) AndAlso ((i + 1 = 4) OrElse (i + 1 = 6)) Then

                '多心融着機の場合、4と6は未使用なのでスキップ

            Else

                '最大
                If (maxValue < brightnessValue(i)) Then
                    maxValue = brightnessValue(i)
                End If

                '最小
                If (minValue > brightnessValue(i)) Then
                    minValue = brightnessValue(i)
                End If

            End If

        Next

        '編集
        resultString = resultString & "OK." & vbCrLf & vbCrLf & headerString & vbCrLf

        ' Each string becomes one output line, taking the values at i, i+3 and i+6 of its i Mod 3
        ' group.
        Dim lensString() As String = {"", "", ""}
        Dim spacerString As String = ""

        For i = 0 To 8
            'i=1,4,7:左列
            'i=2,5,8:真ん中列
            'i=3,6,9:右列

            '値は3桁であること
            If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) AndAlso ((i + 1 = 4) OrElse (i + 1 = 6)) Then

                '多心融着機の場合、4と6は未使用なのでスペース出力
                spacerString = "   "

            Else
                '値取得
                spacerString = brightnessValue(i).ToString.PadLeft(3, "0"c)

            End If

            '列で改行 or すこし空白
            If (i = 6) OrElse (i = 7) Then
                spacerString = spacerString & vbCrLf
            ElseIf i = 8 Then
                spacerString = spacerString & vbCrLf
            Else
                spacerString = spacerString & "   "
            End If

            '列にデータ追加
            If i Mod 3 = 0 Then
                ' Values 1, 4 and 7 (counting from one) therefore print on the first line, 2, 5
                ' and 8 on the second, and 3, 6 and 9 on the third.
                lensString(0) = lensString(0) & spacerString
            ElseIf i Mod 3 = 1 Then
                lensString(1) = lensString(1) & spacerString
            Else
                lensString(2) = lensString(2) & spacerString
            End If

        Next

        '値追加
        resultString = resultString & lensString(0) & lensString(1) & lensString(2)

        '最大、最小追加
        resultString = resultString & "Max - Min: " & maxValue.ToString & " - " & minValue.ToString & " = " & (maxValue - minValue).ToString & vbCrLf & vbCrLf

        ' The report ends with a max - min line. For example, 108 and 100 produce "Max - Min: 108
        ' - 100 = 8".
        Return resultString

    End Function

    ''' <summary>
    ''' 引数の数字を四桁に
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FMT4(ByVal obj As Object) As String
        ' The text is left-padded with zeros to four characters, so 7 becomes "0007". Longer text
        ' is returned unchanged.
        Return CStr(obj).PadLeft(4, "0"c)
    End Function

#End Region
End Class
