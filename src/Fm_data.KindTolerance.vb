' Builds an error-pattern report in Dgw_v from the red-ball draws in column 1 of Dgw_d, and scores
' single draws with a set of F_Default* checks. For each recent period, S_JH_KindRC gets fifteen
' F_JH_* predictions from the preceding draws and sorts them into four groups. A group is marked
' 1, counted as wrong, when more than one of its checks holds against the actual draw. It then
' appends rows with correct counts, win rates, longest wrong and right runs, and how many periods
' had 0 to 4 wrong groups. Each F_Default* function checks one draw string against earlier draw
' strings or rows of Dgw_d and returns 1, or a pair of flags, for an error. Draw strings are six
' two-digit numbers separated by spaces, so number n starts at position 3n-2 and its units digit
' is at 3n-1.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "各数据项目"
    '期号 号码            对错统计数
    Private Sub S_JH_KindRC() '错误模式
        ' Clears both rows and columns, so each run rebuilds the grid from nothing.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim j, j1, j2, qs, k As Integer
        Dim zpei, zuw, zshu, ix, sk, yu, c_zpei As Integer
        Dim strjx() As String
        Dim err_Num(4), yu_Num(4), cur_Err(3), maxRy(3), cur_Rd(3), max_Rd(3) As Integer, i As Integer
        Dim C3, cs, i_hot, sx, yu_m, s_zhu, s_zhu2, s_zhu3 As Integer
        Dim s_str_z, s_str_sx, s_kill_z As String
        i_hot = 0
        ' Scans upward for the last row that has a draw; i_hot becomes the row after it, the
        ' period still to come. If that draw is on the final row, i_hot stays 0.
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If i + 1 <= Dgw_d.RowCount - 1 Then
                    i_hot = i + 1
                    Exit For
                End If
            End If
        Next
        ' Seven columns: period, draw, the four group flags and the total of wrong groups. Sv_head
        ' supplies the headers for columns 2 to 6.
        Dim ColA(6) As DataGridViewTextBoxColumn
        Dim Sv_head() As String

        Dim sk_str, vs_str, s_kill, s_hn As String
        Dim ssx0, ssx1 As Integer, yu_n01(),
        C_dz() As Integer
        For i = 0 To ColA.Length - 1
            ColA(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(ColA(i))
        Next
        Dgw_v.Columns(0).Width() = 60
        Dgw_v.Columns(1).Width() = 120
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width() = 85
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Sv_head = {"第1-5项", "第6-8项 ", "第9/10/14/15项", "第11-13项", "总错项"}
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = Sv_head(i - 2)
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue
        s_str_z = ""
        s_str_sx = ""
        ' Starting values used as the previous draw and draw history until k is large enough to
        ' read real rows.
        s_kill = "01 02 03 04 05 06"

        s_hn = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        s_kill_z = ""
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' zshu counts the rows that have a draw. The selection below uses it to find where the
        ' last yu draws begin.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then zshu += 1
        Next
        ' Sets yu, the number of recent periods to report: 50 when nothing is chosen, every drawn
        ' row for "全部", otherwise the number typed. For example, with zshu = 100 and yu = 50 only
        ' rows with ix > 50 (k from 50) are filled, which is the last 50 draws plus the pending
        ' row.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            yu = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            yu = zshu
        Else
            yu = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' Each bar step stands for 100 loop passes, which j1 and j2 count below.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For k = 0 To i_hot
            j1 += 1
            ix += 1
            s_str_z = ""
            s_str_sx = ""
            zuw = 0
            If ix > zshu - yu Then
                If k > 0 Then
                    s_kill = Dgw_d.Rows(k - 1).Cells(1).Value.ToString
                End If
                If k > 2 Then
                    ' The draw history joins the draws of rows k-1, k-3 and k-2, in that order,
                    ' before KFun.F_StrN is applied.
                    s_hn = Dgw_d.Rows(k - 1).Cells(1).Value.ToString + Dgw_d.Rows(k - 3).Cells(1).Value.ToString + Dgw_d.Rows(k - 2).Cells(1).Value.ToString
                End If
                s_hn = KFun.F_StrN(s_hn)
                s_str_z = Dgw_d.Rows(k).Cells(0).Value.ToString

                s_str_sx = Dgw_d.Rows(k).Cells(1).Value.ToString
                sk = 0 : sx = 0 : ssx0 = 0 : ssx1 = 0
                ReDim yu_n01(2)
                ' Reads the units digits. sx sums them and sk counts the odd ones. For "01 05 09
                ' 14 20 33" the digits 1,5,9,4,0,3 give sx = 22, which becomes 2 after Mod 10, and
                ' sk = 4.
                For i = 2 To s_str_sx.Length Step 3
                    sx += Val(Mid(s_str_sx, i, 1))
                    If Val(Mid(s_str_sx, i, 1)) Mod 2 = 1 Then sk += 1
                Next
                ' yu_n01 counts the numbers by remainder mod 3. The same draw gives 2, 1 and 3 for
                ' remainders 0, 1 and 2, so sk_str becomes "213".
                For i = 1 To s_str_sx.Length Step 3
                    yu_m = Val(Mid(s_str_sx, i, 2)) Mod 3
                    yu_n01(yu_m) += 1
                Next
                sx = sx Mod 10
                ' ssx0 is the units digit of the first number plus that of the sixth, mod 10. ssx1
                ' is the fourth number minus the third. For the draw above these are 4 and 14 - 9
                ' = 5.
                ssx0 = Val(Mid(s_str_sx, 2, 1)) + Val(Mid(s_str_sx, 17, 1))
                ssx0 = ssx0 Mod 10
                ssx1 = Val(Mid(s_str_sx, 10, 2)) - Val(Mid(s_str_sx, 7, 2))
                sk_str = ""
                vs_str = ""
                For i = 0 To yu_n01.Length - 1
                    sk_str += yu_n01(i).ToString
                Next
                vs_str = KFun.F_Interval_ssq(s_str_sx)

                ' strjx holds the fifteen predictions, items 1 to 15. s_kill_z is computed first
                ' because items 6, 7, 10, 14 and 15 depend on it.
                ReDim strjx(5 + 9)
                ReDim C_dz(3)
                s_kill_z = F_JH_Kill(s_kill, s_hn)
                strjx(0) = F_JH_scat(s_hn)
                strjx(1) = F_JH_hew(s_hn)
                strjx(2) = F_JH_swhe(s_hn)
                strjx(3) = F_JH_jianju(s_hn)
                strjx(4) = F_JH_34ca(s_hn)
                strjx(5) = s_kill_z
                strjx(6) = F_JH_Sou(s_hn, s_kill_z)
                strjx(7) = F_JH_end(s_hn, s_kill_z)
                strjx(8) = F_JH_cuwei(s_hn)
                strjx(9) = F_JH_swpei(s_hn, s_kill_z + " " + strjx(6) + " " + strjx(7))
                strjx(10) = F_JH_yushubi(s_hn)
                strjx(11) = F_JH_qujian(s_hn)
                strjx(12) = F_JH_jrb(s_hn)
                strjx(13) = F_JH_zuhe(s_hn, s_kill_z)
                strjx(14) = F_JH_hot(s_kill, s_hn, s_kill_z)
                c_zpei = 0
                ' Group 0, items 1 to 5: each prediction is compared with the value derived from
                ' this draw. Two or more matches set the flag.
                If KFun.F_scatter(s_str_sx, 1).ToString = strjx(0) Then c_zpei += 1
                If sx = strjx(1) Then c_zpei += 1
                If ssx0.ToString = strjx(2) Then c_zpei += 1
                If KFun.F_jianqu(s_str_sx, 1, 1).ToString = strjx(3) Then c_zpei += 1
                If ssx1.ToString = strjx(4) Then c_zpei += 1
                If c_zpei > 1 Then C_dz(0) = 1 Else C_dz(0) = 0
                c_zpei = 0 : C3 = 0
                ' Group 1, items 6 to 8: a nonzero KFun.F_TSameSSQ result against item 6, the
                ' first number equal to item 7, or the last number equal to item 8. Two or more
                ' set the flag.
                C3 = KFun.F_TSameSSQ(s_str_sx, strjx(5))
                If C3 > 0 Then c_zpei += 1
                If Mid(s_str_sx, 1, 2) = strjx(6) Then c_zpei += 1
                If Mid(s_str_sx, 16, 2) = strjx(7) Then c_zpei += 1
                If c_zpei > 1 Then C_dz(1) = 1 Else C_dz(1) = 0
                c_zpei = 0 : C3 = 0
                ' Group 2 has four checks. They are a zero F_SameWeiYN result for item 9, and both
                ' the first and last numbers found in the two 11-character halves of item 10. The
                ' others are a result of 2 against any of the three 5-character pieces of item 14,
                ' and a result of 0 or more than 3 against item 15.
                C3 = KFun.F_SameWeiYN(KFun.F_WeizuStr(s_str_sx), strjx(8))
                If C3 = 0 Then c_zpei += 1
                C3 = 0 : cs = 0
                cs = KFun.F_TSameSSQ(Mid(s_str_sx, 1, 2), Mid(strjx(9), 1, 11))
                C3 = KFun.F_TSameSSQ(Mid(s_str_sx, 16, 2), Mid(strjx(9), 15, 11))
                If cs + C3 = 2 Then c_zpei += 1
                C3 = 0
                s_zhu = KFun.F_TSameSSQ(s_str_sx, Mid(strjx(13), 1, 5))
                s_zhu2 = KFun.F_TSameSSQ(s_str_sx, Mid(strjx(13), 7, 5))
                s_zhu3 = KFun.F_TSameSSQ(s_str_sx, Mid(strjx(13), 13, 5))
                If (s_zhu = 2) Or (s_zhu2 = 2) Or (s_zhu3 = 2) Then c_zpei += 1
                cs = 0
                cs = KFun.F_TSameSSQ(s_str_sx, strjx(14))
                If cs = 0 Or cs > 3 Then c_zpei += 1
                If c_zpei > 1 Then C_dz(2) = 1 Else C_dz(2) = 0
                c_zpei = 0
                ' Group 3 compares the mod-3 pattern with either 3-character piece of item 11, the
                ' interval pattern with either 5-character piece of item 12, and the odd count
                ' with the first character of item 13.
                If sk_str = Mid(strjx(10), 1, 3) Or sk_str = Mid(strjx(10), 5, 3) Then c_zpei += 1
                If vs_str = Mid(strjx(11), 1, 5) Or vs_str = Mid(strjx(11), 7, 5) Then c_zpei += 1
                If sk.ToString = Mid(strjx(12), 1, 1) Then c_zpei += 1
                If c_zpei > 1 Then C_dz(3) = 1 Else C_dz(3) = 0
                '-----------加入新数据行--------------------
                Dgw_v.Rows.Add(s_str_z, s_str_sx)
                ' The longest runs are updated when the opposite result ends a run; a row with no
                ' draw yet leaves the runs alone, and runs still open are folded in after the loop.
                For i = 0 To C_dz.Length - 1
                    ' zuw counts the groups flagged in this row and ends up between 0 and 4.
                    If s_str_sx = Nothing Then Exit For
                    If C_dz(i) = 1 Then
                        zuw += 1
                        If cur_Rd(i) >= max_Rd(i) Then max_Rd(i) = cur_Rd(i)
                        cur_Rd(i) = 0
                        cur_Err(i) += 1
                    Else
                        If cur_Err(i) >= maxRy(i) Then maxRy(i) = cur_Err(i)
                        cur_Err(i) = 0
                        cur_Rd(i) += 1
                    End If
                Next

                ' Only rows with a draw get flags and a total; err_Num(zuw) counts periods by
                ' their number of wrong groups. The pending row shows "?" in every group column.
                If Dgw_d.Rows(k).Cells(1).Value.ToString <> Nothing Then
                    zpei += 1
                    For i = 2 To Dgw_v.ColumnCount - 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = C_dz(i - 2)
                    Next
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = zuw
                    err_Num(zuw) += 1
                Else
                    For i = 2 To Dgw_v.ColumnCount - 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = "?"
                    Next
                End If
            End If
            If j1 Mod 100 = 0 Then
                j2 += 1
                Bar.Value = j2
            End If
        Next
        For i = 0 To maxRy.Length - 1
            If cur_Err(i) >= maxRy(i) Then maxRy(i) = cur_Err(i)
            If cur_Rd(i) >= max_Rd(i) Then max_Rd(i) = cur_Rd(i)
        Next


        Bar.Value = 0
        Bar.Visible = False
        ' A total of 0, a period with no wrong group, is shown in red.
        For k = 0 To Dgw_v.RowCount - 1
            If Dgw_v.Rows(k).Cells(Dgw_v.ColumnCount - 1).Value = "0" Then Dgw_v.Rows(k).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
        Next
        ' Highlights the last listed row, which is the pending period when one exists.
        For j = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.PaleGreen
        Next
        ' Only the zpei rows with a draw are counted, so a pending last row with "?" is left out
        ' and yu_Num counts the cells that are not "1".
        For k = 0 To zpei - 1
            For j = 2 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(k).Cells(j).Value = "1" Then
                    Dgw_v.Rows(k).Cells(j).Style.ForeColor = Color.Black
                    Dgw_v.Rows(k).Cells(j).Style.BackColor = Color.LightGray
                Else
                    yu_Num(j - 2) += 1
                End If
            Next
        Next
        ' From here the summary rows are appended below the period rows.
        Dgw_v.Rows.Add("统计期数", zpei)
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 40
        For j = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = Sv_head(j - 2) + vbCrLf + "[项内容错:0-1]"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "错项/次/比率"
        For j = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows.Add("当前:", "正确期数")
        For j = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = yu_Num(j - 2)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For j = 2 To Dgw_v.ColumnCount - 2
            ' Win rate is correct periods over counted periods, rounded to a whole percent; for
            ' example 37 of 50 gives " 74%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = Format((yu_Num(j - 2) / zpei) * 100, "0").PadLeft(2) + "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For j = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = maxRy(j - 2).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For j = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = max_Rd(j - 2).ToString.PadLeft(3)
        Next

        qs = 0
        ' The last five rows, from "当前:" to "最大连对", each carry one tally in the total column, for
        ' 0 to 4 wrong groups. For example, err_Num(1) = 12 of 50 shows as "1】 12  24%".
        For i = Dgw_v.RowCount - 5 To Dgw_v.RowCount - 1
            qs += 1
            Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value = CStr(qs - 1) + "】" + err_Num(qs - 1).ToString.PadLeft(3) + Space(2) + Format(((err_Num(qs - 1) / zpei) * 100), "0").PadLeft(2) + "%"
        Next
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For j = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(j).Style.BackColor = Color.Khaki
            Next
        Next
        ' Moves the current cell to the last row so the summary is in view.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

#End Region
    '默认缩处方针
    Private Function F_DefaultFangW(ByVal strw0 As String, ByVal strw1 As String)
        ' Counts six range checks on the first number, the last number, the AC value, the sum, the
        ' scatter and the slant against strw1. It returns 1 when two or more fail, otherwise 0.
        Dim zz As Integer
        Dim t_numer, j2 As Integer
        j2 = 0 : t_numer = 0
        zz = 0
        If Val(Mid(strw0, 1, 2)) > 9 Then j2 += 1         '第一位
        If Val(Mid(strw0, 16, 2)) < 25 Then j2 += 1
        t_numer = 0
        t_numer = KFun.F_AC(strw0, 1, 6)
        If t_numer > 9 Or t_numer < 6 Then j2 += 1
        t_numer = 0
        t_numer = KFun.F_strHe(strw0, 0)
        If t_numer > 130 Or t_numer < 60 Then j2 += 1
        t_numer = 0
        t_numer = KFun.F_scatter(strw0, 1)
        If t_numer > 13 Or t_numer < 3 Then j2 += 1
        t_numer = 0
        t_numer = KFun.F_slant(strw0, strw1, 1)
        If t_numer > 8 Or t_numer < 2 Then j2 += 1
        If j2 > 1 Then zz += 1
        Return zz
    End Function
    '默认缩选号
    Private Function F_DefaultNum(ByVal strw0 As String, ByVal strw1 As String)
        ' Runs up to eight checks in order and jumps to lx as soon as a second one fails, because
        ' the result depends only on whether j2 exceeds 1. It returns 1 in that case, otherwise 0.
        Dim zz, j2, i, t_numer As Integer
        j2 = 0 : t_numer = 0
        zz = 0
        t_numer = 0
        t_numer = (6 - KFun.F_KindHaoNum(strw0, 0))
        If t_numer = 0 Or t_numer > 4 Then j2 += 1
        t_numer = 0
        t_numer = KFun.F_KindHaoNum(strw0, 1)
        ' In these single-line Ifs, the GoTo runs only when the check itself failed.
        If t_numer < 2 Or t_numer > 4 Then j2 += 1 : If j2 > 1 Then GoTo lx
        t_numer = 0
        t_numer = KFun.F_KindHaoNum(strw0, 2)
        If t_numer < 1 Or t_numer > 3 Then j2 += 1 : If j2 > 1 Then GoTo lx
        t_numer = 0
        ' Counts the units digits for which KFun.F_zh_str returns 0; fewer than 2 or more than 4
        ' is a failure.
        For i = 2 To strw0.Length Step 3
            If KFun.F_zh_str(Mid(strw0, i, 1)) = 0 Then t_numer += 1
        Next
        If t_numer < 2 Or t_numer > 4 Then j2 += 1 : If j2 > 1 Then GoTo lx
        t_numer = 0
        ' Counts units digits 0 to 4; fewer than 2 or more than 4 is a failure.
        For i = 2 To strw0.Length Step 3
            If Val(Mid(strw0, i, 1)) < 5 Then t_numer += 1
        Next
        If t_numer < 2 Or t_numer > 4 Then j2 += 1 : If j2 > 1 Then GoTo lx
        t_numer = 0
        t_numer = KFun.F_TSameSSQ(strw0, strw1)
        If t_numer > 2 Then j2 += 1 : If j2 > 1 Then GoTo lx
        If KFun.F_Weizu(strw0) < 4 Then j2 += 1 : If j2 > 1 Then GoTo lx
        If KFun.F_Links(strw0, 0) > 2 Then j2 += 1
lx:
        If j2 > 1 Then zz += 1
        Return zz
    End Function
    '默认出号 遗漏: 返回两个标记, (0) 出号, (1) 遗漏; 1 为该项出错
    Private Function F_DefaultCuHao(ByVal S_f As Integer, ByVal S_e As Integer, ByVal S_l As Integer, ByVal strw0 As String, ByVal strw1 As String, ByVal strw2 As String, ByVal strw3 As String) As Integer()
        ' zz(0) flags the number check and zz(1) the check on cold numbers. The bools arrays are
        ' indexed directly by ball number, 1 to 33.
        Dim zz(1) As Integer
        Dim j2, i, w, n1, n3 As Integer
        Dim bools1(33), bools3(33) As Integer
        Dim Str1 As String
        j2 = 0 : n1 = 0 : n3 = 0
        '出号: 标注前一期(重号)与前三期(出号)的号码
        For i = 1 To strw1.Length Step 3
            bools1(Val(Mid(strw1, i, 2))) = 1
        Next
        Dim strw() As String = {strw1, strw2, strw3}
        For w = 0 To strw.Length - 1
            For i = 1 To strw(w).Length Step 3
                bools3(Val(Mid(strw(w), i, 2))) = 1
            Next
        Next
        For i = 1 To strw0.Length Step 3
            If bools1(Val(Mid(strw0, i, 2))) = 1 Then n1 += 1
            If bools3(Val(Mid(strw0, i, 2))) = 1 Then n3 += 1
        Next
        ' 重号 above 2, or none or more than 4 of the six among the numbers of the last three
        ' draws, is an error. For example "01 02 03 04 05 06" after "01 02 03 10 11 12" has 3
        ' 重号.
        If n1 > 2 Then j2 += 1
        If n3 = 0 Or n3 > 4 Then j2 += 1
        ' Either failure on the previous draw or the last three draws sets the number flag.
        If j2 > 0 Then zz(0) = 1
        '遗漏: 冷号 = 前10期内未开出的号码; 本期(S_l), 前一期(S_f), 前二期(S_e) 的冷号个数
        Dim Rw() As Integer = {S_l, S_f, S_e}
        Dim Lh(2) As Integer
        For w = 0 To Rw.Length - 1
            ' Because the bounds are given in the Dim, each pass gets a new array, so marks from
            ' one draw's window do not carry into the next.
            Dim boolsY(33) As Integer
            ' The ten rows above the draw, as far as row 0. A row with no row above it has
            ' six 冷号.
            For i = Rw(w) - 1 To Rw(w) - 10 Step -1
                If i < 0 Then Exit For
                Str1 = Dgw_d.Rows(i).Cells(1).Value.ToString
                For j = 1 To Str1.Length Step 3
                    boolsY(Val(Mid(Str1, j, 2))) = 1
                Next
            Next
            ' For S_l the draw checked is strw0 rather than the grid row, so a draw can be scored
            ' before it is in Dgw_d.
            If w = 0 Then
                Str1 = strw0
            Else
                Str1 = Dgw_d.Rows(Rw(w)).Cells(1).Value.ToString
            End If
            For j = 1 To Str1.Length Step 3
                If boolsY(Val(Mid(Str1, j, 2))) = 0 Then Lh(w) += 1
            Next
        Next
        ' More than 2 冷号, or the same 冷号 count three draws running, is an error.
        If Lh(0) > 2 Or (Lh(0) = Lh(1) And Lh(0) = Lh(2)) Then zz(1) = 1
        Return zz
    End Function
    '默认出尾
    Private Function F_DefaultCuWei(ByVal strw0 As String, ByVal strw1 As String)
        Dim zz, i, t_numer As Integer
        Dim w0(9), w1(9) As Integer
        zz = 0 : t_numer = 0
        ' Positions 2, 5, 8 ... are the units digits (尾).
        For i = 2 To strw1.Length Step 3
            w1(Val(Mid(strw1, i, 1))) = 1
        Next
        For i = 2 To strw0.Length Step 3
            w0(Val(Mid(strw0, i, 1))) = 1
        Next
        ' Counts the different 尾 of this draw also seen in the previous one. None, or more than
        ' 4, is an error.
        For i = 0 To 9
            If w0(i) = 1 And w1(i) = 1 Then t_numer += 1
        Next
        ' For example, tails {1,3,5} now and {3,5,7} before share two, which is no error.
        If t_numer = 0 Or t_numer > 4 Then zz += 1
        Return zz
    End Function
    '默认定位
    Private Function F_DefaultDingW(ByVal strw0 As String, ByVal strw1 As String, ByVal strw2 As String, ByVal strw3 As String)
        Dim zz, i, t_numer, n, a, b, c As Integer
        zz = 0 : t_numer = 0
        ' Slot by slot, the number is 定位 when it lies within the smallest and the largest
        ' number of that slot in the last three draws (both included). An empty draw gives 0.
        For i = 1 To 16 Step 3
            ' For example, with slot 1 at 02, 05 and 09 in the last three draws, 03 falls in the
            ' range and counts.
            n = Val(Mid(strw0, i, 2))
            a = Val(Mid(strw1, i, 2)) : b = Val(Mid(strw2, i, 2)) : c = Val(Mid(strw3, i, 2))
            If n >= Math.Min(a, Math.Min(b, c)) And n <= Math.Max(a, Math.Max(b, c)) Then t_numer += 1
        Next
        ' No slot, or all six slots, within the range is an error.
        If t_numer = 0 Or t_numer = 6 Then zz += 1
        Return zz
    End Function
    '默认定尾
    Private Function F_DefaultDingWei(ByVal strw0 As String, ByVal strw1 As String, ByVal strw2 As String, ByVal strw3 As String)
        Dim zz, i, t_numer As Integer
        Dim s As String
        zz = 0 : t_numer = 0
        ' Slot by slot, the 尾 is 定尾 when the same slot of one of the last three draws has it.
        For i = 2 To 17 Step 3
            s = Mid(strw0, i, 1)
            ' For example, 21 in slot 1 counts when any of the last three draws had a units digit
            ' of 1 in slot 1.
            If s = Mid(strw1, i, 1) Or s = Mid(strw2, i, 1) Or s = Mid(strw3, i, 1) Then t_numer += 1
        Next
        ' None, or more than 3, is an error.
        If t_numer = 0 Or t_numer > 3 Then zz += 1
        Return zz
    End Function
    '默认匹配
    Private Function F_DefaultPipei(ByVal S_l As Integer, ByVal strw0 As String, ByVal strw1 As String)
        Dim zz, i, m0, m1 As Integer
        Dim Str1, Str2 As String
        zz = 0 : m0 = 0 : m1 = 0
        ' 匹配 is by slot, as in 特殊个数重出: the number in slot k against slot k of the previous
        ' draw.
        For i = 1 To strw0.Length Step 3
            If Mid(strw0, i, 2) = Mid(strw1, i, 2) Then m0 += 1
        Next
        ' The same count one draw earlier (rows S_l - 1 and S_l - 2).
        If S_l > 1 Then
            Str1 = Dgw_d.Rows(S_l - 1).Cells(1).Value.ToString
            Str2 = Dgw_d.Rows(S_l - 2).Cells(1).Value.ToString
            For i = 1 To Str1.Length Step 3
                If Mid(Str1, i, 2) = Mid(Str2, i, 2) Then m1 += 1
            Next
        End If
        ' More than one 匹配, or 匹配 again after a draw that had the same count, is an error.
        If m0 > 1 Or (m0 > 0 And m0 = m1) Then zz += 1
        Return zz
    End Function
End Class
