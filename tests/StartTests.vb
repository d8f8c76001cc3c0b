Imports zalvizo.My

Public Class StartTests
    <Fact>
    Public Sub DrawsFromTheDataFileReachTheMainWindow()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim main = MyProject.Forms.Fm_main
                         Assert.True(main.Visible)
                         Assert.Equal(71, main.Dgw_d.RowCount)
                         Assert.Equal("2024001", main.Dgw_d.Rows(0).Cells(0).Value.ToString)
                         Assert.Equal("2024071", main.Cmb_q.Text)
                         Assert.Contains(UiThread.Shown, Function(s) s.Contains("v9.00"))
                     End Sub)
    End Sub
End Class
