' Turns an error code reported by the connected fusion splicer into a pair of resource strings: a
' detail text and a step text. getCommandErrorMessage first asks the connection settings whether
' the splicer is multi-core. If it is, a numeric code is rewritten without leading zeros. The code
' then goes through one If/ElseIf chain, and the first matching test picks the resources. Because
' of that rewrite, the chain carries both zero-padded codes such as "0081" for other splicers and
' bare codes such as "81" for multi-core ones, often pointing at the same resources, and the
' chosen pair goes to the debug log before it is returned.
Option Strict Off
Option Explicit On

Imports DShowLib

Imports System.Security.Cryptography
Imports System.Net.Mail
Imports Ionic

Partial Public Class clsCommonLogic


    ''' <summary>
    ''' エラーコードを指定して対応メッセージを配列で返す
    ''' </summary>
    ''' <param name="errorCode">エラーコード</param>
    ''' <returns>対応メッセージ</returns>
    ''' <remarks></remarks>
    Public Function getCommandErrorMessage(ByVal errorCode As String) As String()
        '多芯の場合は、IPマイナス0なしに対応
        If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) AndAlso IsNumeric(errorCode) Then
            ' With Option Strict Off, the Integer from CInt is converted straight back into the
            ' String parameter, so this line only drops leading zeros and surrounding spaces:
            ' "0081" becomes "81" and " 1081 " becomes "1081". The rewrite happens only for
            ' multi-core splicers and only when IsNumeric accepts the text. A value beyond the
            ' Integer range makes CInt throw OverflowException, and a fractional value is rounded
            ' to a whole number. The parameter is ByVal, so the caller's string is not changed.
            errorCode = CInt(errorCode)
        End If
        ' Index 0 holds the detail text and index 1 the step text, so callers always get a
        ' two-element array whatever the code.
        Dim strRet(1) As String
        ' Both entries start empty, so a code that no branch matches returns two empty strings
        ' instead of Nothing entries; this includes Nothing or an empty string, which VB compares
        ' as an empty string.
        strRet(0) = ""
        strRet(1) = ""


        ' Branches are tested top to bottom and the first match wins, so moving a branch changes
        ' the result for any code listed in more than one test. Codes are compared as text, so
        ' "1081" and "01081" are different keys unless the multi-core rewrite above has already
        ' stripped the zero.
        If errorCode = "1081" Then
            '1081 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP00_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP00_1_STEP

        ElseIf errorCode = "1082" OrElse errorCode = "1083" OrElse errorCode = "1084" OrElse errorCode = "1085" Then
            '1082,1083,1084 or 1085
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP00_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP00_2_STEP

        ElseIf errorCode = "1086" Then
            '1086 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP00_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP00_3_STEP

        ElseIf errorCode = "1114" OrElse errorCode = "1111" OrElse errorCode = "1112" Then
            '1114, 1111 or 1112
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP01_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP01_1_STEP

        ElseIf errorCode = "1124" OrElse errorCode = "1121" OrElse errorCode = "1122" Then
            '1124, 1121 or 1122
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP01_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP01_2_STEP

        ElseIf errorCode = "1181" Then
            '1181 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP00_1_DETAIL
            ' 1181 reuses the same resource pair as 1081; it has no pair of its own.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP00_1_STEP

        ElseIf errorCode = "1201" OrElse errorCode = "1234" OrElse errorCode = "1231" OrElse errorCode = "1232" OrElse errorCode = "1268" OrElse errorCode = "1207" Then
            '1201, 1234, 1231, 1232, 1268 or 1207
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP02_1_DETAIL
            ' These six codes share the IP02_1 pair, and the parallel group below (1202, 1244,
            ' 1241, 1242, 1269 and 1208) uses IP02_2. The two 13xx groups that follow repeat the
            ' same layout with the IP03 resources.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP02_1_STEP

        ElseIf errorCode = "1202" OrElse errorCode = "1244" OrElse errorCode = "1241" OrElse errorCode = "1242" OrElse errorCode = "1269" OrElse errorCode = "1208" Then
            '1202, 1244, 1241, 1242, 1269 or 1208
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP02_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP02_2_STEP

        ElseIf errorCode = "1301" OrElse errorCode = "1314" OrElse errorCode = "1311" OrElse errorCode = "1312" OrElse errorCode = "1368" OrElse errorCode = "1307" Then
            '1301, 1314, 1311, 1312, 1368 or 1307
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP03_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP03_1_STEP

        ElseIf errorCode = "1302" OrElse errorCode = "1324" OrElse errorCode = "1321" OrElse errorCode = "1322" OrElse errorCode = "1369" OrElse errorCode = "1308" Then
            '1302, 1324, 1321, 1322, 1369 or 1308
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP03_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP03_2_STEP

        ElseIf errorCode = "1401" Then
            '1401 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_1_DETAIL
            ' Each of these 14xx codes has its own IP04 pair, numbered 1 to 14 in the order the
            ' branches appear and not by code value; for example, 1468 maps to IP04_11 and 1407 to
            ' IP04_13.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_1_STEP

        ElseIf errorCode = "1471" Then
            '1471 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_2_STEP

        ElseIf errorCode = "1472" Then
            '1472 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_3_STEP

        ElseIf errorCode = "1473" Then
            '1473 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_4_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_4_STEP

        ElseIf errorCode = "1476" Then
            '1476 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_5_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_5_STEP

        ElseIf errorCode = "1477" Then
            '1477 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_6_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_6_STEP

        ElseIf errorCode = "1478" Then
            '1478 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_7_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_7_STEP

        ElseIf errorCode = "1491" Then
            '1491 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_8_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_8_STEP

        ElseIf errorCode = "1492" Then
            '1492 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_9_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_9_STEP

        ElseIf errorCode = "1493" Then
            '1493 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_10_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_10_STEP

        ElseIf errorCode = "1468" Then
            '1468 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_11_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_11_STEP

        ElseIf errorCode = "1469" Then
            '1469 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_12_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_12_STEP

        ElseIf errorCode = "1407" Then
            '1407 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_13_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_13_STEP

        ElseIf errorCode = "1408" Then
            '1408 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP04_14_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP04_14_STEP

        ElseIf errorCode = "1501" OrElse errorCode = "1534" OrElse errorCode = "1531" OrElse errorCode = "1532" OrElse errorCode = "1504" OrElse errorCode = "1568" OrElse errorCode = "1507" Then
            '1501, 1534, 1531, 1532, 1504, 1568 or 1507
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL
            ' The 15xx, 16xx, 17xx and 18xx families all land on the same three IP15 pairs: the
            ' xx01 group on IP15_1, the xx02 group on IP15_2 and xx06 alone on IP15_3. Editing an
            ' IP15 text therefore changes the message for all four families, and a message for one
            ' family alone needs new resources.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_1_STEP

        ElseIf errorCode = "1502" OrElse errorCode = "1544" OrElse errorCode = "1541" OrElse errorCode = "1542" OrElse errorCode = "1505" OrElse errorCode = "1569" OrElse errorCode = "1508" Then
            '1502, 1544, 1541, 1542, 1505, 1569 or 1508
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_2_STEP

        ElseIf errorCode = "1506" Then
            '1506 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_3_STEP

        ElseIf errorCode = "1601" OrElse errorCode = "1634" OrElse errorCode = "1631" OrElse errorCode = "1632" OrElse errorCode = "1604" OrElse errorCode = "1668" OrElse errorCode = "1607" Then
            '1601, 1634, 1631, 1632, 1604, 1668 or 1607
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_1_STEP

        ElseIf errorCode = "1602" OrElse errorCode = "1644" OrElse errorCode = "1641" OrElse errorCode = "1642" OrElse errorCode = "1605" OrElse errorCode = "1669" OrElse errorCode = "1608" Then
            '1602, 1644, 1641, 1642, 1605, 1669 or 1608
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_2_STEP

        ElseIf errorCode = "1606" Then
            '1606 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_3_STEP

        ElseIf errorCode = "1701" OrElse errorCode = "1734" OrElse errorCode = "1731" OrElse errorCode = "1732" OrElse errorCode = "1704" OrElse errorCode = "1768" OrElse errorCode = "1707" Then
            '1701, 1734, 1731, 1732, 1704, 1768 or 1707
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_1_STEP

        ElseIf errorCode = "1702" OrElse errorCode = "1744" OrElse errorCode = "1741" OrElse errorCode = "1742" OrElse errorCode = "1705" OrElse errorCode = "1769" OrElse errorCode = "1708" Then
            '1702, 1744, 1741, 1742, 1705, 1769 or 1708
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_2_STEP

        ElseIf errorCode = "1706" Then
            '1706 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_3_STEP

        ElseIf errorCode = "1801" OrElse errorCode = "1834" OrElse errorCode = "1831" OrElse errorCode = "1832" OrElse errorCode = "1804" OrElse errorCode = "1868" OrElse errorCode = "1807" Then
            '1801, 1834, 1831, 1832, 1804, 1868 or 1807
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_1_STEP

        ElseIf errorCode = "1802" OrElse errorCode = "1844" OrElse errorCode = "1841" OrElse errorCode = "1842" OrElse errorCode = "1805" OrElse errorCode = "1869" OrElse errorCode = "1808" Then
            '1802, 1844, 1841, 1842, 1805, 1869 or 1808
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_2_STEP

        ElseIf errorCode = "1806" Then
            '1806
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP15_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP15_3_STEP

        ElseIf errorCode = "1901" OrElse errorCode = "1954" OrElse errorCode = "1964" OrElse errorCode = "1961" OrElse errorCode = "1962" OrElse errorCode = "1951" OrElse errorCode = "1952" _
            OrElse errorCode = "1904" OrElse errorCode = "1905" OrElse errorCode = "1906" OrElse errorCode = "1968" OrElse errorCode = "1969" OrElse errorCode = "1907" OrElse errorCode = "1908" OrElse errorCode = "1909" _
            OrElse errorCode = "1910" Then
            '1901,1954,1964,1961,1962,1951,1952, 1904,1905,1906,1968,1969,1907,1908,1909 or 1910
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP14_1_DETAIL
            ' Sixteen 19xx codes share IP14_1; each of the next three codes, 1996 to 1998, has its
            ' own IP14 detail and no step.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP14_1_STEP

        ElseIf errorCode = "1996" Then
            '1996 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP14_2_DETAIL
            ' This branch has no step resource, so index 1 is set to the empty string, which marks
            ' a code that has detail text only.
            strRet(1) = ""
        ElseIf errorCode = "1997" Then
            '1997 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP14_3_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "1998" Then
            '1998 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP14_4_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "2001" OrElse errorCode = "2054" OrElse errorCode = "2064" OrElse errorCode = "2061" OrElse errorCode = "2062" OrElse errorCode = "2051" OrElse errorCode = "2052" OrElse errorCode = "2004" OrElse errorCode = "2005" OrElse errorCode = "2006" OrElse errorCode = "2068" OrElse errorCode = "2069" OrElse errorCode = "2070" OrElse errorCode = "2007" OrElse errorCode = "2008" Then
            '2001, 2054, 2064, 2061, 2062, 2051, 2052, 2004, 2005, 2006, 2068, 2069, 2070, 2007 or 2008
            strRet(0) = My.Resources.OPERATION_MSG_ERR_IP07_1_DETAIL
            ' Fifteen 20xx codes share IP07_1. 2010 is handled far below with its own M_17 pair;
            ' the tests are exact string matches, so its position does not clash with this group.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_IP07_1_STEP

        ElseIf errorCode = "7016" Then
            '7016 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_1_DETAIL
            ' Each 70xx code maps to one AT01 detail in branch order, with 7016 to 7018 first,
            ' then 7007 to 7009, then 7019 and 7020; none of them carries a step text.
            strRet(1) = ""
        ElseIf errorCode = "7017" Then
            '7017 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_2_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "7018" Then
            '7018 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_3_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "7007" Then
            '7007 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_4_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "7008" Then
            '7008 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_5_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "7009" Then
            '7009 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_6_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "7019" Then
            '7019 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_7_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "7020" Then
            '7020 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AT01_8_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "931" Then
            '931 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_AF1_1_DETAIL
            ' 931 has no leading zero, so it matches the same way whether or not the multi-core
            ' rewrite ran.
            strRet(1) = ""
        ElseIf errorCode = "021" Then
            '021 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MM73_1_DETAIL
            ' A three-digit code with a leading zero, such as "021", reaches these MM73 branches
            ' only when the splicer is not multi-core. On a multi-core splicer the rewrite turns
            ' "021" into "21", which the M_3 branch further down matches instead; "022" and "024"
            ' likewise go to M_4 and M_8.
            strRet(1) = ""
        ElseIf errorCode = "022" Then
            '022 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MM73_2_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "024" Then
            '024 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MM73_3_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "0081" Then
            '0081 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_DETAIL
            ' The zero-padded codes from here to the 0114 group are reached only when the splicer
            ' is not reported as multi-core, because a multi-core numeric code has already lost
            ' its zeros. The bare-number copies starting at "81" handle the multi-core case.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_STEP
        ElseIf errorCode = "0082" OrElse errorCode = "0083" OrElse errorCode = "0084" OrElse errorCode = "0085" Then
            '0082,0083,0084 or 0085
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_STEP
        ElseIf errorCode = "0086" Then
            '0086 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_STEP

        ElseIf errorCode = "0091" OrElse errorCode = "0011" OrElse errorCode = "0012" OrElse errorCode = "0092" OrElse errorCode = "0021" OrElse errorCode = "0022" Then
            '0091, 0011, 0012, 0092, 0021 or 0022
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_DETAIL
            ' 0011 and 0012 appear both here and in the end-face group just below; this branch
            ' comes first, so it answers for those padded forms. On a multi-core splicer they
            ' arrive as "11" and "12" and reach the M_1 and M_2 branches instead.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_STEP

        ElseIf errorCode = "0001" OrElse errorCode = "0002" OrElse errorCode = "0003" OrElse errorCode = "0004" OrElse errorCode = "0005" OrElse errorCode = "0006" Then
            '0001,0002,0003,0004,0005 or 0006
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_STEP

        ElseIf errorCode = "0007" OrElse errorCode = "0008" OrElse errorCode = "0009" Then
            '0007,0008 or 0009
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_STEP

        ElseIf errorCode = "0010" OrElse errorCode = "0011" OrElse errorCode = "0012" Then
            '0010,0011 or 0012
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_STEP

        ElseIf errorCode = "0101" Then
            '0101
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_DETAIL
            ' From 0101 on, each inspection step has its own resource pair, except that 0106 and
            ' 0109 share the angle-inspection pair.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_STEP

        ElseIf errorCode = "0102" Then
            '0102
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_STEP

        ElseIf errorCode = "0103" Then
            '0103
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_STEP

        ElseIf errorCode = "0104" Then
            '0104
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_STEP

        ElseIf errorCode = "0105" Then
            '0105
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_STEP
        ElseIf errorCode = "0106" OrElse errorCode = "0109" Then
            '0106 or 0109
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_STEP
        ElseIf errorCode = "0112" Then
            '0112
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_STEP
        ElseIf errorCode = "0113" Then
            '0113
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_STEP
        ElseIf errorCode = "0114" OrElse errorCode = "0115" OrElse errorCode = "0116" OrElse _
               errorCode = "0117" OrElse errorCode = "0118" Then
            '0114,0115,0116,0117 or 0118
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_DETAIL
            ' The padded connection-inspection group stops at 0118, while its bare-number
            ' counterpart further down also covers 119 and 121 to 132.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_STEP

        ElseIf errorCode = "81" Then
            '0081 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_DETAIL
            ' This block repeats the padded block above without the zeros, so "81" gives the same
            ' resources as "0081", and a multi-core splicer that reports 0081 still gets the first
            ' brightness-check pair. A splicer that is not multi-core and sends "81" lands here
            ' too, because it already matches without any rewrite.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_STEP
        ElseIf errorCode = "82" OrElse errorCode = "83" OrElse errorCode = "84" OrElse errorCode = "85" Then
            '0082,0083,0084 or 0085
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_STEP
        ElseIf errorCode = "86" Then
            '0086 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_STEP
        ElseIf errorCode = "91" OrElse errorCode = "92" Then
            '0091 or 0092
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_DETAIL
            ' Only 91 and 92 from the padded fiber-insert group are repeated here; the bare 11,
            ' 12, 21 and 22 have their own M_ branches below. For a multi-core splicer, therefore,
            ' 0011 shows the M_1 text and not the fiber-insert text.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_STEP

        ElseIf errorCode = "1" OrElse errorCode = "2" OrElse errorCode = "3" OrElse errorCode = "4" OrElse errorCode = "5" OrElse errorCode = "6" Then
            '0001,0002,0003,0004,0005 or 0006
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_STEP

        ElseIf errorCode = "7" OrElse errorCode = "8" OrElse errorCode = "9" Then
            '0007,0008 or 0009
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_STEP

        ElseIf errorCode = "30" OrElse errorCode = "31" OrElse errorCode = "32" OrElse errorCode = "13" OrElse errorCode = "33" OrElse errorCode = "10" Then
            '0030,0031,0032,0013,0033 or 0010
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_DETAIL
            ' The bare end-face group has a different code list from the padded one: it adds 30 to
            ' 33 and 13 and keeps 10, while 11 and 12 fall through to M_1 and M_2.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_STEP

        ElseIf errorCode = "101" Then
            '0101
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_STEP

        ElseIf errorCode = "102" Then
            '0102
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_STEP

        ElseIf errorCode = "103" Then
            '0103
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_STEP

        ElseIf errorCode = "104" Then
            '0104
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_STEP

        ElseIf errorCode = "105" Then
            '0105
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_STEP
        ElseIf errorCode = "106" OrElse errorCode = "109" Then
            '0106 or 0109
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_STEP

        ElseIf errorCode = "112" Then
            '0112
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_STEP
        ElseIf errorCode = "113" Then
            '0113
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_STEP
        ElseIf errorCode = "114" OrElse errorCode = "115" OrElse errorCode = "116" OrElse _
                errorCode = "117" OrElse errorCode = "118" OrElse errorCode = "119" OrElse errorCode = "121" OrElse _
               errorCode = "122" OrElse errorCode = "123" OrElse errorCode = "124" OrElse errorCode = "125" OrElse _
               errorCode = "126" OrElse errorCode = "127" OrElse errorCode = "128" OrElse errorCode = "129" OrElse _
               errorCode = "130" OrElse errorCode = "131" OrElse errorCode = "132" Then
            '114-119 or 121-132
            strRet(0) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_DETAIL
            ' Example: a multi-core splicer that reports "0125" has it rewritten to "125", which
            ' lands here. The same text from another splicer matches no branch and returns two
            ' empty strings.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_STEP

        ElseIf errorCode = "11" Then
            '0011 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_1_DETAIL
            ' The M_ branches give detail text only, except M_17 and M_18, which also have steps.
            ' Several of them, such as 11 and 21, are the multi-core forms of padded codes like
            ' 0011 and 0021, which other splicers map to different resources above.
            strRet(1) = ""
        ElseIf errorCode = "12" Then
            '0012 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_2_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "21" Then
            '0021 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_3_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "22" Then
            '0022 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_4_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "41" Then
            '0041 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_5_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "42" Then
            '0042 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_6_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "14" Then
            '0014 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_7_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "24" Then
            '0024 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_8_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "574" Then
            '0574 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_9_DETAIL
            ' 574 sits between 24 and 34 because the M_ resources are numbered in branch order,
            ' not by code value.
            strRet(1) = ""
        ElseIf errorCode = "34" Then
            '0034 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_10_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "44" Then
            '0044 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_11_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "564" Then
            '0564 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_12_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "561" Then
            '0561 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_13_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "562" Then
            '0562 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_14_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "571" Then
            '0571 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_15_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "572" Then
            '0572 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_16_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "2010" Then
            '2010 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_17_DETAIL
            ' 2010 is one of the few codes after the multi-core blocks that also has a step text.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_M_17_STEP
        ElseIf errorCode = "87" Then
            '087 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_M_18_DETAIL
            ' Only the bare form "87" is tested, so a padded "0087" from a splicer that is not
            ' multi-core matches nothing and returns two empty strings. On a multi-core splicer,
            ' the rewrite turns "0087" into "87", which matches here.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_M_18_STEP
        ElseIf errorCode = "2100" Then
            '2100
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_1_DETAIL
            ' The 21xx and 22xx codes map to OTHER pairs in branch order: 2100, 2101, 2201 and
            ' 2202 have steps, while 2109, 2121, 2122 and 2124 have detail only.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_OTHER_1_STEP
        ElseIf errorCode = "2101" Then
            '2101
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_2_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_OTHER_2_STEP
        ElseIf errorCode = "2109" Then
            '2109 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_3_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "2121" Then
            '2121 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_4_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "2122" Then
            '2122 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_5_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "2124" Then
            '2124 -
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_6_DETAIL
            strRet(1) = ""
        ElseIf errorCode = "2201" Then
            '2201
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_7_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_OTHER_7_STEP
        ElseIf errorCode = "2202" Then
            '2202
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_8_DETAIL
            strRet(1) = My.Resources.OPERATION_MSG_ERR_OTHER_8_STEP
        ElseIf errorCode = "581" OrElse errorCode = "582" OrElse errorCode = "583" OrElse errorCode = "584" OrElse errorCode = "585" OrElse errorCode = "586" OrElse errorCode = "587" Then
            '581-587
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_9_DETAIL
            ' Seven consecutive codes, 581 to 587, share OTHER_9. A new code next to this run
            ' needs its own OrElse test, because the chain matches exact strings and not numeric
            ' ranges.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_OTHER_9_STEP

        ElseIf errorCode = "701" OrElse errorCode = "702" OrElse errorCode = "703" OrElse errorCode = "704" OrElse errorCode = "705" OrElse errorCode = "706" Then
            '701-706
            strRet(0) = My.Resources.OPERATION_MSG_ERR_OTHER_10_DETAIL
            ' This is the last branch: a code that none of the branches matched keeps the two
            ' empty strings set at the start, and they are logged as such below.
            strRet(1) = My.Resources.OPERATION_MSG_ERR_OTHER_10_STEP
        End If


        '要件により処理コメント出力のフォーマット、内容を変更
        pbLogWriter.writeDebug("error code:" & errorCode & ",return(0):" & strRet(0) & ",return(1):" & strRet(1))

        ' Assigning to the function name returns the array. The debug line above records the code
        ' after any multi-core rewrite, so a logged "81" may have arrived as "0081".
        getCommandErrorMessage = strRet

    End Function




End Class
