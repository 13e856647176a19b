' Turns an error code reported for a T72M fusion splicer into a two-element string array for
' display: element 0 is a detail message and element 1 is a step message, both read from the
' application resources. When the connected splicer is a multi-core type, numeric codes are first
' normalized through an integer round-trip, so zero-padded forms match the unpadded case labels. A
' single Select Case then picks the resource pair. Codes it does not list get the same pair as
' code "-1". Each call writes the final code and both returned strings to the debug log.
Imports UsbInfoLib
Imports common
Imports DShowLib
Imports MainteApp.clsInstrument

Partial Public Class clsCommonLogic

    ''' <summary>
    ''' T72M用のエラーコードによりエラーメッセージを取得を処理します
    ''' </summary>
    ''' <param name="errorCode">エラーコード</param>
    Public Function getCommandErrorMessage_t72m(ByVal errorCode As String) As String()
        ' AndAlso evaluates the splicer-type check first, so the connected-splicer settings are
        ' read on every call, even for non-numeric codes. Normalization happens only when both
        ' conditions hold. For any other splicer type the raw string is matched as given, so
        ' "0081" would fall through to Case Else.
        If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) AndAlso IsNumeric(errorCode) Then
            ' The CInt/CStr round-trip drops leading zeros and sign padding, for example "021"
            ' becomes "21" and "-013" becomes "-13". CInt rounds a value with a fraction to an
            ' integer, and it throws OverflowException for a numeric string outside the Integer
            ' range.
            errorCode = CStr(CInt(errorCode))
        End If
        ' Every branch below, Case Else included, assigns result, so this initial pair is always
        ' replaced before it is logged and returned.
        Dim result As String() = {"", ""}

        ' Labels are compared as exact strings. Codes that share one resource pair are listed
        ' together in a single Case. When no normalization took place, a value such as "81 " or
        ' "+81" matches no label.
        Select Case errorCode
            ' The four-digit 108x codes are listed beside their two-digit counterparts because
            ' normalization does not strip the leading "10". Without "1081" here, that code would
            ' reach Case Else.
            Case "81", "1081"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1_STEP}
            ' Four adjacent codes, together with their 108x forms, all map to the same second
            ' brightness-check message pair.
            Case "82", "83", "84", "85", "1082", "1083", "1084", "1085"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_2_STEP}
            Case "86", "1086"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_3_STEP}
            ' Codes 91 and 92 select the first and second fiber-insert pairs. Code "-1" below
            ' selects the third.
            Case "91"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_1_STEP}
            Case "92"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_2_STEP}
            ' This pair is also the Case Else result, so an unknown code cannot be told apart from
            ' "-1" by the returned text alone.
            Case "-1"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_STEP}
            ' Single-digit codes 1 through 9 map one-to-one onto outside-diameter search pairs 1
            ' through 9.
            Case "1"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_1_STEP}
            Case "2"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_2_STEP}
            Case "3"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_3_STEP}
            Case "4"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_4_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_4_STEP}
            Case "5"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_5_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_5_STEP}
            Case "6"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_6_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_6_STEP}
            Case "7"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_7_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_7_STEP}
            Case "8"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_8_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_8_STEP}
            Case "9"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_9_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_9_STEP}
            ' Codes 30 and 31 select end-face pairs 1 and 2. Codes 32 and 33 share pair 3.
            Case "30"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_1_STEP}
            Case "31"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_2_STEP}
            Case "32", "33"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_3_STEP}
            ' The codes from 101 to 118 each select a distinct inspection pair. The gaps at 107,
            ' 108, 110 and 111 fall to Case Else.
            Case "101"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SET_V_GROOVE_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_SET_V_GROOVE_1_STEP}
            Case "102"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PROJECTION_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PROJECTION_INSPECTION_1_STEP}
            Case "103"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_RAGGED_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_RAGGED_INSPECTION_1_STEP}
            Case "104"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_INTERVAL_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_INTERVAL_INSPECTION_1_STEP}
            Case "105"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CRACK_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CRACK_INSPECTION_1_STEP}
            Case "106"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_ANGLE_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_ANGLE_INSPECTION_1_STEP}
            Case "109"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PERMISSION_LIP_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PERMISSION_LIP_1_STEP}
            Case "112"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_1_STEP}
            Case "113"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_2_STEP}
            Case "114"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_1_STEP}
            Case "115"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_2_STEP}
            Case "116"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_3_STEP}
            Case "117"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_4_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_4_STEP}
            Case "118"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_5_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_5_STEP}
            ' Codes 121 to 123 use matching detail and step numbers 6 to 8. The codes after them
            ' reuse these three step resources with their own detail resources.
            Case "121"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_STEP}
            Case "122"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_STEP}
            Case "123"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_STEP}
            ' For code 124 the detail and step indexes differ: detail 9 is paired with step 6, and
            ' 125 and 126 follow the same pattern with steps 7 and 8.
            Case "124"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_9_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_STEP}
            Case "125"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_10_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_STEP}
            Case "126"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_11_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_STEP}
            ' Codes 127 to 132 form two groups of three that share details 12 to 14. Each group
            ' cycles through steps 6, 7 and 8 again, e.g. "130" returns detail 12 with step 6.
            Case "127", "130"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_12_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_STEP}
            Case "128", "131"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_13_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_STEP}
            Case "129", "132"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_14_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_STEP}
            ' The zero-padded labels "021", "022" and "024" serve the path that skips
            ' normalization. On the multi-core path "021" has already become "21", so the unpadded
            ' label matches instead.
            Case "21", "021"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_15_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_15_STEP}
            Case "22", "022"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_16_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_16_STEP}
            Case "24", "024"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_17_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_17_STEP}
            ' Codes 34, 44 and 931 complete the connection-inspection pairs 18 to 20.
            Case "34"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_18_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_18_STEP}
            Case "44"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_19_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_19_STEP}
            Case "931"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_20_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_20_STEP}
            Case "87"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_M_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_M_1_STEP}
            ' Three consecutive codes from 2100 to 2102 share one pair.
            Case "2100", "2101", "2102"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_1_STEP}
            ' Codes 11 through 14, 35, 36, 45, 46, -13, 2010 and 119 map to "other" pairs 2 to 13,
            ' and the order of the labels does not follow the numeric order of the codes.
            Case "11"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_2_STEP}
            Case "12"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_3_STEP}
            Case "35"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_4_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_4_STEP}
            Case "36"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_5_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_5_STEP}
            Case "45"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_6_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_6_STEP}
            Case "46"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_7_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_7_STEP}
            Case "-13"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_8_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_8_STEP}
            ' For code 10 the step element is an empty string, so a caller that shows result(1)
            ' gets no step text for this code.
            Case "10"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_9_DETAIL, ""}
            Case "13"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_10_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_10_STEP}
            Case "14"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_11_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_11_STEP}
            Case "2010"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_12_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_OTHER_12_STEP}
            ' Code 119 also returns only a detail message, with an empty step element.
            Case "119"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_OTHER_13_DETAIL, ""}
            ' Codes 700 through 706 map in order onto splice-data details 1 to 7, and each of them
            ' returns an empty step element.
            Case "700"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_1_DETAIL, ""}
            Case "701"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_2_DETAIL, ""}
            Case "702"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_3_DETAIL, ""}
            Case "703"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_4_DETAIL, ""}
            Case "704"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_5_DETAIL, ""}
            Case "705"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_6_DETAIL, ""}
            Case "706"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_SPLICE_DATA_7_DETAIL, ""}
            ' Codes 2300 to 2302, 2400 and 2709 select plus-add pairs 1 to 5.
            Case "2300"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_1_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_1_STEP}
            Case "2301"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_2_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_2_STEP}
            Case "2302"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_3_STEP}
            Case "2400"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_4_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_4_STEP}
            Case "2709"
                result = {My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_5_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_PLUS_ADD_5_STEP}
            ' A code that is Nothing or empty, a non-numeric code, or any number not listed above
            ' ends here and gets the fiber-insert-3 pair.
            Case Else
                ' それ以外
                result = {My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_DETAIL, My.Resources.OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_STEP}
        End Select
        ' The value logged is the code after any normalization, so a multi-core code sent as "021"
        ' is recorded as "21". The entry also includes both returned strings, even when the step
        ' is empty.
        pbLogWriter.writeDebug("error code:" & errorCode & ",return(0):" & result(0) & ",return(1):" & result(1))
        ' The caller receives exactly two elements: index 0 holds the detail text and index 1
        ' holds the step text, which may be empty.
        Return result
    End Function

End Class
