''' <summary>
''' Views of Fm_data.15 to .20 and .29 on the sample draws of zalvizo.mdb, opened through the tree
''' as a user selects them.
''' </summary>
Public Class FmDataViews3Tests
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
    ''' 红4胆(实验项) over "10期" checks 2024061 to 2024066: a run still open at 2024066 counts
    ''' towards 最大连错/最大连对 (banker 1 hits 065 and 066; banker 3 misses 064 and 066, with no
    ''' banker 3 on 065; banker 4 misses 066 only).
    ''' </summary>
    <Fact>
    Public Sub BankerRunsCountTheOpenRun()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         f.Cmb_d_q.SelectedItem = "10期"
                         Dim g = UiThread.OpenView(f, "红4胆(实验项)")
                         Dim s = UiThread.RowOf(g, "统计期数").Index
                         Assert.Equal(6, g.Rows(s).Cells(1).Value)
                         Dim cols = {3, 5, 7, 9}
                         Assert.Equal({"2", "4", "2", "1"}, cols.Select(Function(c) CStr(g.Rows(s + 4).Cells(c).Value)).ToArray())
                         Assert.Equal({"2", "1", "3", "0"}, cols.Select(Function(c) CStr(g.Rows(s + 5).Cells(c).Value)).ToArray())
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
End Class
