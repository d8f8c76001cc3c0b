' Builds a backtest table in Dgw_v from the draw history in Dgw_d. For each period in the chosen
' window, it derives five predictions from the preceding draws through the F_JH_* functions and
' checks each one against that period's draw. Prediction text goes in the even columns 2 to 10,
' and the check for it goes in the next odd column. Miss and hit runs are counted while rows are
' written. After the loop, a summary block is appended with totals, hit rates, longest runs and
' the tail-group distribution.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode flag for S_YC_N6a10. At 1, every row in the window gets predictions and checks. At any
    ''' other value, rows from Zr - 4 onward get no predictions and show Wo2 instead, which holds
    ''' "[注册]" only when this is 0.
    ''' </summary>
    Dim KJHSDAKW As Integer


    '6a10 通杀，杀首尾
    Private Sub S_YC_N6a10()
        ' Clearing the rows and columns lets a rerun rebuild the grid from scratch instead of
        ' stacking columns.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        ' N8 relies on the default of 0. It counts loop passes for the progress bar and is later
        ' reused as a column index.
        Dim Ai, Bi, Zr, Wr, N1, n2, n3, N4, N7, N8 As Integer
        Zr = 0 '最后一行号
        Wr = 0 '遍历数据中实开的行数
        N1 = 0 'i
        N2 = 0
        N3 = 0
        N4 = 0
        N7 = 0


        ' Finds Zr, the first undrawn row after the last drawn one. Example: rows 0 to 7 drawn and
        ' rows 8 and 9 empty gives Zr = 8. If the grid ends on a drawn row, the test fails there
        ' and Zr becomes that last row.
        For Ai = Dgw_d.RowCount - 1 To 0 Step -1 '从最后一行逆转
            If Dgw_d.Rows(Ai).Cells(1).Value.ToString <> Nothing Then '如果最后一期有开奖
                If Ai + 1 <= Dgw_d.RowCount - 1 Then
                    Zr = Ai + 1
                    Exit For
                End If
            End If
        Next

        ' Twelve columns: period, draw, then five prediction/check pairs, so column c pairs with
        ' YuCe(c - 2).
        Dim Aa3(11) As DataGridViewTextBoxColumn

        For N1 = 0 To Aa3.Length - 1
            Aa3(N1) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Aa3(N1))
        Next

        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120

        ' ColumnCount - 2 is column 10, the pairing prediction, which holds the widest text.
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).Width = 140
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dim Xtt(4) As String, Ztt As String = "", Wq1, Wq2, Wo1, Wo2 As String, Xtt2 As String = ""
        '标题行   	 
        Xtt(0) = "通杀码"
        Xtt(1) = "杀首码"
        Xtt(2) = "杀尾码"
        Xtt(3) = "出尾组"
        Xtt(4) = "杀首尾配对"

        ' N1 is even, so N1 / 2 - 1 is exact: column 2 maps to Xtt(0) and column 10 maps to
        ' Xtt(4).
        For N1 = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(N1).HeaderText = Xtt(N1 / 2 - 1)
        Next
        For N1 = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(N1 + 1).DividerWidth = 1

            Dgw_v.Columns(N1 + 1).Width = 45
            Dgw_v.Columns(N1 + 1).HeaderText = "验"
            Dgw_v.Columns(N1).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(N1).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(N1 + 1).DefaultCellStyle.ForeColor = Color.Red

        Next


        Wq1 = ""
        Wq2 = ""
        ' Wo1 is only a seed for rows 0 to 2, which have fewer than three earlier draws to build
        ' it from.
        Wo1 = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        Wo2 = ""
        Ztt = ""
        ' Xtt2 serves as the "previous draw" for row 0, which has no earlier row.
        Xtt2 = "01 02 03 04 05 06"
        If KJHSDAKW = 0 Then
            Wo2 = "[注册]"
        End If

        For N1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(N1).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        '初始统计数组	 
        Dim N2Q = 0, N2h = 0
        ' N2Q counts the drawn rows, and N2h is the window size: 50 by default, all of them, or
        ' the combo value.
        For N1 = 0 To Dgw_d.RowCount - 1  '计总行数
            If Dgw_d.Rows(N1).Cells(1).Value.ToString <> Nothing Then
                N2Q = N2Q + 1
            End If
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            N2h = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            N2h = N2Q
        Else
            ' Text that Val can't read gives 0, so the window keeps only rows past the N2Q-th.
            N2h = Val(Cmb_d_q.Text)

        End If
        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances once per 100 loop passes, so this maximum covers every step.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim N1a, N2a, N3a As Integer
        ' Ju5 counts hits per check. Ju6 and Ju8 hold the current runs, and Ju7 and Ju9 hold the
        ' longest. Ju10 tallies rows by tail-group hit count, so N1a must stay within 0 to 3.
        Dim Ju5(4) As Integer
        Dim Ju6(4) As Integer
        Dim Ju7(4) As Integer
        Dim Ju8(4) As Integer
        Dim Ju9(4) As Integer
        Dim Ju10(3) As Integer
        Dim YuCe() As String

        ' Runs through Zr inclusive, so the pending period also gets predictions built from the
        ' draws before it.
        For N1 = 0 To Zr '遍历每行，取开奖号
            N8 = N8 + 1
            Wr = Wr + 1
            Wq1 = ""
            Wq2 = ""
            ' Wr is N1 + 1. With 200 drawn rows, N2h = 50 and Zr = 200, rows 150 to 200 pass: the
            ' last 50 draws plus the pending one.
            If Wr > N2Q - N2h Then '小于50行
                Wq1 = Dgw_d.Rows(N1).Cells(0).Value.ToString
                Wq2 = Dgw_d.Rows(N1).Cells(1).Value.ToString
                If N1 > 0 Then
                    Xtt2 = Dgw_d.Rows(N1 - 1).Cells(1).Value.ToString
                End If
                If N1 > 2 Then
                    ' Joins the three previous draws in the order N1-1, N1-3, N1-2, then passes
                    ' the result through KFun.F_StrN before use.
                    Wo1 = Dgw_d.Rows(N1 - 1).Cells(1).Value.ToString + Dgw_d.Rows(N1 - 3).Cells(1).Value.ToString + Dgw_d.Rows(N1 - 2).Cells(1).Value.ToString
                End If
                Wo1 = KFun.F_StrN(Wo1)


                ' A fresh ten-slot array for each row keeps one row's results out of the next.
                ' Even slots hold predictions and odd slots hold checks.
                ReDim YuCe(9)

                Ztt = F_JH_Kill(Xtt2, Wo1)  '根据前一期  返2个
                YuCe(0) = Ztt
                YuCe(2) = F_JH_Sou(Wo1, Ztt)
                YuCe(4) = F_JH_end(Wo1, Ztt)
                YuCe(6) = F_JH_cuwei(Wo1)   '3个出尾组

                ' The pairing prediction receives the kill, first and last results joined by
                ' spaces.
                YuCe(8) = F_JH_swpei(Wo1, Ztt + " " + YuCe(2) + " " + YuCe(4))

                N4 = 0
                N4 = KFun.F_TSameSSQ(Wq2, YuCe(0)) '通杀个数

                If N4 > 0 Then
                    YuCe(1) = "×" '若通杀个数>0 报损
                Else
                    YuCe(1) = "√"
                End If


                N4 = 0
                ' With draws written as "01 02 03 04 05 06", characters 1-2 are the first number
                ' and characters 16-17 are the sixth.
                If Mid(Wq2, 1, 2) = YuCe(2) Then
                    N4 = 1
                End If
                If N4 > 0 Then
                    YuCe(3) = "×"  '杀首码  
                Else
                    YuCe(3) = "√"
                End If

                N4 = 0
                If Mid(Wq2, 16, 2) = YuCe(4) Then
                    N4 = 1
                End If
                If N4 > 0 Then
                    YuCe(5) = "×"  '杀尾码  
                Else
                    YuCe(5) = "√"
                End If
                N4 = 0
                N1a = 0

                ' Slot 7 holds the matched tail-group count rather than a mark, so a count of 0 is
                ' what the "0" tests treat as a miss.
                N1a = KFun.F_SameWeiYN(KFun.F_WeizuStr(Wq2), YuCe(6))
                YuCe(7) = N1a

                N2a = 0  '首是否命中
                N3a = 0  '尾是否命中
                ' The first number is checked against characters 1-11 of the pairing, and the last
                ' against characters 15-25. Only both matching gives ×.
                N2a = KFun.F_TSameSSQ(Mid(Wq2, 1, 2), Mid(YuCe(8), 1, 11))
                N3a = KFun.F_TSameSSQ(Mid(Wq2, 16, 2), Mid(YuCe(8), 15, 11))
                If N2a + N3a = 2 Then
                    YuCe(9) = "×"
                Else
                    YuCe(9) = "√"
                End If

                ''------------写入--------------------
                If KJHSDAKW = 1 Then
                    Dgw_v.Rows.Add(Wq1, Wq2)
                    If Wq2 <> Nothing Then
                        ' The tail-group tally counts drawn rows only, keeping it in step with N2.
                        Ju10(N1a) = Ju10(N1a) + 1
                    End If
                    For Ai = 1 To YuCe.Length - 1 Step 2  '第ai个
                        ' The pending row has no draw, so its checks take no part in the runs.
                        If Wq2 = Nothing Then Exit For
                        ' Check slots 1, 3, 5, 7, 9 map to counters 0 to 4. Ju6 and Ju8 are the
                        ' current miss and hit runs, and Ju7 and Ju9 are their maxima, folded in
                        ' after the loop for the runs still open.
                        Bi = (Ai + 1) / 2 - 1
                        If YuCe(Ai) = "×" Or YuCe(Ai) = "0" Then   '是错时，主数组归0，副数组加1，输出
                            If Ju8(Bi) >= Ju9(Bi) Then
                                Ju9(Bi) = Ju8(Bi)
                            End If
                            Ju8(Bi) = 0
                            Ju6(Bi) = Ju6(Bi) + 1

                        Else    '不是错时，副归0大于主归串加1 ，主数组清0
                            If Ju6(Bi) >= Ju7(Bi) Then
                                Ju7(Bi) = Ju6(Bi)
                            End If
                            Ju6(Bi) = 0
                            Ju8(Bi) = Ju8(Bi) + 1
                        End If
                    Next

                    ' A drawn row gets all ten slots. The pending row gets its predictions with
                    ' "?" in every check column.
                    If Dgw_d.Rows(N1).Cells(1).Value.ToString <> Nothing Then
                        '写入验证开关  0关 1:开   
                        N2 = N2 + 1 '总期   统致N2
                        For Bi = 2 To Dgw_v.ColumnCount - 1 '写通杀，首尾，出尾，配对及验
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Bi).Value = YuCe(Bi - 2)
                        Next
                    Else
                        For Bi = 2 To Dgw_v.ColumnCount - 2 Step 2  '写通杀，首尾，出尾，配对及验
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Bi).Value = YuCe(Bi - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Bi + 1).Value = "?"
                        Next
                    End If
                Else
                    ' The last rows before Zr, and Zr itself, are written without predictions and
                    ' carry Wo2 in column 2.
                    If N1 < Zr - 4 Then
                        Dgw_v.Rows.Add(Wq1, Wq2)
                        For Ai = 1 To YuCe.Length - 1 Step 2
                            Bi = (Ai + 1) / 2 - 1
                            If YuCe(Ai) = "×" Or YuCe(Ai) = "0" Then '如果66个序列第ai个错
                                If Ju8(Bi) >= Ju9(Bi) Then
                                    Ju9(Bi) = Ju8(Bi)
                                End If
                                Ju8(Bi) = 0
                                Ju6(Bi) = Ju6(Bi) + 1 '不对时，对的归0串的输出，串对的串值归0
                            Else    '如果66个序列第ai个对

                                If Ju6(Bi) >= Ju7(Bi) Then
                                    Ju7(Bi) = Ju6(Bi) '如果对的串值大于错的串值的输出
                                End If
                                Ju6(Bi) = 0
                                Ju8(Bi) = Ju8(Bi) + 1
                            End If
                        Next
                        If (Dgw_d.Rows(N1).Cells(2).Value.ToString <> Nothing) And Dgw_d.Rows(N1).Cells(2).Value <> "[注册]" Then
                            N2 = N2 + 1
                            Ju10(N1a) = Ju10(N1a) + 1
                            For Bi = 2 To Dgw_v.ColumnCount - 1     '写通杀，首尾码，出尾，配对及验
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Bi).Value = YuCe(Bi - 2)
                            Next
                        Else
                            For Bi = 2 To Dgw_v.ColumnCount - 2 Step 2 '写通杀，首尾码，出尾
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Bi).Value = YuCe(Bi - 2)
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Bi + 1).Value = "?"
                            Next
                        End If
                    Else
                        Dgw_v.Rows.Add(Wq1, Wq2, Wo2)
                    End If
                End If
            End If

            ' Every 100th pass moves the bar one step, matching its Maximum.
            If N8 Mod 100 = 0 Then
                N7 = N7 + 1
                Bar.Value = N7
            End If
        Next
        For Bi = 0 To Ju7.Length - 1
            If Ju6(Bi) >= Ju7(Bi) Then Ju7(Bi) = Ju6(Bi)
            If Ju8(Bi) >= Ju9(Bi) Then Ju9(Bi) = Ju8(Bi)
        Next
        Bar.Value = 0
        Bar.Visible = False

        For N1 = 0 To Dgw_v.ColumnCount - 1
            ' Marks the final grid row, the newest period, before the summary rows are appended
            ' below it.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Style.BackColor = Color.PaleGreen
        Next
        Dim N3b As Integer
        ' "?" checks, of the pending row or of a row left unchecked, are not counted as hits.
        For N1 = 0 To Dgw_v.RowCount - 1 '遍历每一行，若出现3列不空，第4列，若为0，或×，设字、背景色，输出D5（i）=d5（i）+1
            ' Scans the odd check columns 3 to 11. Misses are greyed, and hits are counted into
            ' Ju5, where column 3 maps to 0 and column 11 maps to 4.
            N3b = Dgw_v.ColumnCount - 1
            For N3 = 3 To N3b Step 2
                If Dgw_v.Rows(N1).Cells(N3).Value <> Nothing Then
                    If Dgw_v.Rows(N1).Cells(N3).Value = "×" Or Dgw_v.Rows(N1).Cells(N3).Value = "0" Then
                        Dgw_v.Rows(N1).Cells(N3).Style.ForeColor = Color.Black
                        Dgw_v.Rows(N1).Cells(N3).Style.BackColor = Color.LightGray
                    ElseIf Dgw_v.Rows(N1).Cells(N3).Value <> "?" Then
                        Ju5((N3 - 1) / 2 - 1) = Ju5((N3 - 1) / 2 - 1) + 1
                    End If
                End If
            Next
        Next
        ' N2 is the number of periods whose checks were written, and it is the divisor for every
        ' rate below.
        Dgw_v.Rows.Add("统计期数", N2)
        For N1 = 2 To Dgw_v.ColumnCount - 2 Step 2  '写通杀，首尾，出尾，配对及验

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1 + 1).Style.ForeColor = Color.Blue

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Value = Xtt(N1 / 2 - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1 + 1).Value = "验"
        Next
        For N1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows.Add("当前:", "正确期数")
        For N1 = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Value = Ju5((N1 - 1) / 2 - 1)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For N1 = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' The rate is hits over checked periods, rounded: 42 of 50 gives "84%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Value = Format(Ju5((N1 - 1) / 2 - 1) / N2 * 100, "0").PadLeft(2) + "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For N1 = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Value = Ju7((N1 - 1) / 2 - 1).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For N1 = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N1).Value = Ju9((N1 - 1) / 2 - 1).ToString.PadLeft(3)
        Next
        Dim Aq4(3) As String
        For N1 = 0 To Ju10.Length - 1
            ' Each entry reads count index, rows, share: Ju10(2) = 20 with N2 = 50 gives "2]  20
            ' 40%".
            Aq4(N1) = N1.ToString + "]" + Ju10(N1).ToString.PadLeft(4) + Format(Ju10(N1) / N2 * 100, "0").PadLeft(4) + "%"
        Next
        N7 = 0    '写统计部分某值区域
        ' RowCount - 5 is the "当前:" row. Its column 8, under the tail-group prediction column,
        ' labels the four distribution rows that follow.
        Dgw_v.Rows(Dgw_v.RowCount - 5).Cells(8).Value = "个/次/比率"

        For N1 = Dgw_v.RowCount - 4 To Dgw_v.RowCount - 1
            N7 = N7 + 1
            Dgw_v.Rows(N1).Cells(8).Value = Aq4(N7 - 1)
            Dgw_v.Rows(N1).Cells(8).Style.ForeColor = Color.Blue
        Next
        ' Colours the last five summary rows, leaving the repeated header row grey.
        For N1 = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For N8 = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(N1).Cells(N8).Style.BackColor = Color.Khaki
            Next
        Next

        ' Selecting the bottom-left cell scrolls the grid to the summary block.
        If Dgw_v.ColumnCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
End Class
