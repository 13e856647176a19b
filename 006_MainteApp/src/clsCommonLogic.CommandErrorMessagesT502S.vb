' Translates a T502S error code into the two texts shown to the user: a detail message and a step
' message, both read from the application's string resources. The code is matched as exact text in
' a single Select Case, so several codes can share one message pair while most have their own.
' Whichever branch runs, the result is a two-element array with the detail at index 0 and the step
' at index 1, and it is written to the debug log before it is returned. Codes that match no
' branch, including Nothing or an empty string, get the OTHER_1 pair.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Management
Imports common
Imports remote_service
Imports com_service


Partial Public Class clsCommonLogic
#Region "関数定義(Public Method/Function)"

    ''' <summary>
    ''' エラーコードから詳細メッセージ、手順メッセージリストを取得する(T502S用)
    ''' </summary>
    ''' <param name="errorCode">エラーコード</param>
    ''' <returns>メッセージ配列</returns>
    Public Function getCommandErrorMessage_t502s(ByVal errorCode As String) As String()

        ' There are two slots: index 0 holds the detail and index 1 the step. Callers can rely on
        ' that order because every branch below replaces buf with a new array literal laid out the
        ' same way, so these empty defaults are reassigned on every path before the return.
        Dim buf(1) As String
        buf(0) = "" 'detail message
        buf(1) = "" 'step message

        'エラーコードよりメッセージを取得する
        Select Case errorCode

            ' Matching is plain string equality under the default binary comparison, with no
            ' trimming or numeric parsing. So "1081" matches here, but "01081" or "1081 " falls
            ' through to Case Else.
            Case "1081"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1_STEP}

            ' One pair serves four codes. For example, errorCode "1083" skips the "1081" case,
            ' matches here and returns the BRIGHTNESS_CHECK_2 detail and step texts.
            Case "1082", "1083", "1084", "1085"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_2_STEP}

            Case "1086"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_3_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_3_STEP}

            ' The order of codes within a Case list has no effect, because the list is tested as a
            ' whole and the first matching Case wins. A code that appeared in two lists would only
            ' ever reach the earlier one.
            Case "1114", "1111", "1112"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_INSERT_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_INSERT_1_STEP}

            Case "1124", "1121", "1122"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_INSERT_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_INSERT_2_STEP}

            ' The two FIBER_ALIGN sets differ code by code: 1201 against 1202, 1234 against 1244,
            ' 1268 against 1269 and 1207 against 1208. A one-digit slip while editing these lists
            ' silently moves a code to the other message.
            Case "1201", "1234", "1231", "1232", "1268", "1207"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_ALIGN_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_ALIGN_1_STEP}

            Case "1202", "1244", "1241", "1242", "1269", "1208"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_ALIGN_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_ALIGN_2_STEP}

            ' This follows the same layout as the FIBER_ALIGN pair above: GAP_ADJUSTMENT_1 takes
            ' 1301, 1314, 1311, 1312, 1368 and 1307, and GAP_ADJUSTMENT_2 takes the corresponding
            ' 1302, 1324, 1321, 1322, 1369 and 1308.
            Case "1301", "1314", "1311", "1312", "1368", "1307"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_1_STEP}

            Case "1302", "1324", "1321", "1322", "1369", "1308"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_2_STEP}

            ' From here the EGDE_SEARCH messages are numbered 1 to 14, but their codes are not in
            ' numeric order; for example, 1468 maps to 11 and 1407 to 13. Find a code by searching
            ' the case labels rather than by counting branches.
            Case "1401"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_1_STEP}

            Case "1471"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_2_STEP}

            Case "1472"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_3_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_3_STEP}

            Case "1473"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_4_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_4_STEP}

            ' Codes from the 27xx range reuse EGDE_SEARCH texts, so "2704" returns exactly the
            ' same pair as "1476". Editing either resource string changes the message for both
            ' codes.
            Case "1476", "2704"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_5_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_5_STEP}

            Case "1477", "2705"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_6_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_6_STEP}

            Case "1478", "2706"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_7_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_7_STEP}

            ' Each case from here through EGDE_SEARCH_10 lists three codes. "2701", "2702" and
            ' "2703" map to 8, 9 and 10 respectively, alongside 2707, 2708 and 2709.
            Case "1491", "2707", "2701"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_8_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_8_STEP}

            Case "1492", "2708", "2702"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_9_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_9_STEP}

            Case "1493", "2709", "2703"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_10_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_10_STEP}

            ' "1468" and "1469" take EGDE_SEARCH 11 and 12 even though their numeric values sit
            ' between codes used earlier in this group.
            Case "1468"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_11_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_11_STEP}

            Case "1469"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_12_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_12_STEP}

            Case "1407"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_13_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_13_STEP}

            Case "1408"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_14_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_EGDE_SEARCH_14_STEP}

            ' DIAM_ALIGN 1 to 15 each have a single code, again not in numeric order. For
            ' instance, "1534" returns DIAM_ALIGN_2 while "1502" returns DIAM_ALIGN_8.
            Case "1501"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_1_STEP}

            Case "1534"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_2_STEP}

            Case "1531"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_3_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_3_STEP}

            Case "1532"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_4_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_4_STEP}

            Case "1504"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_5_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_5_STEP}

            Case "1568"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_6_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_6_STEP}

            Case "1507"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_7_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_7_STEP}

            Case "1502"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_8_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_8_STEP}

            Case "1544"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_9_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_9_STEP}

            Case "1541"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_10_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_10_STEP}

            Case "1542"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_11_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_11_STEP}

            Case "1505"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_12_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_12_STEP}

            Case "1569"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_13_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_13_STEP}

            Case "1508"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_14_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_14_STEP}

            Case "1506"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_15_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_DIAM_ALIGN_15_STEP}

            ' "1907" is the only code that reaches the FOCUS_1 pair.
            Case "1907"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FOCUS_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FOCUS_1_STEP}

            ' FIBER_DETECT_NG numbering starts at 11 here, with 1996, 1997 and 1998 mapping to 11,
            ' 12 and 13 in that order.
            Case "1996"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_11_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_11_STEP}

            Case "1997"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_12_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_12_STEP}

            Case "1998"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_13_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_13_STEP}

            ' This is the largest shared group: all eight codes return the CONNECTION_INSPECTION_1
            ' pair.
            Case "2001", "2004", "2005", "2006", "2068", "2069", "2007", "2008"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_1_STEP}

            Case "2010"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_2_STEP}

            ' "2100", "2130" and "2131" share CONNECTION_INSPECTION_3, while the neighbouring 21xx
            ' codes below each get their own numbered pair.
            Case "2100", "2130", "2131"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_3_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_3_STEP}

            Case "2101"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_4_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_4_STEP}


            Case "2109"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_5_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_5_STEP}


            Case "2121"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_6_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_6_STEP}

            Case "2122"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_7_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_7_STEP}

            Case "2124"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_8_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_8_STEP}

            Case "2201"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_9_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_9_STEP}

            Case "2202"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_10_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_10_STEP}

            ' Unlike the branches above, the step slot here is the literal empty string rather
            ' than a resource. For "7007" the caller receives the ARC_TEST_1 detail with an empty
            ' step, and the log line ends with "return(1):".
            Case "7007"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_1_DETAIL, _
                        ""}

            ' "7008" and "7009" are the only arc-test codes given a step resource; every other
            ' 7xxx branch leaves index 1 empty.
            Case "7008", "7009"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_2_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_2_STEP}

            Case "7016"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_3_DETAIL, _
                        ""}

            Case "7017"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_4_DETAIL, _
                        ""}

            Case "7018"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_5_DETAIL, _
                        ""}

            Case "7019"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_6_DETAIL, _
                        ""}

            Case "7020"
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_ARC_TEST_7_DETAIL, _
                        ""}

            ' This is the fallback for every unlisted code, so an unknown, empty or Nothing
            ' errorCode still yields a two-element array. For example, "9999" returns the OTHER_1
            ' detail and step texts.
            Case Else
                buf = {My.Resources.OPERATION_MSG_ERR_T502S_OTHER_1_DETAIL, _
                        My.Resources.OPERATION_MSG_ERR_T502S_OTHER_1_STEP}
        End Select
        'ログ出力
        pbLogWriter.writeDebug("error code:" & errorCode & ",return(0):" & buf(0) & ",return(1):" & buf(1))

        ' The returned array is the one just logged, so the debug line records exactly the detail
        ' and step texts the caller receives for this code.
        Return buf

    End Function

#End Region

End Class
