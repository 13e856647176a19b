' Creates a new splice program on the S-4000-C by copying an existing one, one parameter code at a
' time. Each parameter value comes from one of two places. It is either a value the user entered
' in copyDataInfo, converted by SplicePlogramPlus_NumToCode or SplicePlogramPlus_StrToCode, or,
' when that conversion yields an empty string, the value getCommandValue reads for the same
' parameter of the source program. All set commands are gathered in a list and sent only at the
' end, so every read from the source program is done before the list's writes go out. The program
' name is sent separately first, and parameter 01 is appended last so it is sent after every other
' parameter.
Imports com_service.Log.LogWriter
Imports MainteApp.modBillion
Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "コマンド定数"
#End Region

#Region "追加プログラム処理"

    ''' <summary>
    ''' スプライスプログラム追加(S-4000-C)
    ''' </summary>
    ''' <param name="copyDataInfo"></param>
    ''' <param name="sCopyProgramNumber"></param>
    ''' <remarks></remarks>
    Private Sub spliceProgramAddProcessS4C(ByVal copyDataInfo As frmAddSpliceProgramS4C.clsCopyDataInfoS4C, ByVal sCopyProgramNumber As String)
        ' Commands are collected here and sent only in the final loop. Each getCommandValue read
        ' of the source program therefore happens while the list is built, before any command in
        ' the list reaches the device.
        Dim lstCommand As New List(Of String)
        ' Three-digit code of the program being created; it appears in every set command and in
        ' the name command.
        Dim strNewCode As String
        ' Three-digit code of the program being copied; it is used only inside the get commands
        ' handed to getCommandValue.
        Dim strOldCode As String

        ' Two-digit parameter code placed between the program code and the value, so each set
        ' command reads: set prefix, new program code, parameter code, value.
        Dim strParam As String

        ' Holds the converted user value for the current parameter, and an empty string here means
        ' the step copies from the source program instead. It is reassigned before each check
        ' except for parameter 20, which reuses the result from parameter 19.
        Dim copySPPCommand As String

        ' PadLeft only adds zeros on the left: "7" becomes "007", while a value already three or
        ' more characters long is kept as it is.
        strNewCode = copyDataInfo.sProgramNumberVal.PadLeft(3, "0"c)    '設定値
        ' Padded the same way as the new code, so both get and set commands use the same
        ' three-character program field.
        strOldCode = sCopyProgramNumber.PadLeft(3, "0"c)                'コピー元

        copySPPCommand = ""

        strParam = "00"

        '3.アライメント方法
        strParam = "02"
        copySPPCommand = ""
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            ' On the copy path, a get command for the same parameter of the source program is
            ' built. getCommandValue returns its value, and that value is appended unchanged to
            ' the set command for the new program.
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '4.Opt1  Tilt Select
        strParam = "03"
        ' Parameters with no matching field in copyDataInfo always take the source program's
        ' value, as here and in every later single-line step.
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '5.Opt.2 Knife use Select
        strParam = "04"
        copySPPCommand = ""
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '6.アライメント時間
        strParam = "05"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '7.プレアライメント
        strParam = "06"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '8.ラフ調心
        strParam = "07"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '9.コアバイノアラインメント
        strParam = "08"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '10.放電強度
        strParam = "09"
        ' Arc power is the only parameter converted inline rather than through a SplicePlogramPlus
        ' helper. An entry that is not numeric, including an empty one, falls back to the source
        ' program's value.
        If IsNumeric(copyDataInfo.sArcPowerVal) Then
            ' The entered value is shifted by 100 and zero-padded to four characters. For example,
            ' an entry of "-5" gives 95 and is sent as "0095", and "10" gives 110 and is sent as
            ' "0110".
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & (Convert.ToInt16(copyDataInfo.sArcPowerVal) + 100).ToString().PadLeft(4, "0"c))
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '11.フィラメントクリーニング
        strParam = "10"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '12.前放電時間
        strParam = "11"
        ' Parameter 11 reads sArcTimeVal, and parameters 27 and 29 convert the same field again,
        ' so a change to how arc time is entered affects all three.
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sArcTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        ' Parameter 12 is copied from the source program like the other parameters that have no
        ' user field.
        strParam = "12"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '14.ギャップ演算
        strParam = "13"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '15.放電強度補正
        strParam = "14"
        ' As with every unconverted step, the exact value string returned for the source program
        ' is reused, so the new program receives it character for character.
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '16.重心位置検出
        strParam = "15"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '17.テーパー検出
        strParam = "16"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '18.オフセット
        strParam = "17"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '19.放電時間計算補正
        strParam = "18"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '20.清掃用放電時間
        strParam = "19"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sCleaningArcTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '21.3D放電時間
        strParam = "20"
        ' There is no new conversion here. The code computed from the cleaning arc time for
        ' parameter 19 decides this parameter too, so parameters 19 and 20 must stay next to each
        ' other and in this order.
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '22.融着時放電電流上限
        strParam = "21"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '23.清掃動作を行わない
        strParam = "22"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '24.放電回数
        strParam = "23"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '25.高出力放電動作
        strParam = "24"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '26.ギャップ調整値
        strParam = "25"
        ' Gap, cleave angle limit and overlap each feed exactly one parameter, unlike the arc time
        ' and prefuse time fields, which are shared by several.
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sGapVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '27.劈開角度制限値
        strParam = "26"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sCleaveAngleLimitVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '28.短冊状ガラス溶着時間
        strParam = "27"
        ' Same field and converter as parameter 11, so a single arc time entry is written to
        ' parameters 11, 27 and 29 alike.
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sArcTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '29.融着時片側溶融機能
        strParam = "28"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '30.融着時ファイバー送り込み
        strParam = "29"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sArcTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '31.予備放電時間
        strParam = "30"
        ' sPrefuseTimeVal feeds parameters 30, 34 to 37, 52 and 53, each through its own call to
        ' SplicePlogramPlus_NumToCode.
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '32.オーバーラップ
        strParam = "31"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sOverlapVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '33.丸め状態解除ポイント
        strParam = "32"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '34.融着条件補正
        strParam = "33"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '35.外観自動検査
        strParam = "34"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '36.外観自動検査(Z-X)
        strParam = "35"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '37.外観自動検査(Z-Y)
        strParam = "36"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '38.外観自動検査(θ)
        strParam = "37"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '39.一本モード
        strParam = "38"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '40.オートスタート
        strParam = "39"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '41.走査間移動遮断
        strParam = "40"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        strParam = "42"
        ' Parameters 42 to 44 use the string converter rather than the numeric one. An empty
        ' result again falls back to the source program's value.
        copySPPCommand = SplicePlogramPlus_StrToCode(copyDataInfo.sWavelengthVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If
        strParam = "43"
        copySPPCommand = SplicePlogramPlus_StrToCode(copyDataInfo.sMFDLVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If
        strParam = "44"
        copySPPCommand = SplicePlogramPlus_StrToCode(copyDataInfo.sMFDRVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '47.漏洩光低減制御
        strParam = "45"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '48.融着条件評価の実行
        strParam = "46"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '49.融着時融着動作の実行
        strParam = "47"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '50.推定損失制限値
        strParam = "50"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sEstLossLimitVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '51.再融着時間
        strParam = "51"
        ' The re-arc time goes through the string converter, unlike the other time fields in this
        ' method, which use SplicePlogramPlus_NumToCode.
        copySPPCommand = SplicePlogramPlus_StrToCode(copyDataInfo.sRearcTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '52.再融着時予備放電時間
        strParam = "52"
        ' Re-arc prefuse time and re-arc pre-arc time both take the same prefuse time entry as
        ' parameter 30.
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '53.再融着時前放電時間
        strParam = "53"
        copySPPCommand = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        '54.融着時ファイバークランプチェック
        strParam = "54"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '55.清掃ランダム放電動作
        strParam = "55"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '56.連続放電
        strParam = "56"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '57.再融着個数
        strParam = "57"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '58.繰り返しアーク動作
        strParam = "58"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '59.接続シーケンス異常時動作
        strParam = "59"
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))

        '60.プログラム名称
        strParam = "60"
        ' Parameter 60 carries the program name inside the list, converted by
        ' SplicePlogramPlus_StrToCode. The next line also sends the raw name by a separate
        ' command.
        copySPPCommand = SplicePlogramPlus_StrToCode(copyDataInfo.sNameNameVal)
        If copySPPCommand <> "" Then
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & copySPPCommand)
        Else
            lstCommand.Add(SPLICE_CMD_SET & strNewCode & strParam & getCommandValue(SPLICE_CMD_GET & strOldCode & strParam))
        End If

        ' The name command bypasses the list and is sent immediately, with sNameNameVal neither
        ' converted nor padded. It therefore reaches the device before any parameter write for the
        ' new program, and also before the source program's parameter 01 is read.
        sendCommand(SPLICE_NAME_SET & strNewCode & copyDataInfo.sNameNameVal)

        '「全パラメーター取得コマンド」
        lstCommand.Add(SPLICE_CMD_SET & strNewCode & "01" & getCommandValue(SPLICE_CMD_GET & strOldCode & "01"))

        '全コマンド送信
        For Each cmd As String In lstCommand
            ' Each command is written to the debug log just before it is sent, so the log shows
            ' commands in send order. That order is parameters 02 through 60 as built, then 01,
            ' which was appended last.
            pbLogWriter.writeDebug(cmd)
            ' Commands go out one at a time in the order they were added to the list, after the
            ' name command has already been sent.
            sendCommand(cmd)
        Next

    End Sub
#End Region

End Class
