Imports System.Reflection
Imports zalvizo.My

''' <summary>
''' The analysis window on the sample draws of zalvizo.mdb (2024001 to 2024070 drawn, 2024071
''' pending): views opened through the tree as a user selects them, and the rules they use.
''' </summary>
Public Class FmDataTests
    <Fact>
    Public Sub RedTrendViews()
        ' The whole test runs inside the lambda passed to UiThread.Run, and every check acts on
        ' the one window OpenData returns, so each check sees the state the previous selection
        ' left.
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         ' 71 rows: the 70 drawn periods plus the pending 2024071.
                         Assert.Equal(71, f.Dgw_d.RowCount)
                         ' 红球开奖 opens first: the last 50 draws, ● under each drawn number, counts below
                         Dim g = f.Dgw_v
                         Assert.Equal("当前:红球开奖", f.lb_wn_data.Text)
                         ' Fifty draws end at 2024070, so the first row is 2024070 − 49 = 2024021.
                         Assert.Equal("2024021", g.Rows(0).Cells(0).Value)
                         Assert.Equal("2024070", g.Rows(49).Cells(0).Value)
                         ' Red n sits in column n + 1, after the period column: 04 is column 5, 02
                         ' is column 3 and 20 is column 21.
                         Assert.Equal("●", g.Rows(49).Cells(5).Value)   '04 of "04 05 18 19 20 33"
                         Assert.Null(g.Rows(49).Cells(3).Value)        '02
                         ' The last row holds the count for each number over the shown draws, in
                         ' the same columns as the marks.
                         Assert.Equal(15, g.Rows(g.RowCount - 1).Cells(21).Value) '20 drawn 15 times in 50
                         ' another count of draws re-opens the open view
                         f.Cmb_d_q.SelectedItem = "30期"
                         ' With 30 draws the first row becomes 2024070 − 29 = 2024041, and setting
                         ' the combo alone rebuilds the grid that g already refers to.
                         Assert.Equal("2024041", g.Rows(0).Cells(0).Value)
                         ' Rows 0 to 29 hold the draws, so row 31 lies two rows past them, and its
                         ' column 1 must read 30, the new number of draws.
                         Assert.Equal(30, g.Rows(31).Cells(1).Value)
                         ' 冷热温号: 2024070 against 2024064-069: cold, warm, hot reds and how many it drew of each
                         Dim r = UiThread.RowOf(UiThread.OpenView(f, "冷热温号"), "2024070")
                         ' The lists in columns 2, 4 and 6 hold 10 + 6 + 17 = 33 numbers, so each
                         ' red falls in exactly one of them. 2024070 drew 04 and 19 from the
                         ' first, 05 and 33 from the second, and 18 and 20 from the third, hence
                         ' 2, 2, 2 in columns 3, 5 and 7.
                         Assert.Equal("04 13 17 19 21 22 24 25 26 31", r.Cells(2).Value)
                         Assert.Equal("05 07 08 23 32 33", r.Cells(4).Value)
                         Assert.Equal("01 02 03 06 09 10 11 12 14 15 16 18 20 27 28 29 30", r.Cells(6).Value)
                         Assert.Equal(New Object() {2, 2, 2}, {r.Cells(3).Value, r.Cells(5).Value, r.Cells(7).Value})
                         ' The pending period has no draw, so its count column shows ? instead of
                         ' a number.
                         Assert.Equal("?", UiThread.RowOf(g, "2024071").Cells(3).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheMainGridsCurrentRowLeavesTheAnalysisWindowWorking()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim main = MyProject.Forms.Fm_main
                         ' a row but the first is current before the window opens, and another while it is open
                         main.Dgw_d.CurrentCell = main.Dgw_d.Rows(4).Cells(0)
                         main.Tsb_data.PerformClick()
                         UiThread.Pump(100)
                         main.Dgw_d.CurrentCell = main.Dgw_d.Rows(9).Cells(1)
                         UiThread.Pump(100)
                         Dim f = MyProject.Forms.Fm_data
                         ' The binding source follows the main grid to position 9, yet the window
                         ' still shows all 71 rows and the last 50 draws up to 2024070.
                         Assert.Equal(9, MyProject.Forms.Fm_start.TbBindingSource.Position)
                         Assert.Equal(71, f.Dgw_d.RowCount)
                         Assert.Equal("当前:红球开奖", f.lb_wn_data.Text)
                         Assert.Equal("2024070", f.Dgw_v.Rows(49).Cells(0).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub BlueTrendViews()
        UiThread.Run(Sub()
                         Dim g = UiThread.OpenView(UiThread.OpenData(), "蓝球开奖")
                         ' In the blue view column 2 holds the drawn blue, and blue n is marked in
                         ' column n + 2, so 07 is column 9.
                         Assert.Equal("07", g.Rows(49).Cells(2).Value)
                         Assert.Equal("●", g.Rows(49).Cells(9).Value)
                         Assert.Equal(3, g.Rows(g.RowCount - 1).Cells(9).Value) '07 drawn 3 times in 50
                     End Sub)
    End Sub

    <Fact>
    Public Sub RedStatistics()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim g = UiThread.OpenView(f, "红球次数")
                         ' Counts come back as text padded with a leading space, in rows ordered
                         ' by number: row 0 is 01 and row 32 is 33.
                         Assert.Equal(New Object() {"01", " 11"}, {g.Rows(0).Cells(0).Value, g.Rows(0).Cells(1).Value})
                         Assert.Equal(New Object() {"33", " 24"}, {g.Rows(32).Cells(0).Value, g.Rows(32).Cells(1).Value})
                         ' 默认合 of 2024070 "04 05 18 19 20 33": 投注合 99 → 9, 大码合 90 → 0, 小码合 9
                         g = UiThread.OpenView(f, "默认合")
                         Dim r = UiThread.RowOf(g, "2024070")
                         ' Each 合 keeps only the units digit of its sum; the big reds of 2024070
                         ' are 18 19 20 33 and the small ones are 04 05.
                         Assert.Equal(New Object() {9, 0, 9}, {r.Cells(2).Value, r.Cells(3).Value, r.Cells(4).Value})
                     End Sub)
    End Sub

    <Fact>
    Public Sub BlueStatistics()
        UiThread.Run(Sub()
                         Dim g = UiThread.OpenView(UiThread.OpenData(), "蓝球次数")
                         ' blue 07: 5 times in 70 draws, drawn last (gap 0), 5 of 71 rows → 7%
                         Assert.Equal("07", g.Rows(6).Cells(0).Value)
                         ' Column 1 is the count, column 3 the gap since the number was last
                         ' drawn, and column 6 the share. 5 / 71 = 7.04% is shown rounded and
                         ' space-padded.
                         Assert.Equal(5, g.Rows(6).Cells(1).Value)
                         Assert.Equal(0, g.Rows(6).Cells(3).Value)
                         Assert.Equal(" 7%", g.Rows(6).Cells(6).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub RedPredictions()
        UiThread.Run(Sub()
                         Dim g = UiThread.OpenView(UiThread.OpenData(), "红球1-5项")
                         ' the pending period is predicted and not checked; the checked ones are counted
                         Dim r = UiThread.RowOf(g, "2024071")
                         Assert.Equal("?", r.Cells(3).Value)
                         Dim s = UiThread.RowOf(g, "统计期数")
                         ' The 统计期数 row counts the checked periods, which are the rows above the
                         ' pending one, so it must equal that row's index.
                         Assert.Equal(r.Index, s.Cells(1).Value)
                         Dim ok = 0
                         ' The ticks are counted by hand over the same rows and compared with the
                         ' total the view writes in column 3 of the 当前: row.
                         For i = 0 To r.Index - 1
                             If CStr(g.Rows(i).Cells(3).Value) = "√" Then ok += 1
                         Next
                         Assert.Equal(ok, UiThread.RowOf(g, "当前:").Cells(3).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub BluePrediction()
        UiThread.Run(Sub()
                         Dim g = UiThread.OpenView(UiThread.OpenData(), "蓝球预测项")
                         ' Both the pending period and the last drawn one must get a row in the
                         ' blue prediction view.
                         Assert.NotNull(UiThread.RowOf(g, "2024071"))
                         Assert.NotNull(UiThread.RowOf(g, "2024070"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ViewsOfARegisteredCopy()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         ' These three entries are absent from the tree of the default window, and
                         ' each must open with rows once OpenData(1) is used.
                         Dim hidden = {"自定号组", "红球分类容错", "热出预测验证"}
                         For Each t In hidden
                             Assert.Null(UiThread.FindNode(f.TVW.Nodes, t))
                         Next
                         ' In the OpenData(1) mode the same view has one more column, 16 instead
                         ' of 15.
                         Assert.Equal(15, UiThread.OpenView(f, "出尾遗漏").ColumnCount)
                         Try
                             f = UiThread.OpenData(1)
                             For Each t In hidden
                                 Assert.True(UiThread.OpenView(f, t).RowCount > 0, t)
                             Next
                             Assert.Equal(16, UiThread.OpenView(f, "出尾遗漏").ColumnCount)
                         Finally
                             ' Mprg on the main form goes back to 0 in Finally, so later tests on
                             ' the same default form start in the default mode even if an
                             ' assertion fails.
                             MyProject.Forms.Fm_main.Mprg = 0
                         End Try
                     End Sub)
    End Sub

    <Fact>
    Public Sub EveryEntryOpensItsView()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData(1)
                         Dim failed As New List(Of String)
                         Dim leaves As New List(Of TreeNode)
                         ' A depth-first walk with an explicit stack collects every leaf. The
                         ' order doesn't matter, because each leaf is tried on its own.
                         Dim stack As New Stack(Of TreeNode)(f.TVW.Nodes.Cast(Of TreeNode))
                         Do While stack.Count > 0
                             Dim n = stack.Pop()
                             If n.Nodes.Count = 0 Then leaves.Add(n)
                             For Each c As TreeNode In n.Nodes : stack.Push(c) : Next
                         Loop
                         For Each n In leaves
                             Try
                                 ' Selecting a node opens its view. A failure is recorded with the
                                 ' node text instead of stopping the loop, so one run reports
                                 ' every entry that throws.
                                 f.TVW.SelectedNode = n
                             Catch ex As Exception
                                 failed.Add(n.Text & ": " & ex.Message)
                             End Try
                         Next
                         ' Mprg is reset before the asserts so that a failing assert can't leave
                         ' the mode set for later tests.
                         MyProject.Forms.Fm_main.Mprg = 0
                         ' 122 leaves are expected in this mode; adding or removing an entry
                         ' changes the count.
                         Assert.Equal(122, leaves.Count)
                         Assert.Empty(failed)
                     End Sub)
    End Sub

    <Fact>
    Public Sub RowsAndColumnsOfTheRedTable()
        UiThread.Run(Sub()
                         Dim m = MyProject.Forms.Fm_main
                         ' Each table has an empty string at index 0 so that rows and columns are
                         ' numbered 1 to 6, and every red 01-33 appears exactly once. In F_CouT,
                         ' column c holds the numbers that leave remainder c mod 6, so column 6
                         ' holds the multiples of 6.
                         Assert.Equal({"", "01 02 03 04 05 06", "07 08 09 10 11 12", "13 14 15 16 17 18", "19 20 21 22 23 24", "25 26 27 28 29 30", "31 32 33"}, m.F_RowsT)
                         Assert.Equal({"", "01 07 13 19 25 31", "02 08 14 20 26 32", "03 09 15 21 27 33", "04 10 16 22 28", "05 11 17 23 29", "06 12 18 24 30"}, m.F_CouT)
                         ' spiral: 01-06 along the top, 07-11 down, 12-16 back, 17-20 up, 21-24, 25-27, 28-30, 31-32, 33
                         Assert.Equal({"", "01 02 03 04 05 06", "07 20 21 22 23 24", "08 19 25 32 33", "09 18 26 31", "10 17 27 28 29 30", "11 12 13 14 15 16"}, m.F_SpiralRowT)
                         ' F_SpiralCouT is not the transpose of F_SpiralRowT: its column 1 runs 01
                         ' 16 17 18 19 20, while the spiral rows begin 01 07 08 09 10 11.
                         Assert.Equal({"", "01 16 17 18 19 20", "02 15 21 30 31 32", "03 14 22 29 33", "04 13 23 28", "05 12 24 25 26 27", "06 07 08 09 10 11"}, m.F_SpiralCouT)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SixteenHeOfATicket()
        UiThread.Run(Sub()
                         Dim m = MyProject.Forms.Fm_main
                         Dim t = "01 05 12 20 28 33" 'tails 1 5 2 0 8 3
                         Dim names = {"投注合", "大码合", "小码合", "奇码合", "偶码合", "质码合", "合码合", "大尾合", "小尾合", "奇尾合", "偶尾合", "合尾合", "质尾合", "跨度合", "间距合", "尾位积合"}
                         ' 99, 81, 18, 39, 60, 1+5, 93, 5+8, 1+2+0+3, 1+5+3, 2+0+8, 0+8, 1+5+2+3, 32, 3+6+7+7+4, 1+10+6+0+40+18
                         Dim want = {9, 1, 8, 9, 0, 6, 3, 3, 6, 9, 0, 8, 1, 2, 7, 5}
                         For i = 0 To 15
                             ' 间距 adds the count of numbers strictly between neighbours (the gap
                             ' less one, 5 − 1 − 1 = 3). 尾位积 multiplies each tail by its place 1
                             ' to 6. 1 counts as prime and tail 0 as composite.
                             Assert.Equal(want(i), m.F_spec_allhe(t, names(i)))
                             ' An empty ticket gives 0 for every name.
                             Assert.Equal(0, m.F_spec_allhe("", names(i)))
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub LastRowAndColdWarmHot()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         ' S_setDgwData is not public, so it is fetched by reflection and run
                         ' through Invoke.
                         Dim setData = GetType(zalvizo.Fm_data).GetMethod("S_setDgwData", BindingFlags.NonPublic Or BindingFlags.Instance)
                         ' With AllowUserToAddRows off there is no new-row line, so row 1 is the
                         ' last row and the one the method writes to.
                         Dim g As New DataGridView With {.ColumnCount = 6, .AllowUserToAddRows = False}
                         g.Rows.Add() : g.Rows.Add()
                         ' columns 2 to 3 of the last row, then 4 to the end, then colour only
                         setData.Invoke(f, New Object() {g, 2, 3, Color.Khaki, Color.Black, New Integer() {7, 8, 9}})
                         ' Values go to columns 2 and 3 only. The third value, 9, has no column
                         ' left and is dropped, and column 1, column 4 and row 0 stay empty.
                         Assert.Equal(New Object() {Nothing, 7, 8, Nothing}, {g.Rows(1).Cells(1).Value, g.Rows(1).Cells(2).Value, g.Rows(1).Cells(3).Value, g.Rows(1).Cells(4).Value})
                         Assert.Equal(Color.Khaki, g.Rows(1).Cells(3).Style.BackColor)
                         ' Only the written range is coloured: column 3 turns Khaki and column 4
                         ' is left alone.
                         Assert.Equal(Color.Empty, g.Rows(1).Cells(4).Style.BackColor)
                         Assert.Null(g.Rows(0).Cells(2).Value)
                         ' An end column of 0 runs to the last column, so 5 and 6 land in columns
                         ' 4 and 5.
                         setData.Invoke(f, New Object() {g, 4, 0, Color.PaleGreen, Color.Blue, New Integer() {5, 6}})
                         Assert.Equal(New Object() {5, 6}, {g.Rows(1).Cells(4).Value, g.Rows(1).Cells(5).Value})
                         ' Passing Nothing as the values leaves every value as it was (column 2
                         ' keeps 7). The call only recolours from column 1 to the end, with red
                         ' text starting at column 1.
                         setData.Invoke(f, New Object() {g, 1, 0, Color.Gainsboro, Color.Red, Nothing})
                         Assert.Equal(7, g.Rows(1).Cells(2).Value)
                         Assert.Equal(Color.Gainsboro, g.Rows(1).Cells(5).Style.BackColor)
                         Assert.Equal(Color.Red, g.Rows(1).Cells(1).Style.ForeColor)
                         ' before 2024007: hot = drawn in 004-006, warm = in 001-003 only, cold = the rest
                         Dim cwh = GetType(zalvizo.Fm_data).GetMethod("F_CWH", BindingFlags.NonPublic Or BindingFlags.Instance)
                         ' F_CWH takes a period and returns three space-separated lists totalling
                         ' 10 + 8 + 15 = 33 numbers, built from the six draws before that period.
                         Assert.Equal({"03 05 07 14 17 24 26 27 28 32", "02 09 16 18 22 29 31 33", "01 04 06 08 10 11 12 13 15 19 20 21 23 25 30"}, cwh.Invoke(f, New Object() {"2024007"}))
                     End Sub)
    End Sub
End Class
