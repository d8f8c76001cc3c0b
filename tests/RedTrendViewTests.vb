Imports zalvizo.My

''' <summary>
''' The red trend views (红球走势图) on the sample draws of zalvizo.mdb (2024001 to 2024070
''' drawn, 2024071 pending), opened through the tree as a user selects them.
''' </summary>
Public Class RedTrendViewTests
    ''' <summary>The row under "开出统计" that holds count k of the cold (column 2), warm (4) and hot (6) lists.</summary>
    Private Shared Function CountRow(ByVal g As DataGridView, ByVal k As Integer) As DataGridViewRow
        For Each r As DataGridViewRow In g.Rows
            If CStr(r.Cells(1).Value) = "开出统计" Then Return g.Rows(r.Index + 1 + k)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Columns whose gap in the row of this period, still open after it, exceeds the "历史最大遗漏"
    ''' row: " header:gap>longest". A longest gap above 154 shows as 0 and is skipped.
    ''' </summary>
    Private Shared Function GapsAboveLongest(ByVal g As DataGridView, ByVal period As String) As String
        Dim s = "", most As DataGridViewRow = Nothing, gap, longest As Integer
        For Each r As DataGridViewRow In g.Rows
            If CStr(r.Cells(1).Value) = "历史最大遗漏" Then most = r
        Next
        For c = 2 To g.ColumnCount - 1
            If Integer.TryParse(CStr(UiThread.RowOf(g, period).Cells(c).Value), gap) AndAlso Integer.TryParse(CStr(most.Cells(c).Value), longest) AndAlso gap > longest AndAlso longest > 0 Then s &= " " & g.Columns(c).HeaderText & ":" & gap & ">" & longest
        Next
        Return s
    End Function

    ''' <summary>The kill digit shown for the next draw, column 5 of the "开奖期" row.</summary>
    Private Shared Function NextKill(ByVal g As DataGridView) As Object
        Return UiThread.RowOf(g, "开奖期").Cells(5).Value
    End Function

    ''' <summary>
    ''' 冷热温号: how many draws had k cold, warm and hot reds, as a share of the draws counted.
    ''' Last 50: the pending 2024071 is shown but not counted, so the shares are of 50 draws.
    ''' 全部: 2024001-006 have no six draws before them and no split, so they are not counted
    ''' (64 draws).
    ''' </summary>
    <Fact>
    Public Sub ColdWarmHotShares()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim g = UiThread.View(f, "冷热温号")
                         ' 18 of 50 drew one cold red, 19 of 50 two warm ones, 12 of 50 four hot ones
                         Assert.Equal("1】  18   36%", CountRow(g, 1).Cells(2).Value)
                         Assert.Equal("2】  19   38%", CountRow(g, 2).Cells(4).Value)
                         Assert.Equal("4】  12   24%", CountRow(g, 4).Cells(6).Value)
                         f.Cmb_d_q.SelectedItem = "全部"
                         ' of 64: no cold red 3 (4.7%), no hot red 1 (1.6%), two warm 26 (40.6%)
                         Assert.Equal("0】   3    5%", CountRow(g, 0).Cells(2).Value)
                         Assert.Equal("0】   1    2%", CountRow(g, 0).Cells(6).Value)
                         Assert.Equal("2】  26   41%", CountRow(g, 2).Cells(4).Value)
                     End Sub)
    End Sub

    ''' <summary>
    ''' AC值 (a trend view counting gaps with the marker KM of Fm_data.RedGaps): only the drawn value is
    ''' marked; every other counter goes on growing. 2024069 has AC 8, 2024070 AC 3.
    ''' </summary>
    <Fact>
    Public Sub GapCountersMarkOnlyTheDrawnValue()
        UiThread.Run(Sub()
                         Dim g = UiThread.View(UiThread.OpenData(), "AC值")
                         Dim r = UiThread.RowOf(g, "2024070")
                         Assert.Equal(3, r.Cells(2).Value)
                         Assert.Equal("●", r.Cells(3 + 3).Value)
                         Assert.Equal(23, r.Cells(3 + 4).Value)
                         Assert.Equal(14, UiThread.RowOf(g, "2024069").Cells(3 + 3).Value)
                         '历史最大遗漏 of AC 4 takes its gap still open at 2024070
                         Assert.Equal(23, g.Rows(g.RowCount - 1).Cells(3 + 4).Value)
                     End Sub)
    End Sub

    ''' <summary>历史最大遗漏 takes the gap still open after the last draw as well as those a hit closed.</summary>
    <Fact>
    Public Sub LongestGapsTakeTheGapStillOpen()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData(), s = ""
                         For Each v In {"红球遗漏", "位号余数", "位尾余数", "尾余遗漏", "常规个数", "特殊个数", "区间分布"}
                             Dim a = GapsAboveLongest(UiThread.View(f, v), "2024070")
                             If a <> "" Then s &= v & a & "; "
                         Next
                         Assert.Equal("", s)
                         ' 区间分布 1-5-0 not drawn since its starting gap of 17: open for 17 + 70 draws
                         Assert.Equal(87, f.Dgw_v.Rows(f.Dgw_v.RowCount - 1).Cells(3 + 10).Value)
                     End Sub)
    End Sub

    ''' <summary>
    ''' 2024071 drawn as a user enters it (02 07 11 19 25 32 + 05), so no period is pending.
    ''' 冷热温号 counts 2024071 (cold 25, warm 02 07 11 32, hot 19) among 50 draws. The kill digits
    ''' for the next draw (出尾遗漏 as shown when Mprg is not 0, and 尾余遗漏) come from the latest
    ''' draws, the same as once 2024072 is added.
    ''' </summary>
    <Fact>
    Public Sub EveryPeriodDrawn()
        UiThread.Run(Sub()
                         Try
                             UiThread.StartProgram()
                             MyProject.Forms.Fm_main.Mprg = 1
                             Dim tb = MyProject.Forms.Fm_start.ZalvizoDataSet.tb
                             tb.Rows(70)(1) = "02 07 11 19 25 32" : tb.Rows(70)(2) = "05"
                             MyProject.Forms.Fm_main.Tsb_data.PerformClick()
                             UiThread.Pump(100)
                             Dim f = MyProject.Forms.Fm_data
                             Dim g = UiThread.View(f, "冷热温号")
                             Dim r = UiThread.RowOf(g, "2024071")
                             Assert.Equal(New Object() {1, 4, 1}, {r.Cells(3).Value, r.Cells(5).Value, r.Cells(7).Value})
                             Assert.Equal(50, UiThread.RowOf(g, "统计期").Cells(1).Value)
                             Dim kill1 = NextKill(UiThread.View(f, "出尾遗漏")), kill2 = NextKill(UiThread.View(f, "尾余遗漏"))
                             tb.Rows.Add("2024072", "", "")
                             Assert.Equal(NextKill(UiThread.View(f, "出尾遗漏")), kill1)
                             Assert.Equal(NextKill(UiThread.View(f, "尾余遗漏")), kill2)
                         Finally
                             MyProject.Forms.Fm_main.Mprg = 0
                         End Try
                     End Sub)
    End Sub

    ''' <summary>连号位置 reads the draws in their order while the main window's grid is sorted newest first.</summary>
    <Fact>
    Public Sub LinkSeatWithTheMainGridSorted()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim seen = Function() String.Join(",", UiThread.RowOf(UiThread.View(f, "连号位置"), "2024070").Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
                         Dim gaps = seen()
                         MyProject.Forms.Fm_main.Dgw_d.Sort(MyProject.Forms.Fm_main.Dgw_d.Columns(0), System.ComponentModel.ListSortDirection.Descending)
                         UiThread.View(f, "区间分布")
                         Assert.NotNull(UiThread.RowOf(UiThread.View(f, "连号位置"), "2024070"))
                         Assert.Equal(gaps, seen())
                     End Sub)
    End Sub

    ''' <summary>Opens the view and gives column c of row 2024070 (the gap open after it) and of the last row (历史最大遗漏).</summary>
    Private Shared Function Gaps(ByVal f As zalvizo.Fm_data, ByVal text As String, ByVal c As Integer) As String
        Dim g = UiThread.View(f, text)
        Return UiThread.RowOf(g, "2024070").Cells(c).Value & "/" & g.Rows(g.RowCount - 1).Cells(c).Value
    End Function

    ''' <summary>
    ''' 历史最大遗漏 takes the gap still open after the last draw, also for a value never drawn at all.
    ''' </summary>
    <Fact>
    Public Sub OpenGapsCountInTheLongestGaps()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Assert.Equal("96/96", Gaps(f, "偏度", 3 + 16))
                         Assert.Equal("68/68", Gaps(f, "跨度", 16 - 2))
                         Assert.Equal("19/19", Gaps(f, "开奖合", 3 + 6))
                         Assert.Equal("99/99", Gaps(f, "3/4位差", 2 + 14))
                         Assert.Equal("70/70", Gaps(f, "对称指数", 3 + 3))
                         '五行: 金 of the second number
                         Assert.Equal("19/19", Gaps(f, "五行", 8))
                     End Sub)
    End Sub
End Class
