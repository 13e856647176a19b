Option Strict On

Imports System.Globalization

Module modConnectionHistoryConstants

    'CSVファイル保存場所
    Public Const SAVE_CSV_NAND As Integer = 0
    Public Const SAVE_CSV_SD As Integer = 1

    '接続履歴追加（DT_FORMAT）
    Public Const DT_FORMAT As String = "yyyyMMddHHmmss"
    '記録DT取得用の比較フォーマット
    Public Const DT_FORMAT_JPG As String = "yyyyMMddHHmmss*.jpg"
    'splice_cap　画像保存ディレクトリ
    Public Const IMAGE_DIR As String = "splice_cap/"
    'CSVファイル内区切り文字
    Public Const CSV_HYPHEN As String = "-"
    '接続履歴追加（x or yの判断）
    Public Const JUD_X As String = "x"
    Public Const JUD_Y As String = "y"

    'ファイル名に付与された記録位置を分割するためのセパレータ
    Private Const FILENAME_SEPARATOR As String = "_"

    'CSVファイル内カラムインデックス（T-502s用）
    Public CSV_POSITION_INDEX_IMAGE As Integer = 12
    Public CSV_POSITION_CNT_ROW_T72CP_SV As Integer = 61
    Public CSV_POSITION_INDEX_IMAGE_T72CP_SV As Integer = 14

    'CSVファイル内カラムインデックス（Z2C用）
    Public CSV_POSITION_INDEX_IMAGE_Z2C As Integer = 7
    Public CSV_POSITION_INDEX_IMAGE_Z2C_SV As Integer = 12
    Public CSV_POSITION_CNT_ROW_Z2C_SV As Integer = 51

    'CSVファイル内カラムインデックス（T-72M用）
    Public CSV_POSITION_INDEX_IMAGE_T72M As Integer = 13

    'CSVファイル内カラムインデックス（Z2CPlus用）
    Public CSV_POSITION_INDEX_IMAGE_Z2CPlus As Integer = 7
    Public CSV_POSITION_INDEX_IMAGE_Z2CPlus_SV As Integer = 14
    Public CSV_POSITION_CNT_ROW_Z2CPlus_SV As Integer = 51

    'CSVファイル内カラムインデックス（T-502S用）
    Public Enum CSV_POSITION_INDEX_T502S
        DATE_TIME = 0               '日時
        SPLICE_NAME = 1             'スプライス設定名
        ESTIMATED_LOSS_CLAD = 2     '総合推定ロス
        ESTIMATED_LOSS_HCA = 3      '総合推定ロス
        IMAGE = 11                  'イメージ
        IMAGE_SV = 13                  'イメージ
        TOTAL_COUNT_SV = 49         '放電総回数
        IMAGE_HCASW_OFF = 9         'イメージ
    End Enum

    'CSVファイル内カラムインデックス（T-72M用）
    Public Enum CSV_POSITION_INDEX_T72M
        DATANO = 0                 'データNo
        FIBER = 1                  '光ファイバ設定
        DATE_TIME = 2              '日時
        FIBER_NUMBER = 3           '摘要
        OFFSET_BEFORE = 4
        OFFSET_AFTER = 5
        ANGLE_L = 6
        ANGLE_R = 7
        GAP = 8                    '光ファイバ間隔
        LOSS = 9                    '融着推定ロス
        OFFSET_X_BEFORE_ARC = 42   '融着前X全体量
        OFFSET_Y_BEFORE_ARC = 43   '融着前Y全体量
        OFFSET_X_AFTER_ARC = 44    '融着後X全体量
        OFFSET_Y_AFTER_ARC = 45    '融着後Y全体量
    End Enum

    'CSVファイル内カラムインデックス（100R用）
    Public Enum CSV_POSITION_INDEX
        DATE_TIME = 0               '日時
        SPLICE_NAME = 1             'スプライス設定名
        ESTIMATED_LOSS = 2          '総合推定ロス
    End Enum

    'CSVファイル内カラムインデックス（汎用）
    Public Enum CSV_POSITION_ROW_INDEX
        ITEM = 0                    '項目名
        UNIT = 1                    '単位
        VAL = 2                     '値
    End Enum


    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''     ファイル名から記録位置を判定する</summary>
    ''' <param name="fileName"> ファイル名</param>
    ''' <returns> 記録位置
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    '''--------------------------------------------------------------------------------
    Public Function judXY(fileName As String) As String
        Dim lenChk As Integer = -1

        Dim pathIgnore As String = System.IO.Path.GetFileName(fileName)
        ' CChar takes the first character of the separator, so only a single-character separator
        ' works here.
        Dim files() As String = pathIgnore.Split(CChar(modConnectionHistoryConstants.FILENAME_SEPARATOR))    '"_"
        ' The name must split into exactly three "_" parts: stamp, number and position with
        ' extension. Any other count returns an empty string.
        If files.Length <> 3 Then
            Return ""
        End If

        '1項目1"_"
        Dim strDate As String = files(0) 'Date
        ' The first part must match DT_FORMAT exactly, fourteen digits under the invariant
        ' culture.
        Dim chkdateResult As Boolean = tryDateParse(strDate)
        If chkdateResult = False Then
            Return "" '日付フォーマット異なる
        End If

        Dim strTmp As String = files(1) '番号
        ' IsNumeric accepts any text VB can read as a number, so signs and decimals pass as well
        ' as plain digits.
        Dim chkResult As Boolean = IsNumeric(strTmp)
        If chkResult = False Then
            Return "" '数値変換失敗
        End If
        strTmp = files(2) '記録位置
        ' LastIndexOf returning 0 means the third part begins with "x.", so only a name like
        ' "x.jpg" matches, and something like "ax.jpg" is rejected.
        lenChk = strTmp.LastIndexOf(modConnectionHistoryConstants.JUD_X & ".")  'x.
        If lenChk = 0 Then
            Return modConnectionHistoryConstants.JUD_X
        End If
        lenChk = strTmp.LastIndexOf(modConnectionHistoryConstants.JUD_Y & ".")  'y.
        If lenChk = 0 Then
            Return modConnectionHistoryConstants.JUD_Y
        End If
        Return String.Empty '記録位置ない
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''     文字列をDateパースして結果を返す</summary>
    ''' <param name="dateString">日付文字列</param>
    ''' <returns>日付変換判定結果</returns>
    ''' <remarks>
    ''' </remarks>
    '''--------------------------------------------------------------------------------
    Private Function tryDateParse(dateString As String) As Boolean
        Dim tmpDateTime As DateTime = DateTime.MinValue
        DateTime.TryParseExact(dateString, modConnectionHistoryConstants.DT_FORMAT, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None, tmpDateTime)
        ' TryParseExact leaves the value at MinValue on failure, so success is judged by comparing
        ' against MinValue. A stamp that parses to exactly MinValue therefore counts as a failure.
        Return Not (DateTime.Compare(DateTime.MinValue, tmpDateTime) = 0)
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''     STRDATEを年月日のフォーマットで返す</summary>
    ''' <param name="strDate">日付文字列</param>
    ''' <returns>フォーマットで返す</returns>
    ''' <remarks></remarks>
    Public Function getDatetime(strDate As String) As String
        Dim ret As String = ""

        Dim parsedDate As DateTime
        ' TryParse uses the current culture, so accepted input depends on machine settings. On
        ' failure the result stays an empty string.
        If DateTime.TryParse(strDate, parsedDate) Then
            ' The output is always the fourteen-digit DT_FORMAT stamp, which judXY accepts as the
            ' first part of a file name.
            ret = parsedDate.ToString(modConnectionHistoryConstants.DT_FORMAT)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Makes every row of the grid half again as high as its font. Mono sizes rows
    ''' (AutoSizeRowsMode) to the font's height alone, lower than the text it draws, and then
    ''' draws no text in them.
    ''' </summary>
    Public Sub fitRowsToFont(ByVal grid As DataGridView)
        For Each row As DataGridViewRow In grid.Rows
            row.Height = grid.DefaultCellStyle.Font.Height * 3 \ 2
        Next
    End Sub

End Module
