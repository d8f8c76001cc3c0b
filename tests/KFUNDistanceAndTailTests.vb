Option Compare Text

'KFUN 的散度、偏度、对称、间距、尾组、邻号、重号与胆码函数的测试, 按 Fm_data 各视图的调用方式调用。
Public Class KFUNDistanceAndTailTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own KFUN.
    ''' </summary>
    Private ReadOnly K As New KFUN
    Private Const D As String = "03 07 12 19 25 33"   '相邻差 4 5 7 6 8, 尾数 3 7 2 9 5 3

    <Fact>
    Public Sub ScatterIsTheLargestNearestDistanceWithinTheDraw()
        ' Each number's distance to its nearest neighbour in the same draw is taken and the
        ' largest is kept. In D, 33's nearest is 25, which gives 8; for 01 02 03 04 05 33 the
        ' largest is 33 − 05 = 28.
        Assert.Equal(8, K.F_scatter(D, 1))
        Assert.Equal(28, K.F_scatter("01 02 03 04 05 33", 1))
        Assert.Equal(1, K.F_scatter("01 02 10 11 20 21", 1))
        Assert.Equal(0, K.F_scatter("", 1))
    End Sub

    <Fact>
    Public Sub SlantIsTheLargestNearestDistanceToTheLastDraw()
        ' Each number is measured to the nearest number of the other draw. 33 is 27 from 06, the
        ' largest distance, while 03 is 0 from 03.
        Assert.Equal(27, K.F_slant(D, "01 02 03 04 05 06", 1))
        Assert.Equal(2, K.F_slant("05 10 15 20 25 30", "03 08 13 18 23 28", 1))
        Assert.Equal(0, K.F_slant(D, D, 1))
        Assert.Equal(0, K.F_slant(D, "", 1))
        Assert.Equal(0, K.F_slant("", D, 1))
    End Sub

    <Fact>
    Public Sub SymmetryCountsPairsAroundSeventeen()
        ' Pairs that add up to 34 count: 01+33, 05+29 and 12+22.
        Assert.Equal(3, K.F_symmetry("01 05 12 22 29 33"))
        Assert.Equal(1, K.F_symmetry("10 16 17 18 20 30"))
        Assert.Equal(0, K.F_symmetry("01 02 03 04 05 06"))
    End Sub

    <Fact>
    Public Sub GapSumAndTailPositionProductSumWithTheirUnitsDigits()
        ' The gap sum adds the numbers strictly between neighbours, each difference less one; mode
        ' 1 keeps the units digit, 25 → 5.
        Assert.Equal(25, K.F_jianqu(D, 0, 1))        '3+4+6+5+7
        Assert.Equal(5, K.F_jianqu(D, 1, 1))
        Assert.Equal(0, K.F_jianqu("01 02 03 04 05 06", 0, 1))
        Assert.Equal(0, K.F_jianqu("", 1, 1))
        Assert.Equal(2, K.F_WeiWeijihe(D, 1, 1))     '3+14+6+36+25+18 = 102
        Assert.Equal(99, K.F_strHe(D, 0))
        Assert.Equal(0, K.F_strHe("", 0))
    End Sub

    <Fact>
    Public Sub TailGroupAndItsMatchWithThePredictedTails()
        ' The distinct tails 3 7 2 9 5 come back sorted and joined with no separator, and F_Weizu
        ' counts them.
        Assert.Equal("23579", K.F_WeizuStr(D))
        Assert.Equal(5, K.F_Weizu(D))
        Assert.Equal(3, K.F_Weizu("01 11 21 02 03 13"))
        Assert.Equal("", K.F_WeizuStr(""))
        ' Of the predicted tails, 5 and 9 occur in 23579.
        Assert.Equal(2, K.F_SameWeiYN(K.F_WeizuStr(D), "1 5 9"))
        Assert.Equal(0, K.F_SameWeiYN(K.F_WeizuStr(D), "0 4 6"))
        Assert.Equal(0, K.F_SameWeiYN(K.F_WeizuStr(""), "1 5 9"))
    End Sub

    <Fact>
    Public Sub SameNumbersAreCountedInAnyTwoDigitList()
        Assert.Equal(3, K.F_TSameSSQ("01 02 03 04 05 06", "02 04 06 08 10 12"))
        Assert.Equal(1, K.F_TSameSSQ("05", "03 05 07 09"))
        ' A "/" works as a separator as well as a space.
        Assert.Equal(2, K.F_TSameSSQ(D, "07/33"))
        Assert.Equal(0, K.F_TSameSSQ("", "01 02"))
        Assert.Equal(0, K.F_TSameSSQ(D, ""))
    End Sub

    <Fact>
    Public Sub TailRemainderPatternGivesTheGroupIndex()
        Assert.Equal(1, K.F_WeiYuNum(D))                      '尾 2 3 5 7 9: 余0 两个, 余1 一个, 余2 两个 = 212
        Assert.Equal(3, K.F_WeiYuNum("01 02 03 04 05 06"))    '222
        Assert.Equal(4, K.F_WeiYuNum("10 13 16 21 22 30"))    '尾 0 1 2 3 6 = 311
        Assert.Equal(7, K.F_WeiYuNum("01 02 11 12 21 31"))    '011: 其它
    End Sub

    <Fact>
    Public Sub NeighboursOfTheLastDrawLeaveOutItsOwnNumbers()
        ' The neighbours ±1 of each number are taken, and those outside 01-33 or already in the
        ' draw are dropped: 00 and 34 go, and so do 05, 06, 32 and 33.
        Assert.Equal("02 04 07 19 21 31", K.F_lingHao("01 05 06 20 32 33"))
        Assert.Equal("", K.F_lingHao(""))
    End Sub

    <Fact>
    Public Sub SpecialCountsRepeatedFromTheLastDraw()
        '与上期相同的号码: 五项中只有匹配个数随上上期而变 (6 对 3)
        Assert.Equal(5, K.F_tsuNum(D, D, D))
        Assert.Equal(4, K.F_tsuNum(D, D, "03 08 12 20 26 33"))
    End Sub

    <Fact>
    Public Sub BankersAreTheTwoNumbersNearestTheKillNumberAtMostFourInAll()
        ' The two numbers nearest the kill number come back in ascending order: 19 is 3 away from
        ' 16 and 12 is 4 away.
        Assert.Equal("12 19", K.F_ssqDan(D, "16"))
        Assert.Equal("19 25", K.F_ssqDan(D, "22"))       '距离同为 3
        Assert.Equal("07 19", K.F_ssqDan("07 12 19", "12")) '杀号本身不取
        Assert.Equal("", K.F_ssqDan("", "16"))
        ' Duplicates count once and 16 itself is skipped. The four nearest are 19 (3), 12 (4), 05
        ' and 27 (11 each), so 30, at 14, is left out, and the result is sorted.
        Assert.Equal("05 12 19 27", K.F_minNum("19 05 12 05 27 16 30", "16"))
        Assert.Equal("", K.F_minNum("", "16"))
    End Sub
End Class
