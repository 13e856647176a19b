' Maps a command error code, given as text, to a two-element array whose slot 0 holds a detail
' message and slot 1 a step message, both read from the project's string resources. The mapping is
' one If/ElseIf chain over exact string values grouped by process, so the first branch listing the
' code decides the result and later branches never see it. Many codes share one message pair, and
' several processes reuse another process's resources. The multicore codes are listed both
' zero-padded to four characters and unpadded. Every call writes the code and both returned texts
' to the debug log before returning.
Option Strict Off
Option Explicit On

Imports remoteCtrl
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports common
Imports Microsoft.Win32

Partial Public Class clsCommonLogic

    ''' <summary>
    ''' Get error message.
    ''' </summary>
    ''' <returns>String array(0:Error detail 1:Error step)</returns>
    ''' <remarks></remarks>
    Public Function getCommandErrorMessage_old(ByVal errorCode As String) As String()
        'Define error list
        Dim errorList As String() = New String(1) {}
        ' Both slots start as empty strings, so a code that matches no branch below comes back as
        ' a two-element array of empty texts, never as Nothing, and callers can always read index
        ' 0 and 1. This covers an empty code and a Nothing code too, since VB string equality
        ' treats Nothing as an empty string and no branch lists "".
        errorList(0) = ""                                       'Error detail
        ' Index 1 is the step text; the auto-focus and core-diameter branches further down also
        ' set it to an empty string even when they find a detail, so an empty step does not by
        ' itself mean the code was unknown.
        errorList(1) = ""                                       'Error step

        '-------------------------------
        'Approach control(10xx)
        '-------------------------------
        If errorCode = "1081" Then
            ' Each matching branch builds a new two-element array and fills both slots, replacing
            ' the default one. Because the chain is If/ElseIf, the first branch whose list holds
            ' the code wins and the rest are skipped. Matching is whole-string equality, so "1081"
            ' stops here while "01081" or "1081 " with a trailing space matches nothing and
            ' returns the empty pair.
            errorList = New String(1) {}
            ' Resource properties are read at call time, so the returned text follows whatever
            ' culture the resource class resolves for that lookup.
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP00_1_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP00_1_STEP             'Error step

        ElseIf errorCode = "1082" Or
               errorCode = "1083" Or
               errorCode = "1084" Or
               errorCode = "1085" Then
            ' Four approach-control codes, "1082" through "1085", share one message pair. For
            ' example, "1084" fails the "1081" test above, matches here and returns the IP00_2
            ' texts.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP00_2_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP00_2_STEP             'Error step

        ElseIf errorCode = "1086" Then
            ' "1086" has its own pair; codes in the 10xx range not listed in these three branches,
            ' such as "1087", fall through the whole chain to the empty default.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP00_3_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP00_3_STEP             'Error step

            '-------------------------------
            'fiber set process(11xx) 
            '-------------------------------
        ElseIf errorCode = "1114" Or
               errorCode = "1111" Or
               errorCode = "1112" Then
            ' The fiber-set codes are listed in the order "1114", "1111", "1112"; the order inside
            ' one Or list has no effect on the result, since any single match selects the branch.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP01_1_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP01_1_STEP             'Error step

        ElseIf errorCode = "1124" Or
               errorCode = "1121" Or
               errorCode = "1122" Then
            ' Mirrors the previous branch with the 112x codes; "1121", "1122" and "1124" all
            ' return the IP01_2 pair, while "1123" is not listed and falls through to the empty
            ' default.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP01_2_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP01_2_STEP             'Error step

            '-------------------------------
            'Electrode cleaning process(12xx)
            '-------------------------------
        ElseIf errorCode = "1201" Or
               errorCode = "1234" Or
               errorCode = "1231" Or
               errorCode = "1232" Or
               errorCode = "1268" Or
               errorCode = "1207" Then
            ' Six electrode-cleaning codes share the IP02_1 pair. The list mixes the 120x, 123x
            ' and 126x groups, so "1207" and "1268" give the same texts as "1201".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP02_1_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP02_1_STEP             'Error step

        ElseIf errorCode = "1202" Or
               errorCode = "1244" Or
               errorCode = "1241" Or
               errorCode = "1242" Or
               errorCode = "1269" Or
               errorCode = "1208" Then
            ' Counterpart of the branch above, taking the 120x, 124x and 126x codes that end in 2,
            ' 4, 1, 9 or 8 as listed; for example "1244" returns the IP02_2 pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP02_2_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP02_2_STEP             'Error step

            '-------------------------------
            'Tension test(13xx)
            '-------------------------------
        ElseIf errorCode = "1301" Or
               errorCode = "1314" Or
               errorCode = "1311" Or
               errorCode = "1312" Or
               errorCode = "1368" Or
               errorCode = "1307" Then
            ' Tension-test codes follow the same pattern as electrode cleaning: six codes, here
            ' "1301", "1314", "1311", "1312", "1368" and "1307", share the IP03_1 pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP03_1_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP03_1_STEP             'Error step

        ElseIf errorCode = "1302" Or
               errorCode = "1324" Or
               errorCode = "1321" Or
               errorCode = "1322" Or
               errorCode = "1369" Or
               errorCode = "1308" Then
            ' The second tension-test group uses the 132x codes where the cleaning group used
            ' 124x; "1324" returns the IP03_2 pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP03_2_DETAIL           'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP03_2_STEP             'Error step

            '-------------------------------
            'Alignment process(14xx)
            '-------------------------------
        ElseIf errorCode = "1401" Then
            ' In the alignment range every code gets its own message pair, numbered IP04_1 to
            ' IP04_14 in the order the branches appear, not in numeric order of the codes.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_1_STEP          'Error step

        ElseIf errorCode = "1471" Then
            ' "1471" maps to the second alignment pair; the 147x codes run on from here through
            ' "1478", skipping "1474" and "1475".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_2_STEP          'Error step

        ElseIf errorCode = "1472" Then
            ' "1472" maps to IP04_3.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_3_STEP          'Error step

        ElseIf errorCode = "1473" Then
            ' "1473" maps to IP04_4.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_4_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_4_STEP          'Error step

        ElseIf errorCode = "1476" Then
            ' "1476" maps to IP04_5; "1474" and "1475" have no branch of their own anywhere in the
            ' chain, so they return the empty pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_5_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_5_STEP          'Error step

        ElseIf errorCode = "1477" Then
            ' "1477" maps to IP04_6.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_6_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_6_STEP          'Error step

        ElseIf errorCode = "1478" Then
            ' "1478" maps to IP04_7.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_7_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_7_STEP          'Error step

        ElseIf errorCode = "1491" Then
            ' The 149x codes continue the numbering: "1491" maps to IP04_8.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_8_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_8_STEP          'Error step

        ElseIf errorCode = "1492" Then
            ' "1492" maps to IP04_9.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_9_DETAIL         'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_9_STEP           'Error step

        ElseIf errorCode = "1493" Then
            ' "1493" maps to IP04_10.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_10_DETAIL      'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_10_STEP        'Error step

        ElseIf errorCode = "1468" Then
            ' "1468" comes after the 149x codes in the chain and maps to IP04_11, so resource
            ' numbers cannot be derived from the code value.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_11_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_11_STEP          'Error step

        ElseIf errorCode = "1469" Then
            ' "1469" maps to IP04_12.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_12_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_12_STEP          'Error step

        ElseIf errorCode = "1407" Then
            ' "1407" maps to IP04_13.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_13_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_13_STEP          'Error step

        ElseIf errorCode = "1408" Then
            ' "1408" maps to IP04_14, the last alignment pair; the next branches start the 15xx
            ' range.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_14_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP04_14_STEP          'Error step

            '-------------------------------
            'Deflection electrode check(15xx)
            '-------------------------------
        ElseIf errorCode = "1501" Or
               errorCode = "1534" Or
               errorCode = "1531" Or
               errorCode = "1532" Or
               errorCode = "1504" Or
               errorCode = "1568" Or
               errorCode = "1507" Then
            ' Seven deflection-electrode codes share the IP15_1 pair. The 16xx, 17xx and 18xx
            ' branches below also return IP15_1, so changing the text of these resources changes
            ' the messages of all four processes at once.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_STEP          'Error step

        ElseIf errorCode = "1502" Or
               errorCode = "1544" Or
               errorCode = "1541" Or
               errorCode = "1542" Or
               errorCode = "1505" Or
               errorCode = "1569" Or
               errorCode = "1508" Then
            ' Second IP15 group: the codes ending in 2, 4, 1, 2, 5, 9 and 8 as listed, for example
            ' "1544" or "1505", return the IP15_2 pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_STEP          'Error step

        ElseIf errorCode = "1506" Then
            ' "1506" alone returns IP15_3; the same single-code pattern repeats as "1606", "1706"
            ' and "1806" further down.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_STEP          'Error step

            '-------------------------------
            'Adjustment point setting(16xx)
            '-------------------------------
        ElseIf errorCode = "1601" Or
               errorCode = "1634" Or
               errorCode = "1631" Or
               errorCode = "1632" Or
               errorCode = "1604" Or
               errorCode = "1668" Or
               errorCode = "1607" Then
            ' Adjustment-point codes reuse the 15xx message set: the 16xx codes in the same
            ' positions as the first 15xx group return IP15_1. For example "1634" gives exactly
            ' the same array contents as "1534".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_STEP          'Error step

        ElseIf errorCode = "1602" Or
               errorCode = "1644" Or
               errorCode = "1641" Or
               errorCode = "1642" Or
               errorCode = "1605" Or
               errorCode = "1669" Or
               errorCode = "1608" Then
            ' Maps the second 16xx group to IP15_2, matching the 15xx layout code for code, so
            ' "1669" returns the same texts as "1569".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_STEP          'Error step

        ElseIf errorCode = "1606" Then
            ' "1606" returns IP15_3, the same texts as "1506".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_STEP          'Error step

            '-------------------------------
            'Connection check(17xx)
            '-------------------------------
        ElseIf errorCode = "1701" Or
               errorCode = "1734" Or
               errorCode = "1731" Or
               errorCode = "1732" Or
               errorCode = "1704" Or
               errorCode = "1768" Or
               errorCode = "1707" Then
            ' Connection-check codes again reuse the IP15 set, with the seven 17xx codes in the
            ' first group returning IP15_1.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_STEP          'Error step

        ElseIf errorCode = "1702" Or
               errorCode = "1744" Or
               errorCode = "1741" Or
               errorCode = "1742" Or
               errorCode = "1705" Or
               errorCode = "1769" Or
               errorCode = "1708" Then
            ' The second 17xx group returns IP15_2; for example "1742" gives the same pair as
            ' "1542" and "1642".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_STEP          'Error step

        ElseIf errorCode = "1706" Then
            ' "1706" returns IP15_3.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_STEP          'Error step

            '-------------------------------
            'fusion connection(18xx)
            '-------------------------------
        ElseIf errorCode = "1801" Or
               errorCode = "1834" Or
               errorCode = "1831" Or
               errorCode = "1832" Or
               errorCode = "1804" Or
               errorCode = "1868" Or
               errorCode = "1807" Then
            ' Fusion-connection codes follow the same scheme; the seven 18xx codes of the first
            ' group return IP15_1.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_1_STEP          'Error step

        ElseIf errorCode = "1802" Or
               errorCode = "1844" Or
               errorCode = "1841" Or
               errorCode = "1842" Or
               errorCode = "1805" Or
               errorCode = "1869" Or
               errorCode = "1808" Then
            ' The second 18xx group returns IP15_2.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_2_STEP          'Error step

        ElseIf errorCode = "1806" Then
            ' "1806" returns IP15_3, closing the four processes that share the IP15 messages.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP15_3_STEP          'Error step

            '-------------------------------
            'Connection check deflection(19xx)
            '-------------------------------
        ElseIf errorCode = "1901" Or
               errorCode = "1954" Or
               errorCode = "1964" Or
               errorCode = "1961" Or
               errorCode = "1962" Or
               errorCode = "1951" Or
               errorCode = "1952" Or
               errorCode = "1904" Or
               errorCode = "1905" Or
               errorCode = "1906" Or
               errorCode = "1968" Or
               errorCode = "1969" Or
               errorCode = "1907" Or
               errorCode = "1908" _
        Or errorCode = "1909" Then
            ' Fifteen deflection connection-check codes, including both the 195x and 196x groups
            ' and "1909" on the continued line, all collapse to the single IP14_1 pair, so the
            ' returned text does not tell these codes apart; only the logged code does.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP14_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP14_1_STEP          'Error step

            '-------------------------------
            'Fiber empty preceding and following check(20xx)
            '-------------------------------
        ElseIf errorCode = "2001" Or
               errorCode = "2054" Or
               errorCode = "2064" Or
               errorCode = "2061" Or
               errorCode = "2062" Or
               errorCode = "2051" Or
               errorCode = "2052" Or
               errorCode = "2004" Or
               errorCode = "2005" Or
               errorCode = "2006" Or
               errorCode = "2068" Or
               errorCode = "2069" Or
               errorCode = "2007" Or
               errorCode = "2008" Then
            ' The fiber check before and after uses the same pattern with the 20xx codes, fourteen
            ' in all, returning the IP07_1 pair; only the codes written in this list match.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_IP07_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_IP07_1_STEP          'Error step

            '-------------------------------
            'Auto-Focus(70xx)
            '-------------------------------
        ElseIf errorCode = "7016" Then       'Target position detection
            ' Auto-focus codes return a detail text only; slot 1 is set to an empty string, so a
            ' caller showing the step sees nothing for these codes.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_1_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7017" Then
            ' "7017" maps to AT01_2 with an empty step.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_2_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7018" Then
            ' "7018" maps to AT01_3 with an empty step.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_3_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7007" Then
            ' "7007" comes after "7016" to "7018" in the chain but maps to AT01_4; as in the
            ' alignment range, the resource number follows branch order.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_4_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7008" Then
            ' "7008" maps to AT01_5 with an empty step.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_5_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7009" Then
            ' "7009" maps to AT01_6 with an empty step.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_6_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7019" Then
            ' "7019" maps to AT01_7 with an empty step.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_7_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "7020" Then
            ' "7020" maps to AT01_8 with an empty step.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AT01_8_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "931" Then
            ' "931" is a three-character code placed under the auto-focus heading and returns the
            ' AF1_1 detail with an empty step; "0931" would not match it.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_AF1_1_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

            '-------------------------------
            'Microlens Core Diameter Measurement(021,022,024)
            '-------------------------------
        ElseIf errorCode = "021" Then
            ' The core-diameter codes are three characters with one leading zero. "021" is a
            ' different string from "0021" and "21", which both go to the fiber-insert pair below,
            ' so the same number with different padding gives different messages.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MM73_1_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "022" Then
            ' "022" maps to MM73_2 with an empty step, while "0022" and "22" return the
            ' fiber-insert pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MM73_2_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

        ElseIf errorCode = "024" Then
            ' "024" maps to MM73_3 with an empty step; no other branch lists "0024" or "24", so
            ' those return the empty pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MM73_3_DETAIL        'Error detail
            errorList(1) = ""                                   'Error step

            '-------------------------------
            'MULTICORE_BRIGHTNESS_CHECK
            '-------------------------------
        ElseIf errorCode = "0081" Then
            ' Multicore codes are first listed zero-padded to four characters; the unpadded forms
            ' are listed again near the end and map to the same resources, so "0081" and "81"
            ' return identical arrays.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_STEP

        ElseIf errorCode = "0082" Or
               errorCode = "0083" Or
               errorCode = "0084" Or
               errorCode = "0085" Then
            ' Four padded brightness codes, "0082" to "0085", share the second brightness pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_STEP

        ElseIf errorCode = "0086" Then
            ' "0086" returns the third brightness pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_STEP

            '-------------------------------
            'MULTICORE_FIBER_INSERT
            '-------------------------------
        ElseIf errorCode = "0091" Or
               errorCode = "0011" Or
               errorCode = "0012" Or
               errorCode = "0092" Or
               errorCode = "0021" Or
               errorCode = "0022" Then
            ' Six padded codes return the fiber-insert pair. "0011" and "0012" appear here and
            ' again in the end-face list below; since the chain stops at the first match, those
            ' two codes always return the fiber-insert texts.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_STEP

            '-------------------------------
            'MULTICORE_SEARCH_OUTSIDE_DIAMETER
            '-------------------------------
        ElseIf errorCode = "0001" Or
               errorCode = "0002" Or
               errorCode = "0003" Or
               errorCode = "0004" Or
               errorCode = "0005" _
            Or errorCode = "0006" Then
            ' The padded codes "0001" to "0006" return the first outside-diameter pair; the last
            ' test sits on a continued line after the underscore.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_STEP

        ElseIf errorCode = "0007" Or
                errorCode = "0008" Or
                errorCode = "0009" Then
            ' "0007" to "0009" return the second outside-diameter pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_STEP

            '-------------------------------
            'MULTICORE_SEARCH_END_FACE
            '-------------------------------
        ElseIf errorCode = "0010" Or
               errorCode = "0011" Or
               errorCode = "0012" Then
            ' Of the three codes listed, "0011" and "0012" are caught by the fiber-insert branch
            ' above, so in practice only "0010" returns the end-face pair from here.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_STEP

            '-------------------------------
            'MULTICORE_SET_V_GROOVE
            '-------------------------------
        ElseIf errorCode = "0101" Then
            ' Each of the padded 01xx codes from "0101" to "0105" has its own single-code branch
            ' and message pair; "0101" returns the V-groove pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_STEP

            '-------------------------------
            'MULTICORE_PROJECTION_INSPECTION
            '-------------------------------
        ElseIf errorCode = "0102" Then
            ' "0102" returns the projection-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_RAGGED_INSPECTION
            '-------------------------------
        ElseIf errorCode = "0103" Then
            ' "0103" returns the ragged-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_INTERVAL_INSPECTION
            '-------------------------------
        ElseIf errorCode = "0104" Then
            ' "0104" returns the interval-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_CRACK_INSPECTION
            '-------------------------------
        ElseIf errorCode = "0105" Then
            ' "0105" returns the crack-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_ANGLE_INSPECTION
            '-------------------------------
        ElseIf errorCode = "0106" Or
               errorCode = "0109" Then
            ' "0106" and "0109" share the angle-inspection pair; "0107", "0108", "0110" and "0111"
            ' are not listed anywhere and return the empty pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_AXIS_DEVIATION_INSPECTION_1
            '-------------------------------
        ElseIf errorCode = "0112" Then
            ' "0112" returns the first axis-deviation pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_AXIS_DEVIATION_INSPECTION_2
            '-------------------------------
        ElseIf errorCode = "0113" Then
            ' "0113" returns the second axis-deviation pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_STEP

            '-------------------------------
            'MULTICORE_CONNECTION_INSPECTION
            '-------------------------------
        ElseIf errorCode = "0114" Or
               errorCode = "0115" Or
               errorCode = "0116" Or
               errorCode = "0117" Or
               errorCode = "0118" Then
            ' "0114" to "0118" share the connection-inspection pair; this closes the padded
            ' multicore codes.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_BRIGHTNESS_CHECK
            '-------------------------------
        ElseIf errorCode = "81" Then
            ' The unpadded multicore codes start here and repeat the padded mapping, so a code
            ' such as "81" resolves the same as "0081". They are matched only after every process
            ' branch above has failed.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_STEP

        ElseIf errorCode = "82" Or
               errorCode = "83" Or
               errorCode = "84" Or
               errorCode = "85" Then
            ' "82" to "85" return the second brightness pair, the same as "0082" to "0085".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_STEP

        ElseIf errorCode = "86" Then
            ' "86" returns the third brightness pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_STEP

            '-------------------------------
            'MULTICORE_FIBER_INSERT
            '-------------------------------
        ElseIf errorCode = "91" Or
               errorCode = "11" Or
               errorCode = "12" Or
               errorCode = "92" Or
               errorCode = "21" Or
               errorCode = "22" Then
            ' Unpadded fiber-insert codes. "21" and "22" are listed here, while the
            ' three-character "021" and "022" went to the core-diameter branches above.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_STEP

            '-------------------------------
            'MULTICORE_SEARCH_OUTSIDE_DIAMETER
            '-------------------------------
        ElseIf errorCode = "1" Or
               errorCode = "2" Or
               errorCode = "3" Or
               errorCode = "4" Or
               errorCode = "5" Or
               errorCode = "6" Then
            ' "1" to "6" return the first outside-diameter pair. None of the single digits
            ' collides with the four-digit process codes, because matching compares whole strings.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_STEP

        ElseIf errorCode = "7" Or
                errorCode = "8" Or
                errorCode = "9" Then
            ' "7" to "9" return the second outside-diameter pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_STEP

            '-------------------------------
            'MULTICORE_SEARCH_END_FACE
            '-------------------------------
        ElseIf errorCode = "30" Or
               errorCode = "31" Or
               errorCode = "32" Then
            ' The unpadded end-face codes are "30" to "32", not "10" to "12", so they do not
            ' overlap the unpadded fiber-insert list; "10" matches nothing and returns the empty
            ' pair, unlike the padded "0010".
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_STEP

            '-------------------------------
            'MULTICORE_SET_V_GROOVE
            '-------------------------------
        ElseIf errorCode = "101" Then
            ' The unpadded three-digit "101" to "105" each map to a single pair, as their padded
            ' counterparts do; "101" returns the V-groove pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_STEP

            '-------------------------------
            'MULTICORE_PROJECTION_INSPECTION
            '-------------------------------
        ElseIf errorCode = "102" Then
            ' "102" returns the projection-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_RAGGED_INSPECTION
            '-------------------------------
        ElseIf errorCode = "103" Then
            ' "103" returns the ragged-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_INTERVAL_INSPECTION
            '-------------------------------
        ElseIf errorCode = "104" Then
            ' "104" returns the interval-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_CRACK_INSPECTION
            '-------------------------------
        ElseIf errorCode = "105" Then
            ' "105" returns the crack-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_ANGLE_INSPECTION
            '-------------------------------
        ElseIf errorCode = "106" Or
               errorCode = "109" Then
            ' "106" and "109" share the angle-inspection pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_AXIS_DEVIATION_INSPECTION_1
            '-------------------------------
        ElseIf errorCode = "112" Then
            ' "112" returns the first axis-deviation pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_STEP

            '-------------------------------
            'MULTICORE_AXIS_DEVIATION_INSPECTION_2
            '-------------------------------
        ElseIf errorCode = "113" Then
            ' "113" returns the second axis-deviation pair.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_STEP

            '-------------------------------
            'MULTICORE_CONNECTION_INSPECTION
            '-------------------------------
        ElseIf errorCode = "114" Or
               errorCode = "115" Or
               errorCode = "116" Or
               errorCode = "117" Or
               errorCode = "118" Then
            ' Last branch: "114" to "118" share the connection-inspection pair; any code not
            ' matched by this point keeps the two empty strings from the start of the method.
            errorList = New String(1) {}
            errorList(0) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_DETAIL        'Error detail
            errorList(1) = My.Resources.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_STEP

        End If

        'LogWrite
        pbLogWriter.writeDebug("error code:" & errorCode & ",return(0):" & errorList(0) & ",return(1):" & errorList(1))

        ' The debug line above runs for matched and unmatched codes alike, so an entry with empty
        ' return texts marks a code this chain does not list. The array returned is the one built
        ' in this call, so a caller that changes its slots does not affect later calls.
        Return errorList
    End Function

End Class
