Imports System.IO
Imports zalvizo.My

Public Class MainWindowTests
    ''' <summary>
    ''' Each ticket is written as one line of a temp file, which is imported through the main form
    ''' and then deleted.
    ''' </summary>
    Private Shared Sub Import(ByVal ParamArray tickets() As String)
        Dim f = Path.GetTempFileName()
        File.WriteAllLines(f, tickets)
        MyProject.Forms.Fm_main.S_impTZ(f)
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub AnEditedDrawAndAnAddedPeriodAreSaved()
        Dim mdb = Path.Combine(System.Windows.Forms.Application.StartupPath, "zalvizo.mdb")
        ' The whole data file is kept in memory and written back in Finally, so the rows this test
        ' saves never reach the other tests.
        Dim kept = File.ReadAllBytes(mdb)
        Try
            UiThread.Run(Sub()
                             UiThread.StartProgram()
                             Dim main = MyProject.Forms.Fm_main
                             ' Row 70 is the pending 2024071. It gets reds and a blue, then a new
                             ' period is added and both are saved.
                             main.Dgw_d.Rows(70).Cells(1).Value = "01 02 03 04 05 06"
                             main.Dgw_d.Rows(70).Cells(2).Value = "07"
                             main.Tsb_add.PerformClick()
                             main.Tsb_save.PerformClick()
                             ' Adding a period appends 2024072 and makes it the period shown in
                             ' Cmb_q.
                             Assert.Equal(72, main.Dgw_d.RowCount)
                             Assert.Equal("2024072", main.Cmb_q.Text)
                         End Sub)
            Dim ds As New DataSet
            ' The data file reads back as a dataset whose table tb holds the period in column 0,
            ' the reds in column 1 and the blue in column 2.
            ds.ReadXml(mdb)
            Dim tb = ds.Tables("tb")
            Assert.Equal(72, tb.Rows.Count)
            Assert.Equal("01 02 03 04 05 06", tb.Rows(70)(1))
            Assert.Equal("07", tb.Rows(70)(2))
            Assert.Equal("2024072", tb.Rows(71)(0))
        Finally
            File.WriteAllBytes(mdb, kept)
        End Try
    End Sub

    <Fact>
    Public Sub ATicketListIsImportedOneALine()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         ' The blank line is skipped and the third line's outer spaces are
                         ' trimmed, so two tickets come in.
                         Import("01 02 03 04 05 06", "", " 07 08 09 10 11 12+03 ")
                         Dim main = MyProject.Forms.Fm_main
                         Assert.Equal(2, main.TmpTB.Rows.Count)
                         Assert.Equal(2, main.dgw.RowCount)
                         Assert.Equal("07 08 09 10 11 12+03", main.dgw.Rows(1).Cells(1).Value)
                         ' S_delhou strips the +03 blue part from the stored ticket.
                         main.S_delhou()
                         Assert.Equal("07 08 09 10 11 12", main.TmpTB.Rows(1)(0))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ThePrizeCheckCountsTiersAndTotals()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         '2024070: 04 05 18 19 20 33 + 07
                         Import("04 05 18 19 20 33+07", "04 05 18 19 20 01+07", "04 05 18 01 02 03+08", "04 05 18 19 02 03+07")
                         MyProject.Forms.Fm_main.Btn_award.PerformClick()
                         Dim aw = MyProject.Forms.Fm_award
                         Assert.Equal("2024070", aw.Cmb_imp_qnum.Text)
                         Assert.Equal("04 05 18 19 20 33", aw.Tbx_red.Text)
                         aw.Btn_yn_award.PerformClick()
                         Dim g = aw.Dgw_award
                         ' The tiers fill the rows from the top: 6 + 1, then 5 + 1, then 4 + 1.
                         Assert.Equal("6 + 1", g.Rows(0).Cells(0).Value)
                         Assert.Equal("5 + 1", g.Rows(1).Cells(0).Value)
                         Assert.Equal("4 + 1", g.Rows(2).Cells(0).Value)
                         Assert.Equal(8, g.Rows(4).Cells(4).Value)
                         Assert.Equal(5003200, g.Rows(5).Cells(4).Value)
                         ' Row 6 is row 5 less row 4: 5003200 − 8 = 5003192.
                         Assert.Equal(5003192, g.Rows(6).Cells(4).Value)
                         Assert.Equal(1, g.Rows(12).Cells(1).Value)
                         Assert.Equal("中奖查询完成...", MyProject.Forms.Fm_main.lb_wning.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ThePrizeCheckRefusesNoTicketsAPeriodWithoutResultAndMoreThanOneBlue()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         MyProject.Forms.Fm_main.Btn_award.PerformClick()
                         Dim aw = MyProject.Forms.Fm_award
                         aw.Btn_yn_award.PerformClick()
                         ' With no tickets imported, the check refuses and says so.
                         Assert.True(UiThread.Said("投注结果中无任何投注号码"))
                         ' A ticket with two blues is refused.
                         Import("04 05 18 19 20 33+07+08")
                         aw.Btn_yn_award.PerformClick()
                         Assert.True(UiThread.Said("不止一个蓝球"))
                         aw.Cmb_imp_qnum.SelectedItem = "2024071"
                         ' Choosing the pending period shows ? for the reds and announces that
                         ' there is no draw record. Checking then refuses the result as incomplete
                         ' and leaves the grid empty.
                         Assert.Equal("?", aw.Tbx_red.Text)
                         Assert.True(UiThread.Said("数据库中所选期号无开奖记录"))
                         aw.Btn_yn_award.PerformClick()
                         Assert.True(UiThread.Said("所选兑奖期号的开奖结果不完整"))
                         Assert.Equal(0, aw.Dgw_award.RowCount)
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheBlueMergeJoinsBluesInBothModes()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim main = MyProject.Forms.Fm_main
                         Import("01 02 03 04 05 06", "07 08 09 10 11 12", "13 14 15 16 17 18")
                         main.Btn_fasthq.PerformClick()
                         Dim hq = MyProject.Forms.Fm_fasthq
                         hq.Rad_all.Checked = True
                         hq.Btn_touzu.PerformClick()
                         ' With the all-blue merge chosen but no blue picked, the merge refuses.
                         Assert.True(UiThread.Said("必须至少选择1个蓝球号码"))
                         hq.Rad_all.Checked = False
                         hq.Btn_01.PerformClick()
                         hq.Btn_16.PerformClick()
                         hq.Btn_touzu.PerformClick()
                         ' With blues picked but no merge mode chosen, it refuses again.
                         Assert.True(UiThread.Said("请选择一种合并方式"))
                         hq.Rad_all.Checked = True
                         hq.Btn_touzu.PerformClick()
                         ' Every ticket is paired with every picked blue, ticket by ticket: 3 × 2
                         ' = 6 rows. Row 1 is the first ticket with 16 and row 4 is the third
                         ' ticket with 01.
                         Assert.Equal(6, main.dgw.RowCount)
                         Assert.Equal("01 02 03 04 05 06+16", main.dgw.Rows(1).Cells(1).Value)
                         Assert.Equal("13 14 15 16 17 18+01", main.TmpTB.Rows(4)(0))
                         Assert.Equal("红/蓝合并完成...", main.lb_wning.Text)

                         Import("01 02 03 04 05 06", "07 08 09 10 11 12", "13 14 15 16 17 18")
                         main.Btn_fasthq.PerformClick()
                         ' The form is fetched again after the second click, because the default
                         ' instance is recreated once the earlier one has been closed.
                         hq = MyProject.Forms.Fm_fasthq
                         ' The picks are cleared before the other mode is chosen.
                         hq.Btn_cln_alltzunum.PerformClick()
                         hq.Rad_blue.Checked = True
                         hq.Rad_m2.Checked = True
                         hq.Btn_touzu.PerformClick()
                         ' In this mode each ticket stays one row and gets a comma and a two-digit
                         ' number: the second ticket gets ,02 and the third ,03.
                         Assert.Equal(3, main.dgw.RowCount)
                         Assert.Equal("07 08 09 10 11 12,02", main.TmpTB.Rows(1)(0))
                         Assert.Equal("13 14 15 16 17 18,03", main.dgw.Rows(2).Cells(1).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesTheKeyAndTrialGoesOn()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         MyProject.Forms.Fm_main.Tsb_reg.PerformClick()
                         Dim rg = MyProject.Forms.fm_zhregs
                         Assert.True(rg.Visible)
                         ' The register button stays disabled until all of the boxes are filled.
                         Assert.False(rg.Btn_rg1.Enabled)
                         rg.T_rg2.Text = "ABCD" : rg.T_rg3.Text = "EFGH" : rg.T_rg4.Text = "1234" : rg.T_rg5.Text = "5678"
                         Assert.Equal(ImeMode.Off, rg.T_rg5.ImeMode)
                         Assert.True(rg.Btn_rg1.Enabled)
                         rg.Btn_rg1.PerformClick()
                         ' The entry is refused with a message, and the about box afterwards still
                         ' reports the unregistered state.
                         Assert.True(UiThread.Said("操作有误"))
                         rg.Btn_rg2.PerformClick()
                         Assert.False(rg.Visible)
                         MyProject.Forms.Fm_main.Tsb_about.PerformClick()
                         Assert.Equal("授权状态:未注册.", MyProject.Forms.Fm_about.L_reg.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndState()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim main = MyProject.Forms.Fm_main
                         main.Tsb_about.PerformClick()
                         Dim ab = MyProject.Forms.Fm_about
                         Assert.True(ab.Visible)
                         Assert.Equal("v8.95", ab.lb_vesion.Text)
                         ' The main window's title is the name label followed by the version.
                         Assert.Equal(main.Text, ab.Lb_softname.Text & " v8.95")
                         Assert.Equal("授权状态:未注册.", ab.L_reg.Text)
                     End Sub)
    End Sub
End Class
