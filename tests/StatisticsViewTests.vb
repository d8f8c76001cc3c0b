Imports zalvizo.My

''' <summary>
''' The statistics tables (红球统计表, 蓝球统计表) and the gap tables beside them on the sample draws of
''' zalvizo.mdb, opened through the tree as a user selects them.
''' </summary>
Public Class StatisticsViewTests
    Private Shared Function Cells(ByVal g As DataGridView, ByVal period As String, ByVal c0 As Integer, ByVal c1 As Integer) As Object()
        Dim r = UiThread.RowOf(g, period)
        If r Is Nothing Then Return Nothing
        Return Enumerable.Range(c0, c1 - c0 + 1).Select(Function(c) r.Cells(c).Value).ToArray()
    End Function

    <Fact>
    Public Sub FiveSumsUnderTheirHeaders()
        UiThread.Run(Sub()
                         Dim g = UiThread.OpenView(UiThread.OpenData(), "五项重合")
                         Assert.Equal({"开奖合", "首尾合", "前3位合", "中4位合", "后3位合"}, Enumerable.Range(2, 5).Select(Function(c) g.Columns(c).HeaderText).ToArray())
                         ' 2024069 "10 12 16 20 29 30": all 117, 1st+6th 40, 1st-3rd 38, 2nd-5th 77, 4th-6th 79
                         Assert.Equal(New Object() {7, 0, 8, 7, 9}, Cells(g, "2024069", 2, 6))
                         ' 2024067 "02 06 09 11 14 30": 2nd-5th 40, 4th-6th 55
                         Assert.Equal(New Object() {0, 5}, Cells(g, "2024067", 5, 6))
                         ' 2024070 "04 05 18 19 20 33" (9, 7, 7, 2, 2) shares none with 2024069
                         Assert.Equal(0, Cells(g, "2024070", 7, 7)(0))
                     End Sub)
    End Sub

    ''' <summary>
    ''' The count tables of 红球统计表 and 对号遗漏: a gap or run still open at the last draw counts in
    ''' its maximum, so no maximum is below its current value.
    ''' </summary>
    <Fact>
    Public Sub OpenRunsCountInTheMaxima()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         For Each v In {"红球次数", "红尾次数", "红AC值", "红散度", "红偏度", "红跨度", "红和值", "红3/4位差"}
                             For Each r As DataGridViewRow In UiThread.OpenView(f, v).Rows
                                 Assert.True(Val(r.Cells(2).Value) >= Val(r.Cells(3).Value), v & " " & r.Cells(0).Value.ToString & " 最大遗漏")
                                 Assert.True(Val(r.Cells(4).Value) >= Val(r.Cells(5).Value), v & " " & r.Cells(0).Value.ToString & " 最大连出")
                             Next
                         Next
                         ' 13 last drawn in 2024043, 27 draws ago; 3/4位差 7 last in 2024034
                         Assert.Equal(" 27", UiThread.OpenView(f, "红球次数").Rows(12).Cells(2).Value)
                         Assert.Equal(" 36", UiThread.OpenView(f, "红3/4位差").Rows(6).Cells(2).Value)
                         ' 对号遗漏: the same gap of 13 is its 历史最大遗漏
                         Dim g = UiThread.OpenView(f, "对号遗漏")
                         Assert.Equal("13", g.Columns(18).HeaderText)
                         Assert.Equal(27, CInt(UiThread.RowOf(g, "2024070").Cells(18).Value))
                         Assert.Equal(27, CInt(g.Rows(g.RowCount - 1).Cells(18).Value))
                     End Sub)
    End Sub

    ''' <summary>
    ''' 最大遗漏 / 历史最大遗漏 take a gap still open after 2024070: 红球合 tail 5 was last drawn 30
    ''' draws ago, its longest gap before being 28; blue 03 is never drawn (78 draws with its
    ''' starting gap), blue tail 2 last came in 2024046 (blue 12, 24 draws ago).
    ''' </summary>
    <Fact>
    Public Sub SumAndBlueGapTablesTakeTheOpenGap()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Assert.Equal(New Object() {" 30", " 30"}, Cells(UiThread.OpenView(f, "红球合"), "5", 2, 3))
                         Dim g = UiThread.OpenView(f, "蓝球遗漏")
                         Assert.Equal("历史最大遗漏", g.Rows(g.RowCount - 1).Cells(1).Value)
                         Assert.Equal(78, g.Rows(g.RowCount - 1).Cells(5).Value)
                         g = UiThread.OpenView(f, "蓝尾遗漏")
                         Assert.Equal("历史最大遗漏", g.Rows(g.RowCount - 1).Cells(1).Value)
                         Assert.Equal(24, g.Rows(g.RowCount - 1).Cells(6).Value)
                     End Sub)
    End Sub

    ''' <summary>
    ''' The longest gaps and streaks of the blue views count the ones still running at the last
    ''' draw. With 06 drawn in 2024061 (for 16) and 2024070 (for 07), group A (04 08 12 16) last
    ''' comes in 2024060 and 火 (tails 2 and 7) in 2024050.
    ''' </summary>
    <Fact>
    Public Sub LongestGapsTakeTheGapStillRunning()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim tb = MyProject.Forms.Fm_start.ZalvizoDataSet.tb
                         tb.Rows(60)(2) = "06" : tb.Rows(69)(2) = "06"
                         MyProject.Forms.Fm_main.Tsb_data.PerformClick()
                         UiThread.Pump(100)
                         Dim f = MyProject.Forms.Fm_data
                         ' 历史最大遗漏 of A and of 火
                         Dim g = UiThread.OpenView(f, "蓝球分组")
                         Assert.Equal(10, CInt(g.Rows(g.RowCount - 1).Cells(4).Value))
                         g = UiThread.OpenView(f, "蓝球五行")
                         Assert.Equal(20, CInt(g.Rows(g.RowCount - 1).Cells(7).Value))
                         ' 最大遗漏 and 最大连出 are at least 当前遗漏 and 当前连出 (02 has 35 and 03 70 now)
                         For Each v In {"蓝球次数", "蓝尾次数", "分组统计"}
                             For Each r As DataGridViewRow In UiThread.OpenView(f, v).Rows
                                 Assert.True(CInt(r.Cells(2).Value) >= CInt(r.Cells(3).Value), v & r.Index)
                                 Assert.True(CInt(r.Cells(4).Value) >= CInt(r.Cells(5).Value), v & r.Index)
                             Next
                         Next
                     End Sub)
    End Sub
End Class
