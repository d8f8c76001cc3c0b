' Looks up the drawn red and blue numbers for a chosen period and checks every imported ticket
' against them, tallying hits per prize tier. On load the period list is filled from the main
' form's grid, the period before the main form's current one is preselected, and its draw is
' copied into the red and blue boxes. Picking another period reloads the draw. The check button
' runs s_sql_award, which reads only those two boxes, so a draw must be loaded first; it walks
' Fm_main.TmpTB, drives the main form's progress bar and label, and fills Dgw_award. Option
' Compare Text makes every = string comparison here, on period numbers and ball numbers, compare
' as text without regard to case.
Option Compare Text

Public Class Fm_award
    ''' <summary>
    ''' Instance used for the S_MsgA warnings raised by s_sql_award.
    ''' </summary>
    Dim KFun As New KFUN

    Private Sub Fm_award_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.issq
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' The list must be filled before its Text is set, and S_getawrd reads that Text, so this
        ' order is required.
        Call S_setiteam()
        ' The subtraction relies on implicit numeric conversion, so Cmb_q must hold a number; for
        ' example "105" gives 104. Passing 0 below keeps the missing-draw prompt quiet on opening.
        Cmb_imp_qnum.Text = Fm_main.Cmb_q.Text - 1
        Call S_getawrd(0)
    End Sub

    Private Sub S_setiteam()
        Cmb_imp_qnum.Items.Clear()
        For i = 0 To (Fm_main.Dgw_d.RowCount - 1)
            ' The first cell of each row becomes one selectable period; an empty grid leaves the
            ' list empty.
            Cmb_imp_qnum.Items.Add(Fm_main.Dgw_d.Rows(i).Cells(0).Value)
        Next
    End Sub

    ''' <summary>
    ''' Takes the first tb row whose column 0 equals the selected period and copies columns 1 and 2
    ''' into the red and blue boxes. With s = 1 a prompt is added when that row has no red result.
    ''' If no row matches, both boxes keep their earlier text.
    ''' </summary>
    Public Sub S_getawrd(ByVal s As Integer)
        If Dgw_award.RowCount > 0 Then
            ' Clearing the results means a tally from another period never sits beside a newly
            ' loaded draw.
            Dgw_award.RowCount = 0
        End If

        Dim atmp As String
        atmp = Cmb_imp_qnum.Text
        For i = 0 To (Fm_start.ZalvizoDataSet.tb.Rows.Count - 1)
            If Fm_start.ZalvizoDataSet.tb.Rows(i).Item(0).ToString = atmp Then
                ' VB treats Nothing as an empty string here, so this tests that the red column is
                ' non-empty.
                If Fm_start.ZalvizoDataSet.tb.Rows(i).Item(1).ToString <> Nothing Then
                    Tbx_red.Text = Fm_start.ZalvizoDataSet.tb.Rows(i).Item(1).ToString
                    Tbx_blue.Text = Fm_start.ZalvizoDataSet.tb.Rows(i).Item(2).ToString
                Else
                    ' "?" is the marker s_sql_award checks before it refuses to run.
                    Tbx_red.Text = "?"
                    Tbx_blue.Text = "?"
                    If s = 1 Then
                        MsgBox("提醒:" & vbNewLine & _
                               "  数据库中所选期号无开奖记录。" & vbNewLine & _
                               "  请添加或更新开奖数据到最新！", MsgBoxStyle.Information, "请完善已开奖数据...")
                        Me.Update()
                    End If
                End If
                ' Only the first matching row is used; later rows with the same period are
                ' ignored.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits the draw into six reds, compares each ticket's first six numbers with them, and
    ''' counts tickets per red-hit count in two arrays: one for a blue match and one for no blue
    ''' match. It then lists prize tiers with fixed payouts, followed by totals and the non-winning
    ''' counts.
    ''' </summary>
    Public Sub s_sql_award()
        Dim string_tmp As String

        Dim i, ii_1, ii_2, ii_3, ii_4, ii_5, ii_6 As Integer
        Dim bet_type, red_c_tmp, red_total, total_bet, total_wing, total_prof, wing_total As Integer
        Dim bet_red As String
        Dim out_tag As Integer

        Dim win_num_array_red() As String

        '0值为普通投注；1值、2值为带蓝球投注
        bet_type = 0

        red_c_tmp = 0

        red_total = 0

        total_bet = 0
        total_wing = 0
        total_prof = 0

        wing_total = 0

        '中奖统计数组...
        Dim coun_val(6) As Integer
        Dim coun_val_blue(6) As Integer

        '红球数组：投注红球数组
        Dim out_red1() As String

        If Tbx_red.Text = "?" Or Tbx_blue.Text = "?" Then
            KFun.S_MsgA("所选兑奖期号的开奖结果不完整!" & vbNewLine & "请更新数据后重新选择正确的期号。")
            Exit Sub
        Else

            ' Only the first ticket's length sets the format for all tickets, so every row must
            ' share it. A length of 17 is six two-digit reds with single separators, 20 puts the
            ' blue at 19, and 22 puts it at 21. Any other length of 22 or less leaves bet_type at
            ' 0. With no ticket in TmpTB there is nothing to check.
            If Fm_main.TmpTB.Rows.Count = 0 Then
                KFun.S_MsgA("投注结果中无任何投注号码!" & vbNewLine & "请先导入投注号码。")
                Exit Sub
            End If
            If Fm_main.TmpTB.Rows(0).Item(0).length = 17 Then
                bet_type = 0
            ElseIf Fm_main.TmpTB.Rows(0).Item(0).length = 20 Then
                bet_type = 1
            ElseIf Fm_main.TmpTB.Rows(0).Item(0).length = 22 Then
                bet_type = 2
            End If

            If Fm_main.TmpTB.Rows(0).Item(0).length > 22 Then
                KFun.S_MsgA("现在的投注结果中可能不止一个蓝球号码!" & vbNewLine & vbNewLine & "请将投注结果转换为标准的 6 + 1 投注形式!")
                Exit Sub
            End If

            ii_1 = 0
            ii_2 = 0
            ' Each ticket is costed at 2, so 10 tickets give a total bet of 20.
            total_bet = Fm_main.TmpTB.Rows.Count * 2
            ii_4 = 0
            ii_5 = 0
            ii_6 = 0

            ReDim coun_val(6)
            ReDim coun_val_blue(6)

            Fm_main.Activate()
            Fm_main.lb_wning.Text = "正在查询中奖..."
            Fm_main.Update()

            Fm_main.Bar1.Visible = True
            Fm_main.Bar1.Value = 0

            ' The bar advances once every out_tag tickets; with 25000 tickets out_tag is 1000, the
            ' maximum is 26, and the bar reaches 25.
            If Fm_main.TmpTB.Rows.Count <= 10000 Then
                out_tag = 500
            ElseIf Fm_main.TmpTB.Rows.Count > 10000 And Fm_main.TmpTB.Rows.Count <= 50000 Then
                out_tag = 1000
            ElseIf Fm_main.TmpTB.Rows.Count > 50000 Then
                out_tag = 10000
            End If
            Fm_main.Bar1.Maximum = Int(Fm_main.TmpTB.Rows.Count / out_tag) + 1

            bet_red = ""
            string_tmp = ""

            '开奖号码转数组
            ReDim win_num_array_red(5)
            red_c_tmp = Tbx_red.Text.Length
            ' Reading two characters every three steps skips the separators: "01 05 12 20 28 33"
            ' (length 17) yields six entries, from positions 1, 4, 7, 10, 13 and 16.
            For i = 1 To red_c_tmp Step 3
                red_total = red_total + 1
                win_num_array_red(red_total - 1) = Mid(Tbx_red.Text, i, 2)
            Next

            '中奖判断代码
            For ii_5 = 0 To Fm_main.TmpTB.Rows.Count - 1
                ii_1 = ii_1 + 1
                ' Only the first 17 characters hold the reds; the blue is read by position below.
                bet_red = Mid(Fm_main.TmpTB.Rows(ii_5).Item(0), 1, 17)
                string_tmp = ""
                ii_4 = 0
                red_total = 0

                ReDim out_red1(5)
                string_tmp = ""
                red_c_tmp = bet_red.Length
                '投注号码转数组
                For i = 1 To red_c_tmp Step 3
                    red_total = red_total + 1
                    out_red1(red_total - 1) = Mid(bet_red, i, 2)
                Next

                red_total = 0

                If bet_type = 1 Then
                    string_tmp = Mid(Fm_main.TmpTB.Rows(ii_5).Item(0), 19, 2)
                ElseIf bet_type = 2 Then
                    string_tmp = Mid(Fm_main.TmpTB.Rows(ii_5).Item(0), 21, 2)
                End If

                '判断红球
                For ii_2 = 0 To out_red1.Length - 1
                    For ii_3 = 0 To win_num_array_red.Length - 1
                        If out_red1(ii_2) = win_num_array_red(ii_3) Then
                            ii_4 = ii_4 + 1
                        End If
                    Next
                Next

                ' When a ticket carries a blue, it is tallied by red hits into the blue-matched
                ' array or the unmatched array. Without a blue, every ticket goes to the unmatched
                ' array.
                If bet_type > 0 Then
                    If string_tmp = Tbx_blue.Text Then
                        coun_val_blue(ii_4) = coun_val_blue(ii_4) + 1
                    Else
                        coun_val(ii_4) = coun_val(ii_4) + 1
                    End If
                Else
                    coun_val(ii_4) = coun_val(ii_4) + 1
                End If

                If ii_1 Mod out_tag = 0 Then
                    ii_6 = ii_6 + 1
                    Fm_main.Bar1.Value = ii_6
                End If
            Next

            Dgw_award.RowCount = 0

            ' Payouts are fixed per tier; the "[估]" entries for the top two tiers are estimates. A
            ' tier row is added only when its count is above zero.
            If bet_type > 0 Then
                If (coun_val_blue(6)) > 0 Then
                    Dgw_award.Rows.Add("6 + 1", "一等奖", coun_val_blue(6), "500W[估]", (coun_val_blue(6) * 5000000))
                    wing_total = wing_total + 1
                End If
                If coun_val(6) > 0 Then
                    Dgw_award.Rows.Add("6 + 0", "二等奖", coun_val(6), "30W[估]", (coun_val(6) * 300000))
                    wing_total = wing_total + 1
                End If

                If coun_val_blue(5) > 0 Then
                    Dgw_award.Rows.Add("5 + 1", "三等奖", coun_val_blue(5), "3000", (coun_val_blue(5) * 3000))
                    wing_total = wing_total + 1
                End If
                If coun_val(5) > 0 Then
                    Dgw_award.Rows.Add("5 + 0", "四等奖", coun_val(5), "200", (coun_val(5) * 200))
                    wing_total = wing_total + 1
                End If

                If coun_val_blue(4) > 0 Then
                    Dgw_award.Rows.Add("4 + 1", "四等奖", coun_val_blue(4), "200", (coun_val_blue(4) * 200))
                    wing_total = wing_total + 1
                End If
                If coun_val(4) > 0 Then
                    Dgw_award.Rows.Add("4 + 0", "五等奖", coun_val(4), "10", (coun_val(4) * 10))
                    wing_total = wing_total + 1
                End If

                If coun_val_blue(3) > 0 Then
                    Dgw_award.Rows.Add("3 + 1", "五等奖", coun_val_blue(3), "10", (coun_val_blue(3) * 10))
                    wing_total = wing_total + 1
                End If

                If coun_val_blue(2) > 0 Then
                    Dgw_award.Rows.Add("2 + 1", "六等奖", coun_val_blue(2), "5", (coun_val_blue(2) * 5))
                    wing_total = wing_total + 1
                End If
                If coun_val_blue(1) > 0 Then
                    Dgw_award.Rows.Add("1 + 1", "六等奖", coun_val_blue(1), "5", (coun_val_blue(1) * 5))
                    wing_total = wing_total + 1
                End If
                If coun_val_blue(0) > 0 Then
                    Dgw_award.Rows.Add("0 + 1", "六等奖", coun_val_blue(0), "5", (coun_val_blue(0) * 5))
                    wing_total = wing_total + 1
                End If

            ElseIf bet_type = 0 Then
                If coun_val(6) > 0 Then
                    Dgw_award.Rows.Add("6 + 0", "二等奖", coun_val(6), "30W[估]", (coun_val(6) * 300000))
                    wing_total = wing_total + 1
                End If
                If coun_val(5) > 0 Then
                    Dgw_award.Rows.Add("5 + 0", "四等奖", coun_val(5), "200", (coun_val(5) * 200))
                    wing_total = wing_total + 1
                End If
                If coun_val(4) > 0 Then
                    Dgw_award.Rows.Add("4 + 0", "五等奖", coun_val(4), "10", (coun_val(4) * 10))
                    wing_total = wing_total + 1
                End If
            End If

            ' This must run before the summary rows below are added, so that only tier payouts are
            ' summed; Val parses the cell text.
            For ii_t = 0 To Dgw_award.RowCount - 1
                total_wing += Val(Dgw_award.Rows(ii_t).Cells(4).Value.ToString)
            Next
            ' For example, 10 tickets (bet 20) with one "5 + 0" hit (200) give a profit of 180.
            total_prof = total_wing - total_bet

            Dgw_award.Rows.Add("", "", "", "", "")
            Dgw_award.Rows.Add("", "", "", "投注总额", total_bet)
            Dgw_award.Rows.Add("", "", "", "中奖总额", total_wing)
            Dgw_award.Rows.Add("", "", "", "利润总额", total_prof)
            Dgw_award.Rows.Add("", "", "", "", "")

            ' Red-only counts of 0 to 3 hits have no prize row. For tickets with a blue, they
            ' count only the tickets whose blue missed.
            Dgw_award.Rows.Add("其它:", "注数", "", "", "")
            Dgw_award.Rows.Add("0 + 0", coun_val(0), "", "", "")
            Dgw_award.Rows.Add("1 + 0", coun_val(1), "", "", "")
            Dgw_award.Rows.Add("2 + 0", coun_val(2), "", "", "")
            Dgw_award.Rows.Add("3 + 0", coun_val(3), "", "", "")

            ' wing_total counts the tier rows added, not winning tickets, so zero means no tier
            ' row appeared.
            If wing_total = 0 Then
                KFun.S_MsgA("投注结果中无任何中奖投注!")
            End If

            ' Hides and resets the bar so the next run starts from zero.
            Fm_main.Bar1.Visible = False
            Fm_main.Bar1.Value = 0
            Fm_main.lb_wning.Text = "中奖查询完成..."
            Me.Update()
        End If
    End Sub

    Private Sub Cmb_imp_qnum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_imp_qnum.SelectedIndexChanged
        ' Passing 1 shows the missing-draw prompt for a period picked by the user.
        Call S_getawrd(1)
    End Sub

    Private Sub Btn_yn_award_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_yn_award.Click
        ' Checks against whatever draw the red and blue boxes hold now.
        Call s_sql_award()
    End Sub
End Class
