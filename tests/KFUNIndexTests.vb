Option Compare Text

''' <summary>KFUN 的 AC值、跨度、区间、号段、五行、连号与各类指数函数, 按 Fm_data 各视图的调用方式检验; 期望值均为手算。</summary>
Public Class KFUNIndexTests
    Private ReadOnly K As New KFUN
    Private Const A As String = "03 07 12 19 25 33"

    <Fact>
    Public Sub ACValueIsDistinctDifferencesLessFive()
        ' All 15 pairwise differences of A are distinct, so 15 − 5 = 10. 01-06 has only 5 distinct
        ' differences, which gives 0; 01 02 03 10 20 30 has 13, which gives 8.
        Assert.Equal(10, K.F_AC(A, 1, 6))
        Assert.Equal(0, K.F_AC("01 02 03 04 05 06", 1, 6))
        Assert.Equal(8, K.F_AC("01 02 03 10 20 30", 1, 6))
        Assert.Equal(0, K.F_AC("", 1, 6))
    End Sub

    <Fact>
    Public Sub SpanIsMaxLessMinAndEdgeDistanceIsWhatTheSpanLeaves()
        Assert.Equal(30, K.F_Kuadu(A, 1))
        Assert.Equal(23, K.F_Kuadu("05 10 15 20 25 28", 1))
        ' F_bju is the room left at both edges, 32 less the span: (03 − 1) + (33 − 33) = 2 and (05
        ' − 1) + (33 − 28) = 9.
        Assert.Equal(2, K.F_bju(A, 2))
        Assert.Equal(9, K.F_bju("05 10 15 20 25 28", 2))
    End Sub

    <Fact>
    Public Sub IntervalCountsTheThreeZonesAsTheViewPatterns()
        ' The zone edges fall between 11 and 12 and between 22 and 23: 11 alone is in the first
        ' zone, 12 13 22 in the second and 23 24 in the third.
        Assert.Equal("1-3-2", K.F_Interval_ssq("11 12 13 22 23 24"))
        Assert.Equal("0-0-0", K.F_Interval_ssq(""))
    End Sub

    <Fact>
    Public Sub KindCountsBigOddAndPrime()
        ' Mode 0 counts big numbers, mode 1 odd and mode 2 prime. Here 17 29 30 count as big but
        ' 16 does not, and 01 counts as prime along with 02 17 29.
        Assert.Equal(3, K.F_KindHaoNum("01 02 16 17 29 30", 0))
        Assert.Equal(3, K.F_KindHaoNum("01 02 16 17 29 30", 1))
        Assert.Equal(4, K.F_KindHaoNum("01 02 16 17 29 30", 2))
        Assert.Equal(5, K.F_KindHaoNum(A, 1))
    End Sub

    <Fact>
    Public Sub LinksCountNeighbourPairsOneApart()
        ' Each adjacent pair one apart counts, so the run 01 02 03 gives two and 20 21 gives one.
        Assert.Equal(3, K.F_Links("01 02 03 10 20 21", 0))
        Assert.Equal(0, K.F_Links(A, 0))
    End Sub

    <Fact>
    Public Sub SpecialLinksCountLinkedTailPairsWithoutNineToZero()
        ' Pairs of consecutive distinct tails count. A's tails give only 2-3, while 10-15 give 0-1
        ' through 4-5; 9 and 0 are not linked.
        Assert.Equal(1, K.F_SpecLink(A))
        Assert.Equal(5, K.F_SpecLink("10 11 12 13 14 15"))
        Assert.Equal(0, K.F_SpecLink("09 10 20 29 30 33"))
    End Sub

    <Fact>
    Public Sub SumGroupFollowsTheGroupBounds()
        ' Sums from 51 to 90 fall in group 1, 91 in group 2, 106 in group 3 and 121 to 135 in
        ' group 4; 50 and 136 give 0.
        Assert.Equal(0, K.F_heDuan("01 02 03 04 07 33")) '50
        Assert.Equal(1, K.F_heDuan("01 02 03 04 08 33")) '51
        Assert.Equal(1, K.F_heDuan("10 12 14 16 18 20")) '90
        Assert.Equal(2, K.F_heDuan("10 12 14 16 18 21")) '91
        Assert.Equal(3, K.F_heDuan("10 12 14 17 20 33")) '106
        Assert.Equal(4, K.F_heDuan("15 17 19 21 23 26")) '121
        Assert.Equal(4, K.F_heDuan("18 20 22 24 25 26")) '135
        Assert.Equal(0, K.F_heDuan("18 20 22 24 25 27")) '136
    End Sub

    <Fact>
    Public Sub SegmentsGiveSevenCountsAndTheEmptyCount()
        Dim n(6) As Integer
        ' Mode 0 returns seven segment counts, copied into an array of seven before comparing.
        ' Mode 1 returns how many segments are empty, here the two zeros.
        For p = 0 To K.F_haoduan("05 06 09 10 28 29", 0).length - 1
            n(p) = K.F_haoduan("05 06 09 10 28 29", 0)(p)
        Next
        Assert.Equal(New Integer() {1, 2, 1, 0, 0, 1, 1}, n)
        Dim kd As Integer = K.F_haoduan("05 06 09 10 28 29", 1)
        Assert.Equal(2, kd)
    End Sub

    <Fact>
    Public Sub FiveElementsFollowTheTailDigit()
        Dim wx() As Integer
        wx = K.F_WX(A, 6, 0)
        ' Tails 3 7 2 9 5 3 map to codes: 3 → 1 木, 7 and 2 → 3 火, 9 → 0 金, 5 → 4 土. Mode 1 gives
        ' the names instead of the codes.
        Assert.Equal(New Integer() {1, 3, 3, 0, 4, 1}, wx)
        Dim mc As String = K.F_WX(A, 6, 1)
        Assert.Equal("木火火金土木", mc)
        wx = K.F_WX("10", 7, 0)
        ' A single number yields a one-entry result although 7 is passed. Tail 0 is 4 (土) and tail
        ' 6 is 水.
        Assert.Equal(New Integer() {4}, wx)
        mc = K.F_WX("06", 7, 1)
        Assert.Equal("水", mc)
    End Sub

    <Fact>
    Public Sub ToHeartCountsTheCentreZoneUpToFour()
        Assert.Equal(2, K.F_ToHeart("11 12 22 23 30 31"))
        ' Six numbers from 12 to 22 still give 4, the cap.
        Assert.Equal(4, K.F_ToHeart("12 13 14 15 16 22"))
    End Sub

    <Fact>
    Public Sub PolymerizeIsTheFullestZoneLessTwo()
        ' The zones are those of F_Interval_ssq. A has 2 in each zone, so 2 − 2 = 0; four in the
        ' first zone gives 2, and six in the middle gives 4.
        Assert.Equal(0, K.F_Polymerize(A))
        Assert.Equal(2, K.F_Polymerize("01 02 03 04 20 30"))
        Assert.Equal(4, K.F_Polymerize("12 13 14 15 16 17"))
    End Sub

    <Fact>
    Public Sub SamePlaceSwingIsTheMeanChangeInStepsOfThree()
        ' Place-by-place differences are summed and divided by 6. 2+3+3+3+3+3 = 17 → 2.83 gives 0,
        ' and 18 → 3 gives 1; 19+23+25+26+27+27 = 147 → 24.5 gives 4.
        Assert.Equal(0, K.F_boli(A, "05 10 15 22 28 30")) '17/6
        Assert.Equal(1, K.F_boli(A, "05 10 15 22 29 30")) '18/6
        Assert.Equal(4, K.F_boli("20 25 28 30 32 33", "01 02 03 04 05 06")) '147/6
        Assert.Equal(0, K.F_boli(A, ""))
    End Sub

    <Fact>
    Public Sub ComplexityCountsHighACNoLinkNoRepeatAndFiveTails()
        Assert.Equal(4, K.F_Acss(A, "01 02 04 05 06 08"))
        Assert.Equal(3, K.F_Acss(A, "01 02 03 04 05 06"))
        ' This draw has links, repeats 03 from A and has only four tails, so its score of 1 can
        ' only come from its AC of 8.
        Assert.Equal(1, K.F_Acss("01 02 03 10 20 30", A))
        Assert.Equal(0, K.F_Acss("01 02 03 11 12 13", "01 02 03 04 05 06"))
    End Sub

    <Fact>
    Public Sub RepeatScoreCountsTheFiveCountsEqualToTheDrawBefore()
        Assert.Equal(5, K.F_cguiNum("02 09 15 19 21 29", A, "01 02 03 04 05 06"))
        Assert.Equal(1, K.F_cguiNum("03 05 11 17 19 27", A, "01 02 03 04 05 06"))
        ' With both earlier draws empty the result is still 1, not 0.
        Assert.Equal(1, K.F_cguiNum("02 09 15 19 21 29", "", ""))
    End Sub
End Class
