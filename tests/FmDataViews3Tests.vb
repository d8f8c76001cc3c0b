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
End Class
