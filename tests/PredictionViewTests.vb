Imports zalvizo.My

''' <summary>
''' The prediction views (预测) on the sample draws of zalvizo.mdb (2024001 to 2024070
''' drawn, 2024071 pending), opened through the tree as a user selects them.
''' </summary>
Public Class PredictionViewTests
    ''' <summary>
    ''' 热出预测验证 (shown when Mprg is not 0): the last column 个数 holds how many of the draw's
    ''' reds are among its seven hot numbers, and the 0】-6】 breakdown counts the 46 checked draws
    ''' only (not the four draws shown as [注册] nor the pending 2024071); 最大连错 takes in a run
    ''' still open at the last checked draw.
    ''' </summary>
    <Fact>
    Public Sub HotCheckCountsItsDraws()
        UiThread.Run(Sub()
                         Try
                             Dim g = UiThread.View(UiThread.OpenData(1), "热出预测验证")
                             ' hot 11 18 21 23 24 25 30 against 05 12 14 20 23 30: 23 and 30
                             Dim r = UiThread.RowOf(g, "2024066")
                             Assert.Equal("30", r.Cells(14).Value)
                             Assert.Equal("√", r.Cells(15).Value)
                             Assert.Equal(2, CInt(r.Cells(16).Value))
                             ' hot 04 11 18 21 23 25 31 against 07 12 20 29 32 33: none
                             Assert.Equal(0, CInt(UiThread.RowOf(g, "2024065").Cells(16).Value))
                             Dim s = UiThread.RowOf(g, "统计期数")
                             Assert.Equal(46, s.Cells(1).Value)
                             ' 10 + 22 + 11 + 3 = 46 draws with 0, 1, 2, 3 hits
                             Assert.Equal("0】 10   22%", s.Cells(16).Value)
                             Assert.Equal("1】 22   48%", g.Rows(s.Index + 1).Cells(16).Value)
                             Assert.Equal("3】  3    7%", g.Rows(s.Index + 3).Cells(16).Value)
                             ' 热2 misses from 2024037 to 2024066, a run still open at the last checked draw
                             Assert.Equal({"最大连错", "30"}, {g.Rows(s.Index + 4).Cells(1).Value, g.Rows(s.Index + 4).Cells(5).Value})
                         Finally
                             MyProject.Forms.Fm_main.Mprg = 0
                         End Try
                     End Sub)
    End Sub

    ''' <summary>
    ''' The 最大连错 and 最大连对 rows of the check views hold the longest runs of misses and hits
    ''' among the checked draws, the run still open at the last of them included.
    ''' </summary>
    <Fact>
    Public Sub LongestRunsTakeTheLastRun()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim g = UiThread.OpenView(f, "红球1-5项")
                         ' 杀三/四差 holds in all 50 draws
                         Assert.Equal(50, CInt(LabelRow(g, "最大连对").Cells(11).Value))
                         Runs(g, 3, 5, 7, 9, 11)
                         Runs(UiThread.OpenView(f, "蓝球预测项"), 3, 5)
                         Runs(UiThread.OpenView(f, "红球6-10项"), 3, 5, 7, 9, 11)
                         Runs(UiThread.OpenView(f, "红球11-15项"), 3, 5, 7, 9, 11)
                         Runs(UiThread.OpenView(f, "红预测总容错"), Enumerable.Range(2, 15).ToArray())
                         ' 10期: 2024061 to 2024066 checked, 杀首尾配对 holding in all six
                         f.Cmb_d_q.SelectedItem = "10期"
                         Runs(UiThread.OpenView(f, "红球6-10项"), 3, 5, 7, 9, 11)
                     End Sub)
    End Sub

    ''' <summary>
    ''' 红球6-10项 with the blue of 2024060 not yet entered: that draw's checks show "?", and
    ''' 正确期数 and the 个/次/比率 lines leave it out as 统计期数 (45) does.
    ''' </summary>
    <Fact>
    Public Sub KillChecksCountOnlyCheckedDraws()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         MyProject.Forms.Fm_start.ZalvizoDataSet.tb.Rows(59)(2) = ""
                         MyProject.Forms.Fm_main.Tsb_data.PerformClick()
                         UiThread.Pump(100)
                         Dim g = UiThread.OpenView(MyProject.Forms.Fm_data, "红球6-10项")
                         Assert.Equal("?", UiThread.RowOf(g, "2024060").Cells(3).Value)
                         Dim s = UiThread.RowOf(g, "统计期数")
                         Assert.Equal(45, s.Cells(1).Value)
                         For c = 3 To 11 Step 2
                             Dim ok = 0
                             For i = 0 To s.Index - 1
                                 Dim v = CStr(g.Rows(i).Cells(c).Value)
                                 If v <> "" AndAlso v <> "?" AndAlso v <> "×" AndAlso v <> "0" Then ok += 1
                             Next
                             Assert.Equal(ok, CInt(g.Rows(s.Index + 1).Cells(c).Value))
                         Next
                         ' "0]   8  17%": draws by how many tail groups came
                         Assert.Equal(45, Enumerable.Range(s.Index + 2, 4).Sum(Function(i) CInt(Val(Mid(CStr(g.Rows(i).Cells(8).Value), 3, 4)))))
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

    ''' <summary>The first row whose cell 1 reads text.</summary>
    Private Shared Function LabelRow(ByVal g As DataGridView, ByVal text As String) As DataGridViewRow
        Return g.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = text)
    End Function

    ''' <summary>
    ''' Asserts that 最大连错 and 最大连对 of each column hold its longest runs of misses ("×", "0" or
    ''' a count above 3) and hits among the marks above 统计期数; "?" and empty cells are no draws.
    ''' </summary>
    Private Shared Sub Runs(ByVal g As DataGridView, ByVal ParamArray cols() As Integer)
        Dim last = UiThread.RowOf(g, "统计期数").Index - 1
        For Each c In cols
            Dim run(1), max(1) As Integer
            For i = 0 To last
                Dim v = CStr(g.Rows(i).Cells(c).Value)
                If v <> "" AndAlso v <> "?" Then
                    Dim k = If(v = "×" OrElse v = "0" OrElse Val(v) > 3, 0, 1)
                    run(k) += 1 : run(1 - k) = 0
                    max(k) = Math.Max(max(k), run(k))
                End If
            Next
            Assert.Equal(max(0), CInt(LabelRow(g, "最大连错").Cells(c).Value))
            Assert.Equal(max(1), CInt(LabelRow(g, "最大连对").Cells(c).Value))
        Next
    End Sub
End Class
