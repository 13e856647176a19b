Imports common
Imports common.SysConst
Imports remote_service.RetCode
Imports remote_service.PRM_FA
Imports remote_service.SocketSvc.TDataOutBase
Imports remote_service.SocketSvc.TDataOut6301
Imports remote_service.SocketSvc.TDataOut6302
Imports remote_service.SocketSvc.TDataOut6303
Imports remote_service.SocketSvc.TDataOut6401
Imports remote_service.SocketSvc.TDataOut6461
Imports remote_service.SocketSvc.TDataOut6462
Imports remote_service.SocketSvc.TDataOut7101
Imports remote_service.SocketSvc.TDataOut5301
Imports remote_service.SocketSvc.TDataOut5311
Imports remote_service.SocketSvc.TDataOut5321
Imports remote_service.SocketSvc.TDataOut7401
Imports remote_service.DataOutConverter
Imports UsbInfoLib
Imports common.DataBaseAccess.clsDatabaseManager

Partial Public Class clsCommonLogic

    ''' <summary>
    ''' T72C　エラーコードからメッセージ取得
    ''' </summary>
    ''' <param name="errorCode">エラーコード</param>
    ''' <returns>エラーメッセージ</returns>
    ''' <remarks></remarks>
    Public Function getCommandErrorMessage_t72c(ByVal errorCode As String) As String()

        ' The result is always a two-element array, with the detail text at index 0 and the
        ' operator's step at index 1. Every branch below, including the general fallback, replaces
        ' it with a new two-element array, so callers can read both elements without checking the
        ' length.
        Dim rtnMsg(1) As String

        ' Index 0 holds the detail text and index 1 the operator step. Each branch below uses this
        ' layout, and the debug log line at the end reads the two slots back by index.
        rtnMsg(0) = ""
        ' The step slot starts blank. The If chain ends in a plain Else, so exactly one of its
        ' branches runs and assigns a new array, whatever text errorCode holds.
        rtnMsg(1) = ""


        '1000 BRIGHTNESS CHECK
        If errorCode = "1081" Then
            ' Codes are compared as exact strings, so "1081", " 1081" and "01081" are different
            ' keys. Any text that matches no branch ends in the general OTHER_1 pair. This
            ' includes an empty string and Nothing, which VB treats as equal to "". Each code
            ' appears in only one branch, so the branch order does not change the result. A code
            ' added lower down while it is still listed higher up would never reach its new
            ' branch.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1_STEP}
        ElseIf errorCode = "1082" OrElse _
               errorCode = "1083" OrElse _
               errorCode = "1084" OrElse _
               errorCode = "1085" Then
            ' Each My.Resources.Resources property reads its string through the project's
            ' ResourceManager. The text therefore follows the current UI culture and falls back to
            ' the neutral resource file where no localized entry exists. Tracing "1083": the
            ' "1081" test fails, then OrElse tests "1082" and "1083" and stops at the first match,
            ' so "1084" and "1085" are not compared.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_2_STEP}
        ElseIf errorCode = "1086" Then
            ' Only 1086 gives message 3. Nearby codes such as 1080 or 1087 appear in no branch and
            ' reach the OTHER_1 fallback at the end of the chain.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_3_STEP}

            '1100 FIBER INS CHECK
        ElseIf errorCode = "1114" OrElse _
               errorCode = "1111" OrElse _
               errorCode = "1112" Then
            ' The fiber insert codes group endings 14, 11 and 12 into message 1 and 24, 21 and 22
            ' into message 2. This is the same grouping the gap block uses further down. The order
            ' of codes inside one OrElse list has no effect, because any true comparison selects
            ' the branch.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_INSERT_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_INSERT_1_STEP}
        ElseIf errorCode = "1124" OrElse _
               errorCode = "1121" OrElse _
               errorCode = "1122" Then
            ' 1123 is listed nowhere, so it falls through to OTHER_1, even though its neighbours
            ' 1121, 1122 and 1124 share this message.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_INSERT_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_INSERT_2_STEP}

            '1200 FIBER ALIGNMENT 
        ElseIf errorCode = "1201" OrElse _
               errorCode = "1234" OrElse _
               errorCode = "1231" OrElse _
               errorCode = "1232" OrElse _
               errorCode = "1268" OrElse _
               errorCode = "1207" Then
            ' Here the six codes ending 01, 34, 31, 32, 68 and 07 share message 1. The matching
            ' six ending 02, 44, 41, 42, 69 and 08 share message 2.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_ALIGN_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_ALIGN_1_STEP}
        ElseIf errorCode = "1202" OrElse _
               errorCode = "1244" OrElse _
               errorCode = "1241" OrElse _
               errorCode = "1242" OrElse _
               errorCode = "1269" OrElse _
               errorCode = "1208" Then
            ' Tracing "1269": every earlier test fails, then the fifth comparison in this list
            ' matches and FIBER_ALIGN_2 is returned. The endings 04, 05 and 06 have no 12xx code,
            ' so 1204, 1205 and 1206 reach OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_ALIGN_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_ALIGN_2_STEP}

            '1300 GAP ADJUSTMENT
        ElseIf errorCode = "1301" OrElse _
               errorCode = "1314" OrElse _
               errorCode = "1311" OrElse _
               errorCode = "1312" OrElse _
               errorCode = "1368" OrElse _
               errorCode = "1307" Then
            ' The gap codes use the endings 14, 11 and 12 for message 1 and 24, 21 and 22 for
            ' message 2, instead of the 3x and 4x endings used in the alignment block above.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_1_STEP}
        ElseIf errorCode = "1302" OrElse _
               errorCode = "1324" OrElse _
               errorCode = "1321" OrElse _
               errorCode = "1322" OrElse _
               errorCode = "1369" OrElse _
               errorCode = "1308" Then
            ' 1325 appears in no branch and gets OTHER_1. As in the 1200 block, 1304 has no branch
            ' either, although the 1500 to 1800 blocks do list their 04 and 05 endings.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_2_STEP}

            '1400 EGDE SEARCH
        ElseIf errorCode = "1401" Then
            ' 1401 has no 27xx partner. 2700 appears in no branch and reaches the fallback, so the
            ' 27xx run that starts at 2701 lines up with message 2, not message 1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_1_STEP}
        ElseIf errorCode = "1471" OrElse _
               errorCode = "2701" Then
            ' Edge search messages 2 to 10 each serve one 14xx code and one 27xx code in matching
            ' order. For example, 1471 and 2701 both give EGDE_SEARCH_2, and 1493 and 2709 both
            ' give EGDE_SEARCH_10. A new pair needs both codes in the same branch.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_2_STEP}
        ElseIf errorCode = "1472" OrElse _
               errorCode = "2702" Then
            ' For "2702" the comparison with "1472" fails, and OrElse then tests "2702", which
            ' matches. Both codes return EGDE_SEARCH_3.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_3_STEP}
        ElseIf errorCode = "1473" OrElse _
               errorCode = "2703" Then
            ' 1474 and 1475 appear in no branch. The 14xx side of the pairing therefore skips from
            ' 1473 to 1476, while the 27xx side keeps counting from 2703 to 2704.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_4_STEP}
        ElseIf errorCode = "1476" OrElse _
               errorCode = "2704" Then
            ' 1476 and 2704 share message 5. From here the two sides stay in step until the next
            ' jump on the 14xx side, after 1478.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_5_STEP}
        ElseIf errorCode = "1477" OrElse _
               errorCode = "2705" Then
            ' 1477 pairs with 2705 for message 6.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_6_STEP}
        ElseIf errorCode = "1478" OrElse _
               errorCode = "2706" Then
            ' 1478 pairs with 2706 for message 7. 1479 to 1490 appear in no branch and reach
            ' OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_7_STEP}
        ElseIf errorCode = "1491" OrElse _
               errorCode = "2707" Then
            ' The 14xx side jumps here from 1478 to 1491, while 2707 continues the 27xx run with
            ' no gap.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_8_STEP}
        ElseIf errorCode = "1492" OrElse _
               errorCode = "2708" Then
            ' 1492 and 2708 give message 9.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_9_STEP}
        ElseIf errorCode = "1493" OrElse _
               errorCode = "2709" Then
            ' 2709 is the last 27xx code listed. 2710 and anything above it reach OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_10_STEP}
        ElseIf errorCode = "1468" Then
            ' Messages 11 to 14 each serve a single 14xx code with no 27xx partner. Their endings
            ' 68, 69, 07 and 08 are the endings the alignment blocks also use.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_11_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_11_STEP}
        ElseIf errorCode = "1469" Then
            ' 1469 gives EGDE_SEARCH_12. In the 1200 and 1300 blocks, by contrast, the 69 ending
            ' shares message 2 with the 02 and 08 endings.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_12_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_12_STEP}
        ElseIf errorCode = "1407" Then
            ' 1407 gives message 13. It is the only 14x07 code, because 1471 to 1478 carry the
            ' paired codes instead.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_13_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_13_STEP}
        ElseIf errorCode = "1408" Then
            ' 1408 is the last edge search code. Any other 14xx text reaches the fallback.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_14_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_EGDE_SEARCH_14_STEP}

            '1500 DIAMETER ALIGNMENT
        ElseIf errorCode = "1501" Then
            ' In the 1500 to 1800 blocks each code has its own message, and the numbering follows
            ' the same order of endings. Endings 01, 34, 31, 32, 04, 68 and 07 map to messages 1
            ' to 7. Endings 02, 44, 41, 42, 05, 69 and 08 map to 8 to 14, and 06 maps to 15. For
            ' example, 1634 gives CORE_ALIGN_2 and 1644 gives CORE_ALIGN_9. Keep the four blocks
            ' in step when a code is added to one of them.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_1_STEP}
        ElseIf errorCode = "1534" Then
            ' Message numbers in the 1500 to 1800 blocks pair up seven apart. The first form of an
            ' ending gets k and its partner gets k plus 7, as 34 gives 2 here and 44 gives 9
            ' below. The pairs 01/02, 31/41, 32/42, 04/05, 68/69 and 07/08 follow the same rule.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_2_STEP}
        ElseIf errorCode = "1531" Then
            ' 1531 gives message 3. Its partner 1541 gives 10, seven higher.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_3_STEP}
        ElseIf errorCode = "1532" Then
            ' 1532 gives message 4, and its partner 1542 gives 11.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_4_STEP}
        ElseIf errorCode = "1504" Then
            ' The 04 ending, message 5, and its partner 05, message 12, exist in the 1500 to 1800
            ' blocks but not in the 1200 or 1300 blocks. There, 1204 and 1304 fall through to
            ' OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_5_STEP}
        ElseIf errorCode = "1568" Then
            ' 1568 gives message 6, and 1569 below gives 13. Unlike the 1200 block, the 68 and 69
            ' endings here do not share a message with 01 or 02.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_6_STEP}
        ElseIf errorCode = "1507" Then
            ' 1507 is the last first-form ending, message 7. The partner forms then start again at
            ' 8 with 1502.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_7_STEP}
        ElseIf errorCode = "1502" Then
            ' 1502 gives message 8, seven above 1501's message 1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_8_STEP}
        ElseIf errorCode = "1544" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_9_STEP}
        ElseIf errorCode = "1541" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_10_STEP}
        ElseIf errorCode = "1542" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_11_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_11_STEP}
        ElseIf errorCode = "1505" Then
            ' 1505 gives 12, the partner of 1504's 5.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_12_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_12_STEP}
        ElseIf errorCode = "1569" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_13_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_13_STEP}
        ElseIf errorCode = "1508" Then
            ' 1508 gives 14, the partner of 1507's 7. It is the last code that has a pair.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_14_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_14_STEP}
        ElseIf errorCode = "1506" Then
            ' 1506 has no partner in the seven-apart scheme and takes the last number, 15. 1503
            ' and 1509 are listed nowhere and fall to OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_15_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_DIAM_ALIGN_15_STEP}

            '1600 CORE ALIGNMENT
        ElseIf errorCode = "1601" Then
            ' The core alignment block repeats the diameter layout under the 16 prefix. 1601 gives
            ' CORE_ALIGN_1 just as 1501 gives DIAM_ALIGN_1, and 1644 gives 9 just as 1544 does.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_1_STEP}
        ElseIf errorCode = "1634" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_2_STEP}
        ElseIf errorCode = "1631" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_3_STEP}
        ElseIf errorCode = "1632" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_4_STEP}
        ElseIf errorCode = "1604" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_5_STEP}
        ElseIf errorCode = "1668" Then
            ' 1668 gives CORE_ALIGN_6, and 1669 gives 13 below, which keeps the 68/69 pair seven
            ' apart.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_6_STEP}
        ElseIf errorCode = "1607" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_7_STEP}
        ElseIf errorCode = "1602" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_8_STEP}
        ElseIf errorCode = "1644" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_9_STEP}
        ElseIf errorCode = "1641" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_10_STEP}
        ElseIf errorCode = "1642" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_11_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_11_STEP}
        ElseIf errorCode = "1605" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_12_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_12_STEP}
        ElseIf errorCode = "1669" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_13_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_13_STEP}
        ElseIf errorCode = "1608" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_14_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_14_STEP}
        ElseIf errorCode = "1606" Then
            ' 1606 closes the core block with message 15. 1603 and 1609 reach the fallback.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_15_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CORE_ALIGN_15_STEP}

            '1700 IAS ALIGNMENT
        ElseIf errorCode = "1701" Then
            ' The IAS block keeps the same seven-apart numbering under the 17 prefix. For example,
            ' 1734 gives IAS_ALIGN_2 and 1744 gives IAS_ALIGN_9.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_1_STEP}
        ElseIf errorCode = "1734" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_2_STEP}
        ElseIf errorCode = "1731" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_3_STEP}
        ElseIf errorCode = "1732" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_4_STEP}
        ElseIf errorCode = "1704" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_5_STEP}
        ElseIf errorCode = "1768" Then
            ' 1768 gives IAS_ALIGN_6 and 1769 gives IAS_ALIGN_13.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_6_STEP}
        ElseIf errorCode = "1707" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_7_STEP}
        ElseIf errorCode = "1702" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_8_STEP}
        ElseIf errorCode = "1744" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_9_STEP}
        ElseIf errorCode = "1741" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_10_STEP}
        ElseIf errorCode = "1742" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_11_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_11_STEP}
        ElseIf errorCode = "1705" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_12_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_12_STEP}
        ElseIf errorCode = "1769" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_13_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_13_STEP}
        ElseIf errorCode = "1708" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_14_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_14_STEP}
        ElseIf errorCode = "1706" Then
            ' 1706 gives IAS_ALIGN_15, the unpaired last entry of this block.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_15_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_IAS_ALIGN_15_STEP}

            '1800 ATTN ALIGNMENT
        ElseIf errorCode = "1801" Then
            ' The attenuation block uses the 18 prefix with the same ending order, so 1801 gives
            ' ATTN_ALIGN_1 and 1802 gives ATTN_ALIGN_8.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_1_STEP}
        ElseIf errorCode = "1834" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_2_STEP}
        ElseIf errorCode = "1831" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_3_STEP}
        ElseIf errorCode = "1832" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_4_STEP}
        ElseIf errorCode = "1804" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_5_STEP}
        ElseIf errorCode = "1868" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_6_STEP}
        ElseIf errorCode = "1807" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_7_STEP}
        ElseIf errorCode = "1802" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_8_STEP}
        ElseIf errorCode = "1844" Then
            ' 1844 gives message 9, the partner of 1834's message 2.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_9_STEP}
        ElseIf errorCode = "1841" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_10_STEP}
        ElseIf errorCode = "1842" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_11_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_11_STEP}
        ElseIf errorCode = "1805" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_12_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_12_STEP}
        ElseIf errorCode = "1869" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_13_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_13_STEP}
        ElseIf errorCode = "1808" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_14_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_14_STEP}
        ElseIf errorCode = "1806" Then
            ' 1806 closes the four alignment blocks. The next branch starts the 1900 focus codes,
            ' which use a different set of endings.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_15_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ATTN_ALIGN_15_STEP}

            '1900 FOCUS
        ElseIf errorCode = "1901" Then
            ' The focus block uses endings in the 50s and 60s, 54, 64, 61, 62, 51 and 52, where
            ' the alignment blocks used 34, 44, 31, 32, 41 and 42.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_1_STEP}
        ElseIf errorCode = "1954" Then
            ' 1954 gives FOCUS_2. Nothing in the numbering pairs it seven apart with another code.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_2_STEP}
        ElseIf errorCode = "1964" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_3_STEP}
        ElseIf errorCode = "1961" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_4_STEP}
        ElseIf errorCode = "1962" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_5_STEP}
        ElseIf errorCode = "1951" Then
            ' 1951 gives FOCUS_6 and 1952 gives FOCUS_7. 1953 and 1963 appear in no branch and
            ' reach OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_6_STEP}
        ElseIf errorCode = "1952" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_7_STEP}
        ElseIf errorCode = "1904" OrElse _
               errorCode = "1905" OrElse _
               errorCode = "1906" Then
            ' The focus codes 1901, 1954, 1964, 1961, 1962, 1951 and 1952 each have their own
            ' message, 1 to 7. The remaining focus codes are grouped into messages 8 to 10.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_8_STEP}
        ElseIf errorCode = "1907" OrElse _
               errorCode = "1908" Then
            ' 1907 and 1908 share message 9 here. In the 1500 to 1800 blocks, endings 07 and 08
            ' have separate messages.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_9_STEP}
        ElseIf errorCode = "1909" OrElse _
               errorCode = "1968" OrElse _
               errorCode = "1969" Then
            ' 1968 and 1969 join 1909 in message 10. In the alignment blocks, the 68 and 69
            ' endings never share one message.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOCUS_10_STEP}

            '1990 FIBER DETECTION NG
            '1990 ファイバー検出NG
        ElseIf errorCode = "1995" Then
            ' The fiber detection resources start at number 11. Codes 1995 to 1998 map to messages
            ' 11 to 14 in that order.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_11_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_11_STEP}
        ElseIf errorCode = "1996" Then
            ' 1990 to 1994 and 1999 appear in no branch, so they reach OTHER_1, not a
            ' FIBER_DETECT_NG message.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_12_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_12_STEP}
        ElseIf errorCode = "1997" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_13_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_13_STEP}
        ElseIf errorCode = "1998" Then
            ' 1998 gives message 14, the last fiber detection resource used by this method.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_14_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_14_STEP}

            '2000 CONNECTION INSPECTION
        ElseIf errorCode = "2001" OrElse _
               errorCode = "2054" OrElse _
               errorCode = "2064" OrElse _
               errorCode = "2061" OrElse _
               errorCode = "2062" OrElse _
               errorCode = "2051" OrElse _
               errorCode = "2052" OrElse _
               errorCode = "2004" OrElse _
               errorCode = "2005" OrElse _
               errorCode = "2006" OrElse _
               errorCode = "2068" OrElse _
               errorCode = "2069" OrElse _
               errorCode = "2007" OrElse _
               errorCode = "2008" Then
            ' All fourteen codes in this branch share message 1. Only 2010 gets message 2.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_1_STEP}
        ElseIf errorCode = "2010" Then
            ' The first 2000 branch lists the focus endings 01, 54, 64, 61, 62, 51, 52, 04 to 08,
            ' 68 and 69, but not 09. 2009 therefore falls to OTHER_1, as do 2002 and 2003, while
            ' 2010 alone gets message 2.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_2_STEP}

            '2100 SPLICE
        ElseIf errorCode = "2100" OrElse _
               errorCode = "2130" OrElse _
               errorCode = "2131" Then
            ' The 2100 and 2200 codes use the CONNECTION_INSPECTION resources and continue that
            ' numbering from 3 to 10. Renumbering either block means changing the keys used in
            ' both.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_3_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_3_STEP}
        ElseIf errorCode = "2101" Then
            ' 2101 gets message 4 on its own, while 2100, 2130 and 2131 share message 3.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_4_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_4_STEP}
        ElseIf errorCode = "2109" Then
            ' 2109 gives message 5. 2102 to 2108 and 2110 to 2120 appear in no branch.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_5_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_5_STEP}
        ElseIf errorCode = "2121" Then
            ' 2121 gives message 6 and 2122 gives 7. 2123 is listed nowhere and reaches the
            ' fallback.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_6_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_6_STEP}
        ElseIf errorCode = "2122" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_7_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_7_STEP}
        ElseIf errorCode = "2124" Then
            ' 2124 gives message 8, the last 21xx code with its own message.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_8_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_8_STEP}
        ElseIf errorCode = "2201" Then
            ' The 2200 codes continue the numbering at 9. 2200 itself is listed nowhere, whereas
            ' 2100 has a branch.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_9_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_9_STEP}
        ElseIf errorCode = "2202" Then
            ' 2202 gives CONNECTION_INSPECTION_10, the highest number used from that resource
            ' group.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_10_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_10_STEP}
            'Arc Test
        ElseIf errorCode = "7007" Then
            ' From here on several codes have no step. Element 1 is an empty string rather than a
            ' resource, so a caller must accept a blank step. Among the arc test codes, only 7008
            ' and 7009 carry a step.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_1_DETAIL, ""}
        ElseIf errorCode = "7008" OrElse _
               errorCode = "7009" Then
            ' 7008 and 7009 share ARC_TEST_2, and this is the only arc test branch whose step slot
            ' holds a resource.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_2_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_2_STEP}
        ElseIf errorCode = "7016" Then
            ' 7010 to 7015 appear in no branch. From 7016 to 7020, each code advances the message
            ' number by one, from 3 to 7.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_3_DETAIL, ""}
        ElseIf errorCode = "7017" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_4_DETAIL, ""}
        ElseIf errorCode = "7018" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_5_DETAIL, ""}
        ElseIf errorCode = "7019" Then
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_6_DETAIL, ""}
        ElseIf errorCode = "7020" Then
            ' 7020 gives ARC_TEST_7. 7021 and above fall through to OTHER_1, which does carry a
            ' step.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_7_DETAIL, ""}
        ElseIf errorCode = "7000" Then
            ' 7000 gives ARC_TEST_8, although it is the lowest arc test code. 7001 to 7006 appear
            ' in no branch and reach OTHER_1.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_ARC_TEST_8_DETAIL, ""}
        ElseIf errorCode = "-013" Then
            ' "-013" and "-333" are matched as text, including the minus sign and the leading
            ' zero. A form such as "-13" falls through to the general message. These two also
            ' return an empty step.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_FOOD_OPEN_DETAIL, ""}
        ElseIf errorCode = "-333" Then
            ' -333 is the last specific code. Any other text, such as "8000", "-334" or a padded
            ' code, reaches the Else and gets OTHER_1 with both a detail and a step.
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_LOSS_OVER_DETAIL, ""}

            'デフォルト
        Else
            '8000
            rtnMsg = New String() {My.Resources.Resources.OPERATION_MSG_ERR_T72C_OTHER_1_DETAIL, My.Resources.Resources.OPERATION_MSG_ERR_T72C_OTHER_1_STEP}

        End If

        '--------------------------------------------------
        pbLogWriter.writeDebug("error code:" & errorCode _
                        & ",return(0):" & rtnMsg(0) _
                        & ",return(1):" & rtnMsg(1))

        ' The matching branch builds a new array, so a caller may change it without affecting
        ' later calls. Before returning, the code, detail and step are written to the debug log on
        ' every call, including calls with unknown codes.
        Return rtnMsg

    End Function
End Class
