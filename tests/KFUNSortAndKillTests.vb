Option Compare Text

''' <summary>KFUN 的排序、去重、杀号与质合函数, 按 Fm_data 各视图的调用方式检验。</summary>
Public Class KFUNSortAndKillTests
    Private ReadOnly K As New KFUN

    <Fact>
    Public Sub StrNKeepsOnlyTheDigitsOfThreeJoinedDraws()
        ' Only the digits are kept, so three draws joined without separators still read as
        ' two-digit runs.
        Assert.Equal("010203040506070809101112131415161718", K.F_StrN("01 02 03 04 05 06" & "07 08 09 10 11 12" & "13 14 15 16 17 18"))
        Assert.Equal("2978958978", K.F_StrN("2978958978"))
        Assert.Equal("", K.F_StrN(""))
    End Sub

    <Fact>
    Public Sub PrimeCountsOneAsPrimeAndZeroAsComposite()
        ' 1 counts as prime and 0 as composite, the same split the 合 sums use.
        Dim z() As Integer = {0, 1, 2, 4, 9, 25, 29, 31, 33}
        Dim want() As Integer = {0, 1, 1, 0, 0, 0, 1, 1, 0}
        For i As Integer = 0 To z.Length - 1
            Assert.Equal(want(i), K.F_zh_int(z(i)))
        Next
        Assert.Equal(1, K.F_zh_str("07"))
        Assert.Equal(0, K.F_zh_str("8"))
        Assert.Equal(0, K.F_zh_str(""))
    End Sub

    <Fact>
    Public Sub MediaTopPicksAreTheMostCountedNumbersInOrder()
        Dim cnt(33) As Integer
        cnt(17) = 5 : cnt(9) = 4 : cnt(33) = 4 : cnt(5) = 3 : cnt(12) = 3 : cnt(20) = 1
        ' One index comes back for each slot from 0 to 33, ordered by rising count, so the most
        ' counted are at the end.
        Dim idx() As Integer = K.F_sortIndex(cnt)
        Assert.Equal(34, idx.Length)
        ' 计数相同时下标大的在后: 12 先于 05 入选
        Dim n_cz As String = ""
        ' Reading the last four from the end gives 17 (5), then 33 and 09 (4 each, the larger
        ' index later), then 12 ahead of 05 (3 each).
        For j As Integer = idx.Length - 1 To idx.Length - 4 Step -1
            n_cz = n_cz & Format(idx(j), "00") & " "
        Next
        Assert.Equal("17 33 09 12 ", n_cz)
        ' F_strSort_XX then puts the picks in ascending order.
        Assert.Equal("09 12 17 33", K.F_strSort_XX(Trim(n_cz)))
        Assert.Equal("03 05 08 11 16", K.F_strSort_XX("16 03 11 05 08"))
    End Sub

    <Fact>
    Public Sub TailGroupIsSortedWithoutRepeatsAndKillTailTakesOneByIssueParity()
        ' Digits are sorted, repeats dropped, and the rest joined with spaces.
        Assert.Equal("4 8 9", K.F_sortstr_delr("948", 3))
        Assert.Equal("3 7", K.F_sortstr_delr("737", 3))
        ' The kill digit is removed from the sorted group, then mode 0 takes the first remaining
        ' digit and mode 1 the last. 4 9 gives 4 or 9, 8 9 gives 8, and nothing left gives "".
        Assert.Equal("4", K.F_sortstr_killdelr("489", "8", 1, 0))
        Assert.Equal("9", K.F_sortstr_killdelr("489", "8", 1, 1))
        Assert.Equal("8", K.F_sortstr_killdelr("489", "4", 1, 0))
        Assert.Equal("", K.F_sortstr_killdelr("44", "4", 1, 0))
    End Sub

    <Fact>
    Public Sub KillSameDropsTheHotNumbersFromTheDan()
        ' Numbers that are also in the second list are dropped, and a leading space is trimmed.
        Assert.Equal("05 20", K.F_killSame("05 12 20 07", "03 12 07 30 31 32 33"))
        Assert.Equal("05", K.F_killSame(" 05", ""))
        Assert.Equal("", K.F_killSame(" ", "01"))
    End Sub

    <Fact>
    Public Sub SortStepsOffTheKilledNumberThenOrdersByParity()
        ' The killed 26 steps to 27 when sorting ascending and to 25 when sorting descending,
        ' before the sort.
        Assert.Equal("01 09 17 18 27 33", K.F_Sort_ssq("18 09 17 01 26 33", "26", 6, 0))
        Assert.Equal("33 25 18 17 09 01", K.F_Sort_ssq("18 09 17 01 26 33", "26", 6, 1))
        Assert.Equal("05 10 16", K.F_Sort_blue("10 05 16", "", 3, 0))
        Assert.Equal("16 10 05", K.F_Sort_blue("10 05 16", "", 3, 1))
    End Sub

    <Fact>
    Public Sub FirstAndLastKillsStepOffNumbersAlreadyKilled()
        ' A first number that is killed steps up in mode 0 and down in mode 1; a number that is
        ' not killed stays as it is.
        Assert.Equal("06", K.F_Ssq_ksou("05", "05", 1, 0))
        Assert.Equal("04", K.F_Ssq_ksou("05", "05", 1, 1))
        Assert.Equal("05", K.F_Ssq_ksou("05", "12", 1, 0))
        ' Stepping up past 33 wraps around to 01.
        Assert.Equal("01", K.F_Ssq_kend("33", "33", 1, 0))
        Assert.Equal("28", K.F_Ssq_kend("29", "29", 1, 1))
        ' 首尾配: 避开杀号、杀首、杀尾, 也不与组内已有的号重复
        Dim a As String = K.F_Ssq_fivesou("07 05 10 01 ", "05 06 28", 4, 0)
        Dim b As String = K.F_Ssq_fiveend("32 27 33 28 ", "05 06 28", 4, 1)
        ' In a, 05 is killed, 06 is killed too and 07 is already in the group, so 08 is used. In
        ' b, 28 steps down past 27, which is already there, to 26.
        Assert.Equal("07 08 10 01", a)
        Assert.Equal("32 27 33 26", b)
        ' a is 11 characters long and " / " adds 3 more, so b starts at position 15.
        Assert.Equal("32 27 33 26", Mid(a & " / " & b, 15, 11))
    End Sub

    <Fact>
    Public Sub MissingMediaDataIsAnnounced()
        ' The message is raised on the UI thread, and Said then checks that it was announced.
        UiThread.Run(Sub() K.S_Msg_mediadata())
        Assert.True(UiThread.Said("提示...:上期媒体预测数据未到"))
    End Sub
End Class
