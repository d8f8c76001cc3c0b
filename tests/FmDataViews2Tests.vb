''' <summary>
''' Views of Fm_data.8.vb to Fm_data.14.vb on the sample draws of zalvizo.mdb (2024001 to 2024070
''' drawn, 2024071 pending), opened through the tree as a user selects them.
''' </summary>
Public Class FmDataViews2Tests
    ''' <summary>Opens the view and gives column c of row 2024070 (the gap open after it) and of the last row (历史最大遗漏).</summary>
    Private Shared Function Gaps(ByVal f As zalvizo.Fm_data, ByVal text As String, ByVal c As Integer) As String
        Dim g = UiThread.View(f, text)
        Return UiThread.RowOf(g, "2024070").Cells(c).Value & "/" & g.Rows(g.RowCount - 1).Cells(c).Value
    End Function

    ''' <summary>
    ''' 历史最大遗漏 takes the gap still open after the last draw: a value not drawn since used to
    ''' keep a smaller maximum, or 0 when never drawn at all.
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
