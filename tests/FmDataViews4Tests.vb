Imports zalvizo.My

''' <summary>
''' Views of Fm_data.21-28 and fm_data.32 on the sample draws of zalvizo.mdb (2024001 to 2024070
''' drawn, 2024071 pending), opened through the tree as a user selects them.
''' </summary>
Public Class FmDataViews4Tests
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
End Class
