Imports System.IO
Imports zalvizo.My

Public Class StartTests
    <Fact>
    Public Sub DrawsFromTheDataFileReachTheMainWindowAndANewerVersionIsAnnounced()
        ' Starts the program on the UI thread, then checks the state after start: the start form
        ' hidden and the main window shown with its tool strip enabled.
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim main = MyProject.Forms.Fm_main
                         Assert.True(main.Visible)
                         Assert.False(MyProject.Forms.Fm_start.Visible)
                         ' 71 rows: 2024001 to 2024070 drawn plus the pending 2024071, which Cmb_q
                         ' shows; row 69 is 2024070.
                         Assert.Equal(71, main.Dgw_d.RowCount)
                         Assert.Equal("2024001", main.Dgw_d.Rows(0).Cells(0).Value.ToString)
                         Assert.Equal("04 05 18 19 20 33", main.Dgw_d.Rows(69).Cells(1).Value.ToString)
                         Assert.Equal("2024071", main.Cmb_q.Text)
                         Assert.EndsWith(" v8.95", main.Text)
                         Assert.True(UiThread.Said("新版[v9.00]已发布"))
                         Assert.True(main.ToolStrip1.Enabled)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AMissingDataFileEndsWithItsMessage()
        Dim mdb = Path.Combine(System.Windows.Forms.Application.StartupPath, "zalvizo.mdb")
        ' Renaming the data file before the start makes it missing. The Finally block moves it
        ' back whatever the outcome, so later tests still find it.
        File.Move(mdb, mdb & ".bak")
        Try
            UiThread.Run(Sub()
                             UiThread.StartProgram()
                             Assert.True(UiThread.Said("程序的相关文件已损坏或不存在"))
                             Assert.False(MyProject.Forms.Fm_main.Visible)
                         End Sub)
        Finally
            File.Move(mdb & ".bak", mdb)
        End Try
    End Sub

    <Fact>
    Public Sub ABlackListedIdLocksTheMainWindow()
        UiThread.Run(Sub()
                         ' The callback puts the id into fm_zhregs.T_rg1 for the start to read.
                         UiThread.StartProgram(Sub() MyProject.Forms.fm_zhregs.T_rg1.Text = "kD-REVOKED00000001")
                         Dim main = MyProject.Forms.Fm_main
                         Assert.True(UiThread.Said("此机器的注册码已经注销"))
                         Assert.False(main.ToolStrip1.Enabled)
                         Assert.False(main.Btn_award.Enabled)
                         Assert.False(main.Dgw_d.Enabled)
                         ' The id also ends up in the registry value novison under
                         ' HKEY_LOCAL_MACHINE.
                         Assert.Equal("kD-REVOKED00000001", Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\software\microsoft\windows\CurrentVersion\kssq\version", "novison", Nothing))
                     End Sub)
    End Sub
End Class
