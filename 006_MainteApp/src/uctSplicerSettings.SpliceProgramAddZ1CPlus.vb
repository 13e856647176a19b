' Copies one splice program onto another program number on a Z1C+ splicer by reading each setting
' from the source program and writing it to the destination. The method first pads both program
' numbers to three digits. For each two-digit item code from 03 to 76, except 12 and 31, it queues
' a set command. The value is read back from the source with getCommandValue, or for a few items
' taken from copyDataInfo. Only after that list is built does it send the program name, queue item
' 01, and send the queued commands in list order through sendCommand, so every GET except item
' 01's is issued before the first set command goes out.
Partial Public Class uctSplicerSettings
    Inherits uctBase

    'コマンド定義


#Region "プログラム番号コピーZ世代(Z1C+)"
    ''' <summary>
    ''' Z1C+プログラム番号コピー
    ''' </summary>
    ''' <param name="copyDataInfo"></param>
    ''' <param name="sCopyProgramNumber"></param>
    ''' <remarks></remarks>
    Private Sub spliceProgramAddProcessZ1CPlus(ByVal copyDataInfo As frmAddSpliceProgram.clsCopyDataInfo, ByVal sCopyProgramNumber As String)
        'ビーム設定画像
        Dim commandList As New List(Of String)
        ' Destination program number, zero-padded to three characters; it follows the command
        ' prefix in every set command.
        Dim iadsIDNo As String
        ' Source program number in the same three-character form, used only to build the GET
        ' queries.
        Dim copyCode As String
        ' Converted value taken from copyDataInfo; an empty result means the conversion gave
        ' nothing and the source program's value is copied instead.
        Dim nowCode As String
        ' Two-digit item code placed between the program number and the value in each command; it
        ' is reassigned before every item.
        Dim pictureType As String

        '番号を補完
        iadsIDNo = copyDataInfo.sProgramNumberVal.PadLeft(3, "0")
        copyCode = sCopyProgramNumber.PadLeft(3, "0")

        nowCode = ""

        pictureType = "00"

        '--------------------1ページ目---------------------
        '画像タイプ
        pictureType = "03"
        ' Each copied item follows this shape: query the source with GET + copyCode + item, then
        ' queue SET + iadsIDNo + item + that reply. For source "5", destination "12" and item
        ' "03", the query is SPLICE_CMD_GET + "00503" and the queued command is SPLICE_CMD_SET +
        ' "01203" + the reply.
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '明るさ
        pictureType = "04"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'ポイント方向
        pictureType = "05"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '0：移動量
        pictureType = "06"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '1:明るさ
        pictureType = "07"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '2:明るさ
        pictureType = "08"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '3:位置
        pictureType = "09"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '4:調芯L/R
        pictureType = "10"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '5:調芯G/A
        pictureType = "11"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '接続方法
        pictureType = "13"
        ' Items 13 to 17 prefer the value entered in copyDataInfo. The align method goes through
        ' SplicePlogramPlus_StrToCode, and the times, gap and overlap go through
        ' SplicePlogramPlus_NumToCode. Only when the converter returns an empty string is the
        ' source program's value read and copied.
        nowCode = SplicePlogramPlus_StrToCode(copyDataInfo.sAlignMethodVal)
        If nowCode <> "" Then commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + nowCode) Else commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '融着時間
        pictureType = "14"
        ' Same fallback rule as item 13, using the numeric converter on the fusion time.
        nowCode = SplicePlogramPlus_NumToCode(copyDataInfo.sFusionTimeVal)
        If nowCode <> "" Then commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + nowCode) Else commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電前融着時間
        pictureType = "15"
        nowCode = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefusionTimeVal)
        If nowCode <> "" Then commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + nowCode) Else commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'アークギャップ
        pictureType = "16"
        nowCode = SplicePlogramPlus_NumToCode(copyDataInfo.sArcGapVal)
        If nowCode <> "" Then commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + nowCode) Else commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'オーバーラップ量
        pictureType = "17"
        nowCode = SplicePlogramPlus_NumToCode(copyDataInfo.sOverLapVal)
        If nowCode <> "" Then commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + nowCode) Else commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))



        'その他内層
        pictureType = "18"
        ' From here to item 53 every value is copied unchanged from the source program; item 31 is
        ' never written.
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'MFDの検出方法
        pictureType = "19"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'MFDの検出方向
        pictureType = "20"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'MFDの検出速度
        pictureType = "21"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'MFDの検出距離
        pictureType = "22"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'MFDのR/L角度
        pictureType = "23"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'MFDのG/A角度
        pictureType = "24"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'サイクル後の待ち時間
        pictureType = "25"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電前の強制送り
        pictureType = "26"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '接続準備後の待ち時間
        pictureType = "27"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電後、融着前の待ち時間
        pictureType = "28"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '電極の洗浄
        pictureType = "29"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '融着後の待ち時間
        pictureType = "30"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))


        '放電設定
        'アニーリングの種類
        pictureType = "32"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'アニーリング時間
        pictureType = "33"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電前融着
        pictureType = "34"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'アークパワー
        pictureType = "35"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'アーク時間
        pictureType = "36"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'パワーコントロール
        pictureType = "37"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'オフセット頻度
        pictureType = "38"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '優先測定法
        pictureType = "39"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'コア調芯
        pictureType = "40"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'FDE
        pictureType = "41"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '接続傾き
        pictureType = "42"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'FDE速度
        pictureType = "43"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'FDE頻度
        pictureType = "44"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '捻転角度調整
        pictureType = "45"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '軸ブレ
        pictureType = "46"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '軸ブレ頻度
        pictureType = "47"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '融着スタンバイ
        pictureType = "48"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電前強制調芯
        pictureType = "49"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '観察ポイントオフセット上下
        pictureType = "50"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '観察ポイントオフセット左右
        pictureType = "51"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '観察ポイントオフセットズーム
        pictureType = "52"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '観察ポイントオフセット拡張モード
        pictureType = "53"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '観察ポイント（右方向)
        pictureType = "54"
        ' Item 54 is filled from sArcPowerVal when IsNumeric accepts it, and otherwise copied from
        ' the source program.
        If IsNumeric(copyDataInfo.sArcPowerVal) = True Then
            ' The value is parsed as Double, rounded by Convert.ToInt16 to the nearest integer
            ' with halves going to the even neighbour, offset by 100 and left-padded to four
            ' characters. "12.6" gives 13, then 113, sent as "0113"; "-5" gives 95, sent as
            ' "0095". Values outside the Int16 range make Convert.ToInt16 throw OverflowException,
            ' which is not caught here.
            commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + (Convert.ToInt16(CDbl(copyDataInfo.sArcPowerVal)) + 100).ToString.PadLeft(4, "0"))
        Else
            commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        End If


        '観察ポイント（上方向)
        pictureType = "55"
        ' Item 55 follows the same rule as item 54, using sArcCenterVal.
        If IsNumeric(copyDataInfo.sArcCenterVal) = True Then
            commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + (Convert.ToInt16(CDbl(copyDataInfo.sArcCenterVal)) + 100).ToString.PadLeft(4, "0"))
        Else
            commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        End If

        '横方向の変化率補正係数
        pictureType = "56"
        ' Items 56 through 76 are again copied unchanged from the source program.
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '縦方向の変化率補正係数
        pictureType = "57"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷ヒータON時間
        pictureType = "58"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷ヒータON距離
        pictureType = "59"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷ヒータ位置
        pictureType = "60"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電時徐冷ヒータパワー
        pictureType = "61"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷ヒータ1流し
        pictureType = "62"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷ヒータ2流し
        pictureType = "63"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電時刻印画像処理
        pictureType = "64"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電スタンバイ
        pictureType = "65"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電時間延長倍率
        pictureType = "66"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電前パワー自動調整
        pictureType = "67"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電後パワー自動調整
        pictureType = "68"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電交流調整
        pictureType = "69"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電交流パターン
        pictureType = "70"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '電極位置関連補正
        pictureType = "71"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'プリヒート時間倍率1
        pictureType = "72"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        'プリヒート時間倍率2
        pictureType = "73"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷強制放電
        pictureType = "74"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '徐冷冷却終了
        pictureType = "75"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))
        '放電時刻印画像処理
        pictureType = "76"
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + pictureType + getCommandValue(SPLICE_CMD_GET + copyCode + pictureType))


        ' The name is written immediately, before any queued command, so it reaches the
        ' destination ahead of every item in the list.
        sendCommand(SPLICE_NAME_SET + iadsIDNo + copyDataInfo.sSpliceIDNameVal)
        ' Item 01 is queued last, so its GET is issued after the name write and its SET is the
        ' final command sent.
        commandList.Add(SPLICE_CMD_SET + iadsIDNo + "01" + getCommandValue(SPLICE_CMD_GET + copyCode + "01"))

        ' Commands go out one at a time in the order they were queued, so item 03 is written first
        ' and item 01 last; no result from sendCommand is checked here.
        For Each cmd As String In commandList
            sendCommand(cmd)
        Next
    End Sub

#End Region


End Class
