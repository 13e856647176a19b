''' <summary>
''' 輝度分布データ計算ロジック
''' </summary>
Public Class clsLuminanceDataLogic
    ''' <summary>輝度分布データ数</summary>
    Private Const LUMINANCE_DATA_MAX As Integer = 752

    ''' <summary>
    ''' 輝度データクラス
    ''' </summary>
    Public Class luminanceDataInfo
        ''' <summary>微分成功</summary>
        Public Property resultDifferential As Boolean = False
        ''' <summary>カメラ種別</summary>
        Public Property camera As Integer = 0
        ''' <summary>サンプリング方向</summary>
        Public Property samplingDirection As Integer = 0
        ''' <summary>画像番号</summary>
        Public Property imageCount As Integer = 0
        ''' <summary>サンプリングライン</summary>
        Public Property samplingLine As Integer = 0
        ''' <summary>輝度試料</summary>
        Public Property sourceData As Integer() = New Integer(LUMINANCE_DATA_MAX - 1) {}
        ''' <summary>隣接画素の輝度差</summary>
        Public Property difference As Integer() = New Integer(LUMINANCE_DATA_MAX - 1) {}
        ''' <summary>微分データ</summary>
        Public Property bd_dat As Integer() = New Integer(LUMINANCE_DATA_MAX - 1) {}
        ''' <summary>LD_DAT データ配列</summary>
        Public Property ld_dat As Integer() = New Integer(LUMINANCE_DATA_MAX - 1) {}
        ''' <summary>データ配列</summary>
        Public Property ed_dat As Double() = New Double(5) {}
        ''' <summary>ピークおよび逆ピークの位置</summary>
        Public Property pc_pos As Integer() = New Integer(11) {}
        ''' <summary>ピークおよび逆ピークの輝度値</summary>
        Public Property pc_dat As Integer() = New Integer(11) {}
        ''' <summary>極値間の微分極値</summary>
        Public Property bp_mxn As Integer() = New Integer(11) {}
        ''' <summary>ピーク・ケーブ差</summary>
        Public Property msngK As Single() = New Single(4) {}
        ''' <summary>
        ''' Holds the average-cross setting after clamping to 0–255; calculate fixes it at 100
        ''' before storing it.
        ''' </summary>
        Public Property akkdx As Integer = 0
        ''' <summary>
        ''' Holds the luminance threshold pt that each of the four crossing searches compares
        ''' against.
        ''' </summary>
        Public Property shl As Integer = 0
        ''' <summary>極値の数. Peek Counter values</summary>
        Public Property pcct As Int16 = 0
        ''' <summary>コントラストデータ</summary>
        Public Property ctrst As Single = 0
        ''' <summary>明暗比</summary>
        Public Property bb_asp As Single = 0
        ''' <summary>輪郭強調比</summary>
        Public Property io_asp As Single = 0
        ''' <summary>最大輝度位置</summary>
        Public Property kd_mxd As Single = 0
        ''' <summary>補正</summary>
        Public Property hosei As Single = 0
        ''' <summary>
        ''' Luminance of the central peak chosen by the extremum classification; cppos is its sample
        ''' index.
        ''' </summary>
        Public Property cpeek As Single = 0
        Public Property cppos As Single = 0
        ''' <summary>
        ''' Left-side peak luminance, taken from peeksa; lppos is its index.
        ''' </summary>
        Public Property lpeek As Single = 0
        Public Property lppos As Single = 0
        ''' <summary>
        ''' Left-side cave (local minimum) luminance, taken from hlcbtmx; lcpos is its index.
        ''' </summary>
        Public Property lcave As Single = 0
        Public Property lcpos As Single = 0
        ''' <summary>
        ''' Right-side peak luminance, taken from aves; rppos is its index.
        ''' </summary>
        Public Property rpeek As Single = 0
        Public Property rppos As Single = 0
        ''' <summary>
        ''' Right-side cave luminance, taken from lwpmx; rcpos is its index.
        ''' </summary>
        Public Property rcave As Single = 0
        Public Property rcpos As Single = 0
        ''' <summary>
        ''' The larger of lpeek and rpeek, and lowpeek is the smaller, so the pair does not depend
        ''' on which side was brighter.
        ''' </summary>
        Public Property highpeek As Single = 0
        Public Property lowpeek As Single = 0
        ''' <summary>
        ''' The larger of lcave and rcave, and lowcave is the smaller.
        ''' </summary>
        Public Property highcave As Single = 0
        Public Property lowcave As Single = 0
    End Class

    ''' <summary>
    ''' コントラスト計算
    ''' </summary>
    ''' <param name="luminanceData">輝度分布データ配列</param>
    Public Function calculate(ByVal luminanceData() As Integer) As luminanceDataInfo

        ' Created before any work, so every field that is never assigned keeps its declared
        ' default of zero or a zero-filled array.
        Dim result As New luminanceDataInfo
        ' Indices 0–3 receive the four interpolated threshold-crossing positions, and 4–5 receive
        ' the midpoints of pairs (0,1) and (2,3).
        Dim ed_dat(5) As Double
        ' With akkdx at 100, pt works out to Int(100 × 0.65) = 65, which the lower bound of 65
        ' leaves unchanged.
        Dim akkdx As Integer = 100
        Dim pt As Integer
        Dim bb_asp As Single = 0
        Dim io_asp As Single = 0
        Dim lp As Integer

        Try
            For lp = 0 To 5
                ed_dat(lp) = 0
            Next

            akkdx = 100

            'アベレージクロス値の設定
            If akkdx >= 255 Then akkdx = 255
            If akkdx <= 0 Then akkdx = 0
            ' Int truncates the product toward negative infinity before the conversion, so pt is a
            ' whole luminance level.
            pt = Convert.ToInt32(Int(akkdx * 0.65))
            If pt <= 65 Then pt = 65

            'アベレージクロスの立上がりの位置を求める[1]
            For lp = 50 To 463
                ' A product of zero or less means pt lies between the two neighbouring samples,
                ' inclusive. The second test requires the left sample to be brighter, so this
                ' finds the first falling crossing, scanning right from index 50. Reading lp + 1
                ' needs at least 465 samples. A shorter array throws here, inside the outer Try.
                If (pt - luminanceData(lp)) * (pt - luminanceData(lp + 1)) <= 0 And luminanceData(lp) > luminanceData(lp + 1) Then

                    ' Linear interpolation inside the step, truncated to two decimals. For
                    ' example, samples 80 then 60 with pt 65 give (80−65)/(80−60) = 0.75, so
                    ' ed_dat(0) = lp + 0.75. The strict inequality keeps the divisor nonzero. If
                    ' no crossing is found, ed_dat(0) stays 0.
                    ed_dat(0) = lp + (Int(CDbl((luminanceData(lp) - pt) / (luminanceData(lp) - luminanceData(lp + 1))) * 100) / 100)
                    Exit For
                End If
            Next

            'アベレージクロスの立上がりの位置を求める[2]
            For lp = 463 To 50 Step -1
                ' Scans leftward and keeps the first match. The result is the rightmost crossing
                ' at which luminance rises from lp − 1 to lp.
                If (pt - luminanceData(lp)) * (pt - luminanceData(lp - 1)) <= 0 And luminanceData(lp) > luminanceData(lp - 1) Then
                    ' For example, 50 at lp − 1 and 70 at lp with pt 65 give (70−65)/(70−50) =
                    ' 0.25, so the crossing lies at lp − 0.25.
                    ed_dat(1) = lp - Int(CDbl((luminanceData(lp) - pt) / (luminanceData(lp) - luminanceData(lp - 1))) * 100) / 100
                    Exit For
                End If
            Next

            'アベレージクロスの立下がりの位置を求める[1]
            For lp = 50 To 463
                ' Leftmost crossing at which luminance rises from lp to lp + 1.
                If (pt - luminanceData(lp)) * (pt - luminanceData(lp + 1)) <= 0 And luminanceData(lp) < luminanceData(lp + 1) Then


                    ' Both differences are negative here, so the ratio is still a positive
                    ' fraction. Samples 50 then 70 with pt 65 give 0.75, placing the crossing at
                    ' lp + 0.75.
                    ed_dat(2) = lp + (Int(CDbl((luminanceData(lp) - pt) / (luminanceData(lp) - luminanceData(lp + 1))) * 100) / 100)
                    Exit For
                End If
            Next


            'アベレージクロスの立下がりの位置を求める[2]
            For lp = 463 To 50 Step -1
                ' Rightmost crossing at which luminance falls from lp − 1 to lp.
                If (pt - luminanceData(lp)) * (pt - luminanceData(lp - 1)) <= 0 And luminanceData(lp) < luminanceData(lp - 1) Then


                    ' Samples 80 at lp − 1 and 60 at lp give (60−65)/(60−80) = 0.25, so the
                    ' crossing lies at lp − 0.25.
                    ed_dat(3) = lp - (Int(CDbl((luminanceData(lp) - pt) / (luminanceData(lp) - luminanceData(lp - 1))) * 100) / 100)
                    Exit For
                End If
            Next


            'アベレージクロス立上げの左右中点
            ed_dat(4) = Int((ed_dat(0) + ed_dat(1)) / 2 * 100 + 0.5) / 100

            'アベレージクロス立下がりの左右中点
            ed_dat(5) = Int((ed_dat(2) + ed_dat(3)) / 2 * 100 + 0.5) / 100

            ' The ratios are computed only when both spans are positive. This also prevents
            ' division by zero. Otherwise both stay 0.
            If (ed_dat(1) - ed_dat(0)) > 0 And (ed_dat(2) - ed_dat(0)) > 0 Then

                ' Ratio of span (2..3) to span (0..1) as a percentage, truncated to two decimals.
                ' For ed_dat = 200, 300, 220, 280, this gives 60/100 × 10000 = 6000, which becomes
                ' 60.
                io_asp = Int((ed_dat(3) - ed_dat(2)) / (ed_dat(1) - ed_dat(0)) * 10000) / 100
                ' Same example: (300−280)/(220−200) = 1, giving 100.
                bb_asp = Int((ed_dat(1) - ed_dat(3)) / (ed_dat(2) - ed_dat(0)) * 10000) / 100
            End If

            '2010/08/20 計算データの設定をまとめる
            result.sourceData = luminanceData
            ' These values are stored before the differentiation block, so they survive even if
            ' that block fails.
            result.akkdx = akkdx
            result.shl = pt
            result.bb_asp = bb_asp
            result.io_asp = io_asp

            'diff計算
            Dim diff As Integer = 0
            Dim difference As Integer() = New Integer(LUMINANCE_DATA_MAX - 1) {}
            For lp = 0 To LUMINANCE_DATA_MAX - 1
                ' Indices 8–489 get a central difference, which keeps lp − 1 and lp + 1 in range.
                ' All other indices are 0.
                If lp >= 8 And lp <= 489 Then
                    diff = luminanceData(lp + 1) - luminanceData(lp - 1)
                    ' The difference is clamped to ±128. For example, 200 − 10 = 190 is stored as
                    ' 128.
                    If diff > 128 Then diff = 128
                    If diff < -128 Then diff = -128
                    difference(lp) = diff
                Else
                    difference(lp) = 0
                End If
            Next
            result.difference = difference

            '微分データ
            Dim bd_dat As Integer() = New Integer(LUMINANCE_DATA_MAX - 1) {}

            'データ配列
            Dim ld_dat(LUMINANCE_DATA_MAX - 1) As Integer
            Dim lp2 As Integer

            'ピーク位置
            Dim pc_pos As Integer() = New Integer(11) {}


            'ピーク値
            Dim pc_dat As Integer() = New Integer(11) {}


            Dim bp_mxn As Integer() = New Integer(11) {}
            Dim k As Integer, msngK() As Single = {0, 0, 0, 0, 0}
            ' Short is used for the window maxima and the extremum count. Convert.ToInt16 throws
            ' on values outside its range, which would be caught by the inner Try.
            Dim pcct As Short = 0, max1 As Short = 0, max3 As Short = 0, max5 As Short = 0, max2 As Short = 0, max4 As Short = 0, max6 As Short = 0, max7 As Short = 0
            Dim peeksa As Single = 0, peek As Single = 0, aveks As Single = 0, aves As Single = 0, highpeekpos As Single = 0
            Dim mxd As Single = 0, cntrst As Single = 0
            Dim hlpcmx As Single = 0, lwpcmx As Single = 0, hlcbtmx As Single = 0, hlcbtposmx As Single = 0
            Dim lwcbtposmx As Single = 0, hlpmx As Single = 0, lwpmx As Single = 0, hlpecmx As Single = 0, kdpps As Single = 0
            ' aa_s and bb_s hold the left and right peak-to-cave heights used for msngK(4).
            Dim lwpecps As Single = 0, aa_s As Integer, bb_s As Integer

            ' Everything inside this block is copied into the result, whether or not
            ' differentiation succeeds.
            With result
                'bd_dat配列を0で初期化
                For lp = 0 To bd_dat.Length - 1
                    ' Only indices 50–500 of bd_dat and 55–450 of ld_dat are filled later, so the
                    ' remaining entries keep this zero value.
                    bd_dat(lp) = 0
                Next
                'ld_dat配列を0で初期化
                For lp = 0 To ld_dat.Length - 1
                    ld_dat(lp) = 0
                Next
                'pc_pos配列を0で初期化
                For lp = 0 To pc_pos.Length - 1
                    pc_pos(lp) = 0
                Next
                'pc_dat配列を0で初期化
                For lp = 0 To pc_dat.Length - 1
                    pc_dat(lp) = 0
                Next
                'bp_mxn配列を0で初期化
                For lp = 0 To bp_mxn.Length - 1
                    bp_mxn(lp) = 0
                Next

                ' An exception from this point on is logged and clears resultDifferential. The
                ' values computed so far are still stored, and calculate returns normally instead
                ' of throwing.
                Try
                    'データの取得範囲を50 - 500とする[4/02/11]
                    For lp = 50 To 500

                        ' Smoothed first derivative using weights 4, 2 and 1 on differences at
                        ' distances 1, 2 and 3, then halved. It reads indices lp − 3 to lp + 3, so
                        ' lp = 500 needs at least 504 samples. On a ramp rising by 1 per sample,
                        ' this gives (8 + 8 + 6)/2 = 11. Convert.ToInt32 rounds halves to even.
                        bd_dat(lp) = Convert.ToInt32(((luminanceData(lp + 1) - luminanceData(lp - 1)) * 4 + (luminanceData(lp + 2) - luminanceData(lp - 2)) * 2 + luminanceData(lp + 3) - luminanceData(lp - 3)) / 2) 'Int形


                        '微分データの上下限をチェック.[3/01/19] 一行追加
                        If bd_dat(lp) > 300 Then
                            ' The asymmetric clamp limits the derivative to the range −200 to 300.
                            bd_dat(lp) = 300
                        End If
                        If bd_dat(lp) < -200 Then
                            bd_dat(lp) = -200
                        End If
                    Next
                    'ldat作成
                    For lp2 = 55 To 450
                        ' The same kernel is applied to bd_dat and divided by 4. Indices 55–450
                        ' read bd_dat 52–453, which lie inside the filled range 50–500. A bd_dat
                        ' ramp of 1 per sample gives 22/4 = 5.5, which rounds to 6.
                        ld_dat(lp2) = Convert.ToInt32(((bd_dat(lp2 + 1) - bd_dat(lp2 - 1)) * 4 + (bd_dat(lp2 + 2) - bd_dat(lp2 - 2)) * 2 + bd_dat(lp2 + 3) - bd_dat(lp2 - 3)) / 4)
                        '微分データの上下限をチェック.[3/01/19] 一行追加
                        If ld_dat(lp2) > 300 Then
                            ld_dat(lp2) = 300
                        End If
                        If ld_dat(lp2) < -200 Then
                            ld_dat(lp2) = -200
                        End If
                    Next

                    'offsetに依存した値を設定する.[3/03/24]
                    aveks = Convert.ToSingle(10 * (Int((ed_dat(4) - 240) / 10)))
                    ' aveks is the offset of ed_dat(4) from 240, floored to a multiple of 10. A
                    ' midpoint of 263.5 gives 20, and 231 gives Int(−0.9) × 10 = −10. The result
                    ' is then limited to ±200.
                    If aveks < -200 Then aveks = -200
                    If aveks > 200 Then aveks = 200

                    '最大値[上昇部]を求める.[4/02/11]

                    For k = Int(ed_dat(2)) To Int(ed_dat(3))
                        ' Finds the brightest sample between the two rising and falling crossings,
                        ' and mxd keeps the first index of that maximum. If Int(ed_dat(2)) exceeds
                        ' Int(ed_dat(3)), the loop does not run and mxd stays 0.
                        If (luminanceData(k) > max1) Then
                            max1 = Convert.ToInt16(luminanceData(k))
                            mxd = k
                        End If
                    Next

                    '最大値[減少部]を求める.[4/02/11]
                    For k = Int(ed_dat(4)) - 12 To Int(ed_dat(4))
                        ' Searches the 13 samples ending at Int(ed_dat(4)). ed_dat(4) is the
                        ' midpoint of ed_dat(0) and ed_dat(1) rounded to two decimals: 200.25 and
                        ' 300.5 give 250.38. Because max3 starts at 0, only positive derivatives
                        ' are recorded.
                        If (bd_dat(k) > max3) Then
                            max3 = Convert.ToInt16(bd_dat(k))
                            max4 = Convert.ToInt16(k)
                        End If
                    Next

                    ' Int floors, so a max3 of 123 gives 98.4, which becomes 98.
                    max5 = Convert.ToInt16(Int(max3 * 0.8))

                    '最小値[上昇部]を求める.[4/02/11]

                    For k = Int(ed_dat(4)) To Int(ed_dat(4)) + 12
                        ' Searches the 13 samples starting at Int(ed_dat(4)). Because max6 starts
                        ' at 0, only negative derivatives are recorded.
                        If (bd_dat(k) < max6) Then
                            max6 = Convert.ToInt16(bd_dat(k))
                            max2 = Convert.ToInt16(k)
                        End If
                    Next

                    ' Flooring a negative value moves it further from zero: a max6 of −57 gives
                    ' −45.6, which becomes −46.
                    max7 = Convert.ToInt16(Int(max6 * 0.8))

                    '以下をはじめから書き換える.[4/02/11]

                    '微分波形は主に上昇部となる.
                    'N個の極値を求める.[4/02/11]

                    pcct = 0
                    ' These fixed positions remain for every slot the sign-change scan does not
                    ' fill. Slots 10 and 11 repeat 255 and 260. Slot 0 is never used.
                    pc_pos(1) = 220
                    pc_pos(2) = 225
                    pc_pos(3) = 230
                    pc_pos(4) = 235
                    pc_pos(5) = 240
                    pc_pos(6) = 245
                    pc_pos(7) = 250
                    pc_pos(8) = 255
                    pc_pos(9) = 260

                    pc_pos(10) = 255
                    pc_pos(11) = 260

                    ' Counts sign changes of the first derivative between the two rising and
                    ' falling crossings. It reads bd_dat up to k + 2.
                    For k = Int(ed_dat(2)) To Int(ed_dat(3))
                        ' Dividing by 10 in floating point does not change the sign. A negative
                        ' product therefore means bd_dat changes sign strictly between k and k +
                        ' 1.
                        If (bd_dat(k) / 10 * bd_dat(k + 1) / 10 < 0) Then
                            pcct = Convert.ToInt16(pcct + 1)
                            ' Only the first 11 extrema are stored, but pcct keeps counting beyond
                            ' that.
                            If (pcct >= 1) And (pcct <= 11) Then
                                ' Stores the luminance at the extremum, not the derivative value.
                                pc_dat(pcct) = luminanceData(k)
                                pc_pos(pcct) = k
                            End If
                        ElseIf (bd_dat(k) / 10 * bd_dat(k + 1) / 10 = 0 And bd_dat(k) / 10 * bd_dat(k + 2) / 10 < 0) Then '1行追加[1]
                            ' Handles a sign change that passes through an exact zero at k + 1.
                            ' For example, 5, 0, −3 is counted once at k. At k + 1, both products
                            ' are zero, so it is not counted a second time.
                            pcct = Convert.ToInt16(pcct + 1)
                            If (pcct >= 1) And (pcct <= 11) Then
                                pc_dat(pcct) = luminanceData(k)
                                pc_pos(pcct) = k
                            End If
                        End If
                    Next

                    ' With more than 11 extrema, refinement and classification are skipped. All
                    ' peak and contrast outputs then stay 0, yet resultDifferential is still set
                    ' to True.
                    If (pcct <= 11) Then
                        ' Odd-numbered extrema are treated as luminance maxima. Each one moves to
                        ' a brighter neighbour within ±2 samples.
                        For k = 1 To pcct Step 2
                            For lp = -2 To 2
                                ' pc_pos(k) moves as soon as a brighter sample is found, so later
                                ' offsets are measured from the new position. A start of 100 can
                                ' step to 102 and then to 103.
                                If (luminanceData(pc_pos(k) - lp) > pc_dat(k)) Then
                                    pc_dat(k) = luminanceData(pc_pos(k) - lp)
                                    pc_pos(k) = pc_pos(k) - lp
                                End If
                            Next lp
                        Next k

                        ' Even-numbered extrema are treated as minima and move to the darkest
                        ' neighbour in the same drifting way.
                        For k = 2 To pcct Step 2
                            For lp = -2 To 2
                                If (luminanceData(pc_pos(k) - lp) < pc_dat(k)) Then
                                    pc_dat(k) = luminanceData(pc_pos(k) - lp)
                                    pc_pos(k) = pc_pos(k) - lp
                                End If
                            Next
                        Next

                        For k = 1 To pcct
                            bp_mxn(k) = 0
                        Next
                        'diffが反転する値を格納する.[4/02/11]
                        For k = 1 To pcct - 2 Step 2

                            ' bp_mxn(k + 1) receives the steepest positive slope between minimum k
                            ' + 1 and maximum k + 2. Because it starts at 0, a slope with no
                            ' positive values leaves it at 0.
                            For lp = pc_pos(k + 1) To pc_pos(k + 2)
                                If (bd_dat(lp) > bp_mxn(k + 1)) Then
                                    bp_mxn(k + 1) = bd_dat(lp)
                                End If
                            Next

                            ' bp_mxn(k) receives the steepest negative slope between maximum k and
                            ' minimum k + 1. With seven extrema, indices 1–6 are filled; with
                            ' nine, indices 1–8 are filled.
                            For lp = pc_pos(k) To pc_pos(k + 1)
                                If (bd_dat(lp) < bp_mxn(k)) Then
                                    bp_mxn(k) = bd_dat(lp)
                                End If
                            Next
                        Next

                        ' With seven extrema, maxima sit at 1, 3, 5 and 7 and minima at 2, 4 and
                        ' 6. Initial picks are the brighter of each pair, with ties keeping the
                        ' first. The two slope comparisons below then override them in order.
                        If (pcct = 7) Then
                            '最高レベルpeek
                            peek = pc_dat(3)
                            highpeekpos = pc_pos(3)
                            If (pc_dat(5) > pc_dat(3)) Then
                                peek = pc_dat(5)
                                highpeekpos = pc_pos(5)
                            End If

                            '最高レベルcave
                            peeksa = pc_dat(1)
                            kdpps = pc_pos(1)
                            If (pc_dat(3) > peeksa) Then
                                peeksa = pc_dat(3)
                                kdpps = pc_pos(3)
                            End If

                            '最低レベルpeek
                            aves = pc_dat(7)
                            lwpecps = pc_pos(7)
                            If (pc_dat(5) > aves) Then
                                aves = pc_dat(5)
                                lwpecps = pc_pos(5)
                            End If

                            '2009/06/03 修正  厳密には、2009/04/14 以前に修正されています
                            If (bp_mxn(2) >= bp_mxn(4)) Then
                                ' If the rise into maximum 3 is at least as steep as the rise into
                                ' maximum 5, the left side is 1 and 2. Otherwise the selection
                                ' shifts right to caves 4 and 6 with peaks 5 and 7.
                                peeksa = pc_dat(1)
                                kdpps = pc_pos(1)
                                hlcbtmx = pc_dat(2)
                                hlcbtposmx = pc_pos(2)
                            Else
                                hlcbtmx = pc_dat(4)
                                hlcbtposmx = pc_pos(4)
                                peek = pc_dat(5)
                                highpeekpos = pc_pos(5)
                                lwpmx = pc_dat(6)
                                lwcbtposmx = pc_pos(6)
                                aves = pc_dat(7)
                                lwpecps = pc_pos(7)
                            End If

                            '2009/06/03 修正  厳密には、2009/04/14 以前に修正されています
                            If (bp_mxn(5) <= bp_mxn(3)) Then
                                ' This runs after the block above and can replace its choices. If
                                ' the fall after maximum 5 is at least as steep as the fall after
                                ' maximum 3, the right side becomes 6 and 7. Otherwise the
                                ' left-hand group 1 to 4 is taken.
                                aves = pc_dat(7)
                                lwpecps = pc_pos(7)
                                lwpmx = pc_dat(6)
                                lwcbtposmx = pc_pos(6)
                            Else
                                peeksa = pc_dat(1)
                                kdpps = pc_pos(1)
                                hlcbtmx = pc_dat(2)
                                hlcbtposmx = pc_pos(2)
                                peek = pc_dat(3)
                                highpeekpos = pc_pos(3)
                                lwpmx = pc_dat(4)
                                lwcbtposmx = pc_pos(4)
                            End If

                        ElseIf (pcct = 9) Then

                            ' With nine extrema, the central peak starts as the brightest of
                            ' maxima 5, 3 and 7. Ties favour 5, then 3.
                            peek = pc_dat(5)
                            highpeekpos = pc_pos(5)
                            If (pc_dat(3) > peek) Then
                                peek = pc_dat(3)
                                highpeekpos = pc_pos(3)
                            End If
                            If (pc_dat(7) > peek) Then
                                peek = pc_dat(7)
                                highpeekpos = pc_pos(7)
                            End If


                            peeksa = pc_dat(1)
                            kdpps = pc_pos(1)
                            If (pc_dat(3) > peeksa) Then
                                peeksa = pc_dat(3)
                                kdpps = pc_pos(3)
                            End If


                            aves = pc_dat(9)
                            lwpecps = pc_pos(9)
                            If (pc_dat(7) > aves) Then
                                aves = pc_dat(7)
                                lwpecps = pc_pos(7)
                            End If

                            ' Picks the steepest rise among bp_mxn(2), (4) and (6), with ties
                            ' going to the earlier test. When rise 4 wins, only the left cave
                            ' changes. lwpmx is left to the next block, which sets it in every
                            ' branch.
                            If (bp_mxn(2) >= bp_mxn(4) And bp_mxn(2) >= bp_mxn(6)) Then
                                peeksa = pc_dat(1)
                                kdpps = pc_pos(1)
                                hlcbtmx = pc_dat(2)
                                hlcbtposmx = pc_pos(2)
                            ElseIf (bp_mxn(6) >= bp_mxn(2) And bp_mxn(6) >= bp_mxn(4)) Then
                                hlcbtmx = pc_dat(6)
                                hlcbtposmx = pc_pos(6)
                                peek = pc_dat(7)
                                highpeekpos = pc_pos(7)
                                lwpmx = pc_dat(8)
                                lwcbtposmx = pc_pos(8)
                                aves = pc_dat(9)
                                lwpecps = pc_pos(9)
                            Else
                                hlcbtmx = pc_dat(4)
                                hlcbtposmx = pc_pos(4)
                            End If

                            ' Picks the steepest fall, meaning the most negative value, among
                            ' bp_mxn(7), (5) and (3). This mirrors the rising selection for the
                            ' right side.
                            If (bp_mxn(7) <= bp_mxn(5) And bp_mxn(7) <= bp_mxn(3)) Then
                                aves = pc_dat(9)
                                lwpecps = pc_pos(9)
                                lwpmx = pc_dat(8)
                                lwcbtposmx = pc_pos(8)
                            ElseIf (bp_mxn(3) <= bp_mxn(5) And bp_mxn(3) <= bp_mxn(7)) Then
                                peeksa = pc_dat(1)
                                kdpps = pc_pos(1)
                                hlcbtmx = pc_dat(2)
                                hlcbtposmx = pc_pos(2)
                                peek = pc_dat(3)
                                highpeekpos = pc_pos(3)
                                lwpmx = pc_dat(4)
                                lwcbtposmx = pc_pos(4)
                            Else
                                lwpmx = pc_dat(6)
                                lwcbtposmx = pc_pos(6)
                            End If

                        Else

                            '最高レベル
                            peek = pc_dat(3)
                            ' For any other count, including fewer than five, slots 1–5 are used
                            ' directly. Slots the scan did not fill carry a luminance of 0 and the
                            ' default positions 220–240.
                            highpeekpos = pc_pos(3)

                            '最高レベル
                            peeksa = pc_dat(1)
                            kdpps = pc_pos(1)
                            '最高レベル
                            lwpecps = pc_pos(5)
                            aves = pc_dat(5)
                            hlcbtmx = pc_dat(2)
                            hlcbtposmx = pc_pos(2)
                            lwpmx = pc_dat(4)
                            lwcbtposmx = pc_pos(4)

                        End If

                        '最高レベル

                        If aves > peeksa Then
                            ' Orders the two side peaks so that highpeek is never below lowpeek.
                            ' On a tie, both receive the same value.
                            hlpecmx = aves
                            hlpmx = peeksa
                        Else
                            hlpecmx = peeksa
                            hlpmx = aves
                        End If

                        ' Orders the two caves in the same way.
                        If hlcbtmx > lwpmx Then
                            hlpcmx = hlcbtmx
                            lwpcmx = lwpmx
                        Else
                            hlpcmx = lwpmx
                            lwpcmx = hlcbtmx
                        End If

                        ' msngK(0) is the spread between the side peaks, msngK(1) is the central
                        ' peak above the higher side peak, msngK(2) is the spread between the
                        ' caves, and msngK(3) is the central peak above the higher cave.
                        msngK(0) = hlpecmx - hlpmx
                        msngK(1) = peek - hlpecmx
                        msngK(2) = hlpcmx - lwpcmx
                        msngK(3) = peek - hlpcmx
                        aa_s = Convert.ToInt32(peeksa - hlcbtmx)
                        bb_s = Convert.ToInt32(aves - lwpmx)
                        ' msngK(4) keeps the smaller of the two side peak-to-cave heights.
                        If aa_s > bb_s Then
                            msngK(4) = bb_s
                        Else
                            msngK(4) = aa_s
                        End If

                        ' For a peak of 200, caves of 120 and 100, and side peaks of 150 and 130,
                        ' the calculation is (80 × 2 + 20)/280 × 1000 = 642.86. This is truncated
                        ' to 642, giving a contrast of 64.2.
                        cntrst = Int((msngK(3) * 2 + msngK(2)) / (hlpecmx + hlpmx) * 1000) / 10

                    End If

                    ' This line is reached only when no exception occurred in the block above.
                    result.resultDifferential = True
                Catch ex As Exception
                    .resultDifferential = False
                    pbLogWriter.writeDebug("微分計算中にエラー発生")
                    pbLogWriter.writeError(ex)
                End Try

                ' These assignments run after both success and failure. Values not reached before
                ' a failure keep their initial zeros or default positions.
                .bd_dat = bd_dat
                .bp_mxn = bp_mxn
                .cpeek = peek
                .cppos = highpeekpos
                .ctrst = cntrst
                .ed_dat = ed_dat
                .highcave = hlpcmx
                .highpeek = hlpecmx
                .hosei = aveks
                .kd_mxd = mxd
                .lcave = hlcbtmx
                .lcpos = hlcbtposmx
                .ld_dat = ld_dat
                .lowcave = lwpcmx
                .lowpeek = hlpmx
                .lpeek = peeksa
                .lppos = kdpps
                .msngK = msngK
                .pc_dat = pc_dat
                .pc_pos = pc_pos
                .pcct = pcct
                .rcave = lwpmx
                .rcpos = lwcbtposmx
                .rpeek = aves
                .rppos = lwpecps

            End With

        Catch ex As Exception
            ' Failures outside the differentiation block, such as an array too short for the
            ' crossing scans or a Nothing input, are logged. They are then surfaced as an
            ' application exception carrying a resource message.
            pbLogWriter.writeError(ex)
            Throw New clsMainteAppException(My.Resources.LUMINANCEWAVEFORM_MSG_ERR_LUMINANCE_DATA_ANALYZE)
        End Try
        ' The result is returned only when the outer block completes. A failed differentiation is
        ' reported through resultDifferential, not by an exception.
        Return result

    End Function

End Class
