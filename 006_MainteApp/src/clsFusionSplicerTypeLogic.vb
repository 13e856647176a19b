' Sorts a two-character fusion splicer type code into model families and answers feature questions
' from those families, each method returning a Boolean. Each family test is a Select Case list
' over the code, and many fall through in Case Else to other family tests, so adding a code to one
' list can change several answers. For example, is72MFusionSplicer pulls in
' isT72MPlusFusionSplicer, isZ2CFusionSplicer pulls in isZ2CPlusFusionSplicer, and
' isMultiCoreFusionSplicer pulls in is201eFusionSplicer and is72MFusionSplicer. Code "00" is the
' one code whose answer also depends on something besides the argument: the initFusionSplicerType
' value, declared outside this class, decides whether it counts as 71C (MR_CLAD) or UJ
' (MR_PROTECTED). The class holds no fields, so the methods can be called in any order.
Imports common.modUtil

Public Class clsFusionSplicerTypeLogic

    ''' <summary>
    ''' 融着機種別が、呼び出し対象の機種かを判定する
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:呼び出し対象 False:呼び出し対象外</returns>
    ''' <remarks></remarks>
    Public Function isMassBillion(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' The Select Case has only a Case Else, so the answer is exactly that of
        ' isMultiCoreFusionSplicer; for example "11" is True from its list and "41" is True
        ' through is72MFusionSplicer.
        Select Case fusionSplicerType
            Case Else
                '多心融着機
                flg = isMultiCoreFusionSplicer(fusionSplicerType)
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 使用不可能な操作の対象機種かを判定する
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:使用不可能な操作であるもの False:使用不可能な操作ではないもの</returns>
    ''' <remarks></remarks>
    Public Function isUnuserbleOperation(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' The explicit cases are the eleven codes shared with isUnuserbleRemoteControl plus 73 to
        ' 78, 91 and 92. The Case Else chain is the same as the one in is72CFusionSplicer, so
        ' every code for which is72CFusionSplicer is True is also blocked here.
        Select Case fusionSplicerType
            'C管理
            Case "21"
                flg = True
            Case "24"
                flg = True
            Case "64"
                flg = True
            Case "58"
                flg = True
            Case "65"
                flg = True
            Case "67"
                flg = True
            Case "68"
                flg = True
            Case "69"
                flg = True
            Case "70"
                flg = True
            Case "72"
                flg = True
            Case "88"
                flg = True
            Case "73"
                flg = True
            Case "74"
                flg = True
            Case "75"
                flg = True
            Case "76"
                flg = True
            Case "77"
                flg = True
            Case "78"
                flg = True
            Case "91" 'Z2-C
                flg = True
            Case "92" 'Z2-C
                flg = True
            Case Else
                'Z2-Cの判定
                'Z2-Cは特殊なUI表示が入るため、ここで判断・適用する
                'ここで判断を間違えた場合、間違えた部分のソースも修正する必要がある
                If isZ2CFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf is72MFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf is72CPlusFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf isT502S(fusionSplicerType) = True Then
                    flg = True
                ElseIf isUJ(fusionSplicerType) = True Then  'UJ
                    flg = True
                Else
                    flg = False
                End If

        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 遠隔制御関連画面が使用できるか判定する
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:使用不可能な機種であるもの False:使用不可能な機種ではないもの</returns>
    ''' <remarks></remarks>
    Public Function isUnuserbleRemoteControl(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' These are the same eleven explicit codes as in isUnuserbleOperation, but without 73 to
        ' 78, 91 and 92 and without the Z2-C, 72M, 72C+ and isT502S tests. So "73" or "A4" is
        ' allowed here while it is blocked for operations.
        Select Case fusionSplicerType
            'C管理
            Case "21"
                flg = True
            Case "24"
                flg = True
            Case "64"
                flg = True
            Case "58"
                flg = True
            Case "65"
                flg = True
            Case "67"
                flg = True
            Case "68"
                flg = True
            Case "69"
                flg = True
            Case "70"
                flg = True
            Case "72"
                flg = True
            Case "88"
                flg = True
            Case Else
                ' This is the only fallback, so "00" blocks the remote control screens only under
                ' MR_PROTECTED; under MR_CLAD the same code returns False.
                If isUJ(fusionSplicerType) = True Then  'UJ
                    flg = True
                Else
                    flg = False
                End If
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' ヒータが２ヶ所存在するか
    ''' </summary>
    ''' <param name="fusionSplicerType"></param>
    ''' <returns>True:２ヶ所存在（２芯）/False:１ヶ所存在（１芯)</returns>
    ''' <remarks></remarks>
    Public Function isExistsHeater2(ByVal fusionSplicerType As String) As Boolean

        ' The result starts as True (two heaters) and only the listed cases and the two fallback
        ' tests clear it, so any code not recognised below is treated as having two heaters.
        Dim bRet As Boolean = True

        Select Case fusionSplicerType
            '1芯融着機
            Case "06"
                bRet = False
            Case "08"
                bRet = False
            Case "16"
                bRet = False
            Case "18"
                bRet = False
            Case "21"
                bRet = False
            Case "24"
                bRet = False
            Case "26"
                bRet = False
            Case "34"
                bRet = False
            Case "35"
                bRet = False
            Case "36"
                bRet = False
            Case "38"
                bRet = False
            Case "45"
                bRet = False
            Case "58"
                bRet = False
            Case "59"
                bRet = False
            Case "60"
                bRet = False
            Case "61"
                bRet = False
            Case "62"
                bRet = False
            Case "63"
                bRet = False
            Case "64"
                bRet = False
            Case "66"
                bRet = False
            Case "65"
                bRet = False
            Case "67"
                bRet = False
            Case "68"
                bRet = False
            Case "69"
                bRet = False
            Case "70"
                bRet = False

            Case Else
                ' Codes that reach Case Else are checked against 201e first and then isT502S. For
                ' example, "07" is not listed but is201eFusionSplicer matches it, giving False;
                ' "A0" gives False through isT502S; "41" matches neither and gives True.
                If is201eFusionSplicer(fusionSplicerType) = True Then
                    bRet = False
                Else
                    'UJ,UZ
                    If isT502S(fusionSplicerType) = True Then
                        bRet = False
                    Else
                        bRet = True
                    End If
                End If
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' 回転タブ機能を選択できるか判定する
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:多心機はTrue</returns>
    ''' <remarks></remarks>
    Public Function isRotationFilter(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' A code qualifies if it is multi-core or in the small (four-core) group. OrElse skips the
        ' second test once the first is True. Example: "07" is True through is201eFusionSplicer
        ' inside isMultiCoreFusionSplicer, while "A1" matches neither and stays False.
        If isMultiCoreFusionSplicer(fusionSplicerType) = True OrElse isSmallFusionSplicer(fusionSplicerType) = True Then
            flg = True
        End If

        Return flg

    End Function


    ''' <summary>
    ''' 71C機種のどれかであればTrueを返す.
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:71C</returns>
    ''' <remarks></remarks>
    Public Function is71CFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' Code "00" is not decided by the argument alone: it counts as 71C only when
            ' initFusionSplicerType is MR_CLAD, otherwise flg keeps its initial False.
            Case "00"
                If initFusionSplicerType = FSType.MR_CLAD Then
                    flg = True
                End If
            Case "09"
                flg = True
            Case "19"
                flg = True
            ' Codes 24, 58, 65 and 67 to 70 are also the Z1-C and Z1-C+ codes, so this method is
            ' True for every code that isZ1C or isZ1CPlus accepts.
            Case "24"
                flg = True
            Case "26"
                flg = True
            Case "27"
                flg = True
            Case "28"
                flg = True
            Case "32"
                flg = True
            Case "58"
                flg = True
            Case "65"
                flg = True
            Case "67"
                flg = True
            Case "68"
                flg = True
            Case "69"
                flg = True
            Case "70"
                flg = True
            ' "72" and "88" are the two codes isT400S matches, so both tests are True for them.
            Case "72"
                flg = True
            Case "88"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function


    ''' <summary>
    ''' 多心融着機Z1/Z2-C/C+,71C/C+,72M/Mr/M+,UJ,UZかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:多心機</returns>
    ''' <remarks></remarks>
    Public Function isMultiCoreFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' The explicit list is checked before the helper tests. The fallbacks add the 201e
            ' codes, the 72M codes and, through is72MFusionSplicer, the 72M+ codes AH, AJ and AK.
            ' Example: "AJ" returns True, while "A4" matches nothing and returns False.
            Case "02", "03", "04", "05", "06", "08", "11", "13", "14", "15", "16", "18", "20", "21", "29", "30", "31", "34", "35", "36", "38"
                flg = True
            Case Else
                ' is71MPlusFusionSplicer returns False for every argument, so this branch never
                ' sets flg and evaluation moves on to the 201e test.
                If is71MPlusFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf is201eFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf is72MFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                Else
                    flg = False
                End If
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 4芯機かを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:4芯</returns>
    ''' <remarks></remarks>
    Public Function isSmallFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' Every code in this list is also in the explicit list of isMultiCoreFusionSplicer,
            ' and the 201e fallback is shared with it, so a code that is small here is always
            ' multi-core there.
            Case "06", "08", "16", "18", "21", "34", "35", "36", "38"
                flg = True
            Case Else
                If is201eFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                Else
                    flg = False
                End If
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' Z1-Cかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:Z1-C</returns>
    ''' <remarks></remarks>
    Public Function isZ1C(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' Only "24" is Z1-C. It is also in the 71C list, in both isUnuserble lists and in the
            ' one-heater list of isExistsHeater2.
            Case "24"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function


    ''' <summary>
    ''' Z1-C+かを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:Z1-C+</returns>
    ''' <remarks></remarks>
    Public Function isZ1CPlus(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            'Z1-C+
            Case "58", "65", "67", "68", "69", "70"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg
    End Function

    ''' <summary>
    ''' 71C/C+機種のどれかであればTrueを返す(多心機限定)
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:71C/C+</returns>
    ''' <remarks></remarks>
    Public Function is71CPlusFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType

            ' This is a plain list with no fallback. None of these codes passes
            ' isUnuserbleOperation or is72CFusionSplicer, so they are not blocked there; "45" is
            ' also a one-heater code in isExistsHeater2.
            Case "39", "42", "43", "44", "45", "46", "55", "56", "81"

                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 72C機種のどれかであればTrueを返す.
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:72C</returns>
    ''' <remarks></remarks>
    Public Function is72CFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' Beyond 73 to 78, 91 and 92, the Case Else chain widens the result to Z2-C, Z2-C+,
            ' 72M, 72M+, 72C+ and isT502S codes and to "00" under MR_PROTECTED. is72CMinimal
            ' relies on this wide set and then removes most of those families again.
            Case "73"
                flg = True
            Case "74"
                flg = True
            Case "75"
                flg = True
            Case "76"
                flg = True
            Case "77"
                flg = True
            Case "78"
                flg = True
            Case "91"
                flg = True
            Case "92"
                flg = True
            Case Else

                'Z2-Cの判定
                'Z2-Cは特殊なUI表示が入るため、ここで判断・適用する
                'ここで判断を間違えた場合、間違えた部分のソースも修正する必要がある
                If isZ2CFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf is72MFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf is72CPlusFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                ElseIf isT502S(fusionSplicerType) = True Then
                    flg = True
                ElseIf isUJ(fusionSplicerType) = True Then  'UJ
                    flg = True
                Else
                    flg = False
                End If

        End Select

        Return flg

    End Function

    ''' <summary>
    ''' Z2-Cかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:Z2-C</returns>
    ''' <remarks></remarks>
    Public Function isZ2CFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            Case "84"
                flg = True
            Case "85"
                flg = True
            Case "86"
                flg = True
            Case "87"
                flg = True
            Case "89"
                flg = True
            Case "90"
                flg = True
            Case "98"
                flg = True
            Case "99"
                flg = True
            Case "10"
                flg = True
            Case "A1"
                flg = True
            Case Else
                ' Anything outside the explicit list is delegated here, so isZ2CFusionSplicer is
                ' also True for every Z2-C+ code.
                If isZ2CPlusFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                Else
                    flg = False
                End If
        End Select

        Return flg
    End Function

    ''' <summary>
    ''' 71M+かを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>常にFalse</returns>
    ''' <remarks></remarks>
    Public Function is71MPlusFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' The value is fixed at False whatever the argument, so callers such as
        ' isMultiCoreFusionSplicer get no codes from this test.
        flg = False

        Return flg

    End Function

    ''' <summary>
    ''' 201eかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:201e</returns>
    ''' <remarks></remarks>
    Public Function is201eFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' Codes "06" and "08" also appear in the multi-core, small and one-heater lists, and 59 to
        ' 64 and 66 appear in the one-heater list. Codes 07, 12, 17, 33, 40 and 52 reach those
        ' other methods only through this test.
        Select Case fusionSplicerType
            Case "06"
                flg = True
            Case "08"
                flg = True
            Case "59", "60", "61", "62", "63", "64", "66"
                flg = True
            Case "07"
                flg = True
            Case "12"
                flg = True
            Case "17"
                flg = True
            Case "33"
                flg = True
            Case "40"
                flg = True
            Case "52"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 72Mかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:72M</returns>
    ''' <remarks></remarks>
    Public Function isT400S(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' Only "72" and "88" match. Both are also explicit codes in is71CFusionSplicer and in
            ' both isUnuserble methods.
            Case "72"
                flg = True
            Case "88"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 多心融着機72Mdのどれかであればtrueを返す.
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:72M</returns>
    ''' <remarks></remarks>
    Public Function is72MFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType

            ' These explicit 72M codes and "AW" are accepted by is72CFusionSplicer but excluded
            ' again by is72CMinimal.
            Case "41", "49", "50", "51", "53", "54", "57", "93", "94", "95", "96"
                flg = True
            Case "AW"
                flg = True
            Case Else
                ' This fallback adds AH, AJ and AK, so anything that checks 72M, including
                ' isMultiCoreFusionSplicer, is72CFusionSplicer and is72CMinimal, also covers 72M+.
                If isT72MPlusFusionSplicer(fusionSplicerType) = True Then
                    flg = True
                Else
                    flg = False
                End If
        End Select

        Return flg


    End Function

    ''' <summary>
    ''' 72(C+M+F含む)かを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:72C+M+F含む</returns>
    ''' <remarks></remarks>
    Public Function is72CPlusFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' This is a plain list with no fallback. These are the codes that pass both
        ' is72CFusionSplicer and is72CMinimal without being in the explicit list of
        ' is72CFusionSplicer.
        Select Case fusionSplicerType
            Case "22"
                flg = True
            Case "23"
                flg = True
            Case "25"
                flg = True
            Case "47"
                flg = True
            Case "48"
                flg = True
            Case "82"
                flg = True
            Case "83"
                flg = True
            Case "AP"
                flg = True
            Case "AT"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' UJ/UZかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:UJ/UZ</returns>
    ''' <remarks></remarks>
    Public Function isT502S(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' isExistsHeater2 treats these six codes as one-heater, and is72CMinimal excludes them
        ' although is72CFusionSplicer accepts them. isUJ is a separate test and matches none of
        ' them.
        Select Case fusionSplicerType
            'UJ
            Case "A0"
                flg = True
            Case "A2"
                flg = True
            Case "AC"
                flg = True
            Case "AM"
                flg = True
            Case "AN"
                flg = True
            Case "AX"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg


    End Function

    ''' <summary>
    '''  CまたはC+機種の内、73C未満(72M/MdとZ2-C/C+除く)であればTrueを返す
    ''' </summary>
    ''' <param name="fusionSplicerType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function is72CMinimal(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        ' The outer test narrows to the set of is72CFusionSplicer, and the inner one strips the
        ' Z2-C (with Z2-C+), 72M (with 72M+), UJ and isT502S codes. That leaves 73 to 78, 91, 92
        ' and the is72CPlusFusionSplicer codes.
        If is72CFusionSplicer(fusionSplicerType) = True Then

            ' Examples: "73" passes is72CFusionSplicer and none of the exclusions, so it is True;
            ' "84" passes the outer test through isZ2CFusionSplicer but is excluded, so it is
            ' False; "22" gets in through is72CPlusFusionSplicer and stays True.
            If isZ2CFusionSplicer(fusionSplicerType) = False _
            AndAlso is72MFusionSplicer(fusionSplicerType) = False _
            AndAlso isUJ(fusionSplicerType) = False _
            AndAlso isT502S(fusionSplicerType) = False Then
                flg = True
            Else
                flg = False
            End If
        Else
            flg = False
        End If

        Return flg

    End Function

    ''' <summary>
    ''' UJかを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:UJ</returns>
    ''' <remarks></remarks>
    Public Function isUJ(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            'UJ
            Case "00"
                If initFusionSplicerType = common.modUtil.FSType.MR_PROTECTED Then
                    flg = True
                End If
            Case Else
                flg = False
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' Z2-C+かを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:Z2-C+</returns>
    ''' <remarks></remarks>
    Public Function isZ2CPlusFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' This is a plain list with no fallback. isZ2CFusionSplicer defers to it, so these
            ' codes also count as Z2-C and as 72C, are blocked by isUnuserbleOperation and are
            ' excluded by is72CMinimal.
            Case "A4"
                flg = True
            Case "A5"
                flg = True
            Case "A6"
                flg = True
            Case "A7"
                flg = True
            Case "A8"
                flg = True
            Case "A9"
                flg = True
            Case "AA"
                flg = True
            Case "AD"
                flg = True
            Case "AE"
                flg = True
            Case "AF"
                flg = True
            Case "AL"
                flg = True
            Case "AR"
                flg = True
            Case Else
                flg = False
        End Select

        Return flg

    End Function

    ''' <summary>
    ''' 72M+かを返す
    ''' </summary>
    ''' <param name="fusionSplicerType">融着機種別</param>
    ''' <returns>True:72M+</returns>
    ''' <remarks></remarks>
    Public Function isT72MPlusFusionSplicer(ByVal fusionSplicerType As String) As Boolean

        Dim flg As Boolean = False

        Select Case fusionSplicerType
            ' These three codes are reached from the fallback of is72MFusionSplicer, so they count
            ' as multi-core and as 72C but not as 72C minimal.
            Case "AH"
                flg = True
            Case "AJ"
                flg = True
            Case "AK"
                flg = True
            Case Else
                flg = False

        End Select

        Return flg

    End Function

End Class
