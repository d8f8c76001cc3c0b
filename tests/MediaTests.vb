Imports zalvizo.My

''' <summary>
''' 媒体测红 / 媒体测蓝 on the stand-in's page stubs/softupdate/media.htm (8 sources for 2024070, 8 for
''' 2024071), read by Fm_main when it starts and when Cmb_q changes. 2024070 drew
''' "04 05 18 19 20 33" + "07"; 2024071 is pending.
''' </summary>
Public Class MediaTests
    Private Shared Function Cells(ByVal r As DataGridViewRow, ByVal ParamArray cols() As Integer) As Object()
        Return cols.Select(Function(c) r.Cells(c).Value).ToArray()
    End Function

    <Fact>
    Public Sub RedHitsOfThePreviousDrawAndThePendingPredictions()
        UiThread.Run(Sub()
                         Dim g = UiThread.View(UiThread.OpenData(), "媒体测红")
                         Assert.Equal(18, g.RowCount) '8 + 总结, 8 + 总结
                         ' 媒体一 02 04 07 11 15 18 20 23 26 29 31 33: hits 04 18 20 33
                         Assert.Equal(New Object() {"1. 媒体一", "02", "×", "04", "√", "33", "√", "4"}, Cells(g.Rows(0), 0, 1, 2, 3, 4, 23, 24, 25))
                         ' hits of 媒体一..八: 4 3 5 0 1 4 2 3; counts 0 or over 4 in black
                         Dim hits = Enumerable.Range(0, 8).Select(Function(i) CStr(g.Rows(i).Cells(25).Value))
                         Assert.Equal({"4", "3", "5", "0", "1", "4", "2", "3"}, hits)
                         Assert.Equal(Color.Black, g.Rows(2).Cells(25).Style.ForeColor)
                         Assert.Equal(Color.Black, g.Rows(3).Cells(25).Style.ForeColor)
                         Assert.NotEqual(Color.Black, g.Rows(0).Cells(25).Style.ForeColor)
                         ' 05 18 20 33 are each in four of the eight predictions for 2024070, every other red in at most three
                         Assert.Equal("第2024070期红球开奖：" & vbNewLine & "04 05 18 19 20 33" & vbNewLine & vbNewLine & "2024070期媒体预测前 4 红：" & vbNewLine & "05 18 20 33", g.Rows(8).Cells(0).Value)
                         ' 2024071 not drawn: numbers shown, checks and counts blank; 28 30 31 33 in four predictions each
                         Assert.Equal(New Object() {"1. 媒体一", "01", "", "32", ""}, Cells(g.Rows(9), 0, 1, 2, 23, 25))
                         Assert.Equal("8. 媒体八", g.Rows(16).Cells(0).Value)
                         Assert.Equal("第2024071期红球开奖：" & vbNewLine & "?" & vbNewLine & vbNewLine & "2024071期媒体预测前 4 红：" & vbNewLine & "28 30 31 33", g.Rows(17).Cells(0).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub BlueHitsOfThePreviousDrawAndThePendingPredictions()
        UiThread.Run(Sub()
                         Dim g = UiThread.View(UiThread.OpenData(), "媒体测蓝")
                         Assert.Equal(18, g.RowCount)
                         ' 2024070 blue 07: 媒体一 01 07 12, 媒体三 07 09 16, 媒体六 07 10 15, 媒体八 01 07 12
                         Assert.Equal(New Object() {"1. 媒体一", "01", "×", "07", "√", "12", "×"}, Cells(g.Rows(0), 0, 1, 2, 3, 4, 5, 6))
                         Dim ok = Enumerable.Range(0, 8).Where(Function(i) Cells(g.Rows(i), 2, 4, 6).Contains("√")).ToArray()
                         Assert.Equal({0, 2, 5, 7}, ok)
                         ' 07 four times, 01 09 12 16 three times each, the rest at most once
                         Assert.Equal("第2024070期开蓝球： 07" & vbCrLf & vbCrLf & "2024070期媒体预测前 5 蓝：01 07 09 12 16", g.Rows(8).Cells(0).Value)
                         Assert.Equal(New Object() {"8. 媒体八", "02", "", "16", ""}, Cells(g.Rows(16), 0, 1, 2, 5, 6))
                         ' 2024071: 02 08 11 14 16 three times each, 06 twice
                         Assert.Equal("第2024071期蓝球开奖： ?" & vbCrLf & vbCrLf & "2024071期媒体预测前 5 蓝：02 08 11 14 16", g.Rows(17).Cells(0).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub FewerThanEightPredictionsAreSaid()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim main = MyProject.Forms.Fm_main
                         ' no lines for 2024049/2024050: the tree does not open the view
                         main.Cmb_q.Text = "2024050"
                         UiThread.View(f, "媒体测红")
                         Assert.True(UiThread.Said("上期媒体预测数据未到"))
                         Assert.NotEqual("当前:媒体测红", f.lb_wn_data.Text)
                         ' a new period 2024072: the predictions for 2024071 are checked against its empty draw, none for 2024072
                         main.Tsb_add.PerformClick()
                         main.Cmb_q.Text = "2024072"
                         Dim g = UiThread.View(f, "媒体测蓝")
                         Assert.True(UiThread.Said("2024072期媒体预测数据未到"))
                         Assert.Equal(9, g.RowCount)
                         Assert.Equal(New Object() {"1. 媒体一", "02", "×"}, Cells(g.Rows(0), 0, 1, 2))
                         g = UiThread.View(f, "媒体测红")
                         Assert.Equal(9, g.RowCount)
                         Assert.Equal(New Object() {"8. 媒体八", "04", "×", "0"}, Cells(g.Rows(7), 0, 1, 2, 25))
                     End Sub)
    End Sub
End Class
