' Builds three gap tables in the Dgw_v grid from the draw history in Dgw_d: which number segments
' each draw hit, which last digit a chosen sum of the draw ends in, and the difference between the
' third and fourth numbers. Each routine clears Dgw_v, makes its columns, counts the rows of Dgw_d
' that hold a draw, reads the window size from Cmb_d_q, then walks Dgw_d top to bottom keeping one
' gap counter per category. Grid rows are made just for the latest drawn rows that fit the window,
' but the gap counters and longest gaps cover the whole history. Footer rows with hit counts and
' longest gaps are appended last, and Bar advances one step per 100 source rows. Option Compare
' Text makes the string tests against "全部", "-----" and "●" ignore case.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills Dgw_v with one row per recent draw and one column per segment A–G; a hit segment shows
    ''' a circled digit chosen by the value F_haoduan gives it, and a missed one shows the draws
    ''' since its last hit.
    ''' </summary>
    Private Sub S_zs_haoDuan()
        Dim i As Integer

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        ' Header texts for the seven segment columns, shown in columns 3–9 and repeated in the
        ' footer label row.
        Dim hao_ti_d() As String = {"A段 01-05", "B段 06-09", "C段 10-14", "D段 15-19", "E段 20-24", "F段 25-28", "G段 29-33"}
        ' Indexed by the per-segment value from F_haoduan, so that value must be 0–10; a value of
        ' 3 shows as ③, and index 0 is never read because only nonzero values reach the lookup.
        Dim hao_ma_d() As String = {"", "①", "②", "③", "④", "⑤", "⑥", "⑦", "⑧", "⑨", "⑩"}
        Dim duan_s As Integer
        Dim duan_ff As Integer
        Dim yu_x As Integer
        Dim duanshu As Integer                        '开的段数
        Dim i_jrk As Integer                          '计入库的序号
        Dim i_jrsk As Integer                         '计入数组的序号
        Dim k_s As Integer
        Dim p_g As Integer

        ' Per-segment state indexed 0–6 for A–G: current gap, longest gap, the value from the
        ' latest draw, and how many shown draws hit the segment.
        Dim hao_yu_d(6) As Integer
        Dim yue_l_max(6) As Integer
        Dim weishu_d(6) As Integer
        Dim chuxian_d(6) As Integer

        Dim k_d As String
        Dim k_haom As String

        duan_ff = 0
        yu_x = 0
        duanshu = 0
        i_jrk = 0

        '开奖
        Dim DgvCol(9) As DataGridViewTextBoxColumn
        ' Ten columns: issue, draw, segment count, then segments A–G at indexes 3–9.
        For i = 0 To DgvCol.Length - 1
            DgvCol(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(DgvCol(i))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 50

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖结果"
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(2).HeaderText = "空段数"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For i = 0 To hao_ti_d.Length - 1
            Dgw_v.Columns(i + 3).HeaderText = hao_ti_d(i)
            Dgw_v.Columns(i + 3).DefaultCellStyle.ForeColor = Color.Gray
        Next
        '计算开奖期数
        For i = 0 To Dgw_d.RowCount - 1
            ' Comparing a string with Nothing in Visual Basic treats Nothing as the empty string,
            ' so this counts rows whose draw cell has text; that total, yu_x, places the display
            ' window below.
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then yu_x = yu_x + 1
        Next

        ' duan_s is how many of the latest draws get grid rows: 50 by default, all of them for
        ' "全部", otherwise Val of the text, which reads leading digits, so "100期" gives 100 and
        ' text with no leading digits gives 0, which shows no draw rows.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            duan_s = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                duan_s = yu_x
            Else
                duan_s = Val(Cmb_d_q.Text)
            End If
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' One step per 100 source rows plus one, so 250 rows give a maximum of 3 while the loop
        ' below reaches at most 2.
        Bar.Maximum = (Int(Dgw_d.RowCount / 100) + 1)

        '--------------------------------------------

        '--------------------------------------------
        For i = 0 To 6
            hao_yu_d(i) = 0         '初始值遗漏为0
            yue_l_max(i) = 0        '最大遗漏初值
            weishu_d(i) = 0       '尾数
            chuxian_d(i) = 0      '尾数出现次数
        Next
        k_d = ""
        k_haom = ""
        ' Every row moves progress through k_s, but only rows with a draw change the gap state.
        For i = 0 To Dgw_d.RowCount - 1
            k_s = k_s + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                ' duan_ff numbers the drawn rows from 1, and a row is shown once duan_ff exceeds
                ' yu_x - duan_s; with 120 draws and a window of 50 that is draws 71 through 120.
                duan_ff = duan_ff + 1
                k_d = Dgw_d.Rows(i).Cells(0).Value
                k_haom = Dgw_d.Rows(i).Cells(1).Value
                duanshu = KFun.F_haoduan(k_haom, 1)             '有开出号码的段数
                ' Nonzero entries of the array from F_haoduan(k_haom, 0) mark the segments this
                ' draw hit, in A–G order.
                For p_g = 0 To KFun.F_haoduan(k_haom, 0).length - 1
                    weishu_d(p_g) = KFun.F_haoduan(k_haom, 0)(p_g)
                Next
                For p_g = 0 To weishu_d.Length - 1
                    If weishu_d(p_g) <> 0 Then
                        ' The longest gap is recorded when the segment hits again; a gap still
                        ' running after the last draw enters yue_l_max after the loop.
                        If hao_yu_d(p_g) >= yue_l_max(p_g) Then yue_l_max(p_g) = hao_yu_d(p_g)
                        ' Hit segments are tagged with KM so the next loop resets them to 0
                        ' instead of adding one, while every other segment's gap grows by one; a
                        ' segment missed by the last 4 draws therefore holds 4.
                        hao_yu_d(p_g) = KM
                    End If
                Next
                '遗漏累加
                For p_g = 0 To hao_yu_d.Length - 1
                    If hao_yu_d(p_g) <> KM Then
                        hao_yu_d(p_g) = hao_yu_d(p_g) + 1
                    Else
                        hao_yu_d(p_g) = 0
                    End If
                Next
                '----------------开始记录
                If duan_ff > (yu_x - duan_s) Then
                    i_jrsk = i_jrsk + 1
                    Dgw_v.Rows.Add(k_d, k_haom, duanshu)
                    For p_g = 0 To weishu_d.Length - 1
                        ' Hits are counted only inside the window, so the footer totals match the
                        ' rows on screen while the gaps keep counting across the whole history.
                        If weishu_d(p_g) <> 0 Then
                            chuxian_d(p_g) = chuxian_d(p_g) + 1
                            '标记为中奖号码尾数、红区（开出为红色）
                            Dgw_v.Rows(i_jrsk - 1).Cells(p_g + 3).Value = hao_ma_d(weishu_d(p_g))
                            Dgw_v.Rows(i_jrsk - 1).Cells(p_g + 3).Style.ForeColor = Color.Red
                        Else                    '----------未开出尾数，记录（遗漏的为黑色）
                            ' A missed segment's cell holds its gap after this draw's update, so a
                            ' miss right after a hit shows 1; gaps of 154 or more show as ○.
                            If hao_yu_d(p_g) < 154 Then
                                Dgw_v.Rows(i_jrsk - 1).Cells(p_g + 3).Value = hao_yu_d(p_g)
                            Else
                                Dgw_v.Rows(i_jrsk - 1).Cells(p_g + 3).Value = "○"   '出现一个○，遗漏超过5*31期
                            End If
                        End If
                    Next
                End If
                '----------------结束记录
            End If
            ' Every 100 source rows, empty ones included, move the bar one step.
            If k_s Mod 100 = 0 Then
                i_jrk = i_jrk + 1
                Bar.Value = i_jrk
            End If
        Next
        For p_g = 0 To hao_yu_d.Length - 1 '未断的遗漏
            If hao_yu_d(p_g) >= yue_l_max(p_g) Then yue_l_max(p_g) = hao_yu_d(p_g)
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' With NotSortable, clicking a header does not reorder rows, so the footer rows added
        ' below stay at the bottom.
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        '--------------
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' The draw rows were sorted by issue text before any footer row exists, so every footer
        ' follows the last draw, starting with this prompt row.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        '-------------------
        Dgw_v.Rows.Add("", "② 本段出号个数")
        ' Label row: segment titles over columns 3–9 on a grey background.
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = hao_ti_d(i - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        ' i_jrsk equals the number of draw rows shown and is written in the draw column of this
        ' footer row, whose hit counts come from chuxian_d.
        Dgw_v.Rows.Add("统计期", i_jrsk, "次数→")
        '调用统计结果表
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, chuxian_d)

        '-----------------------------------------------
        For i = 0 To yue_l_max.Length - 1               '遗漏超过154的最大遗漏改为0
            ' Longest gaps above 154 are written as 0 in the footer.
            If yue_l_max(i) > 154 Then yue_l_max(i) = 0
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, yue_l_max)
        '-----------------------------------------------
        If Dgw_v.RowCount > 0 Then
            ' Setting the current cell to the last footer row scrolls the grid to its bottom.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Tracks which last digit 0–9 a chosen sum of each draw ends in; s picks the sum from 0 to 7,
    ''' matching the titles in hz, and each digit column shows ● on a hit or the draws since its
    ''' last hit.
    ''' </summary>
    Private Sub S_zs_allhe(ByVal s As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim k_qh_z As Integer                     '开奖总期数
        Dim duan_s As Integer
        Dim yu_x As Integer
        Dim i_jrk As Integer                          '计入库的序号
        Dim i_jrsk As Integer                         '计入数组的序号
        Dim zu_bj As Integer                     '遗漏累加值
        Dim j_l_ds As Integer
        '----------------------------------
        Dim k_d As String
        Dim k_d_he As String
        ' Indexed by digit 0–9: zu_ey holds the current gap, zu_b the hits among shown draws,
        ' zu_yl_max the longest gap over the whole history.
        Dim zu_ey(9) As Integer
        Dim zu_b(9) As Integer

        Dim zu_yl_max(9) As Integer                         '数组
        k_qh_z = 0
        duan_s = 0
        yu_x = 0
        i_jrk = 0
        j_l_ds = 0

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Thirteen columns: issue, draw, the digit for this sum, then digits 0–9 at indexes 3–12.
        Dim DgvCol(12) As DataGridViewTextBoxColumn
        For i = 0 To DgvCol.Length - 1
            DgvCol(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(DgvCol(i))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 65

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖号"

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dim hz As String() = {"开奖合", "首尾合", "前3位合", "中4位合", "后3位合", "尾位积合", "间距合", "1/6尾差"}

        ' s also indexes hz, so a value outside 0–7 fails here before any row is read.
        Dgw_v.Columns(2).HeaderText = hz(s)
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        '--------
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        '计算开奖期数
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then yu_x = yu_x + 1
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            duan_s = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                duan_s = yu_x
            Else
                duan_s = Val(Cmb_d_q.Text)
            End If
        End If
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = (Int(Dgw_d.RowCount / 100) + 1)

        '--------------------------------------------------
        '------------------------------------------------------
        For i = 0 To Dgw_d.RowCount - 1
            j_l_ds = j_l_ds + 1
            k_d = ""
            k_d_he = ""
            zu_bj = 0
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then

                '+++++++++++++++++++++++++++++++++++
                k_qh_z = k_qh_z + 1
                k_d = Dgw_d.Rows(i).Cells(0).Value
                k_d_he = Dgw_d.Rows(i).Cells(1).Value
                '-------------
                If s = 0 Then
                    ' Draw text is read as two-digit numbers three characters apart, as the
                    ' comment in S_zs_34ca gives positions 7–8 and 10–11, so positions 2, 5, 8,
                    ' 11, 14, 17 are the ones digits of the first to sixth numbers; for s = 0
                    ' every ones digit is added, and "03 11 17 24 28 32" gives 3+1+7+4+8+2 = 25.
                    For j = 2 To k_d_he.Length Step 3
                        zu_bj = zu_bj + Val(Mid(k_d_he, j, 1))
                    Next
                ElseIf s = 1 Then
                    ' Ones digits of the first and sixth numbers; the example gives 3 + 2 = 5.
                    zu_bj = Val(Mid(k_d_he, 2, 1)) + Val(Mid(k_d_he, 17, 1))
                ElseIf s = 2 Then '前3位和
                    ' s = 2, 3 and 4 add the ones digits of the first three, the second to fifth,
                    ' and the fourth to sixth numbers.
                    For j = 2 To 8 Step 3
                        zu_bj = zu_bj + Val(Mid(k_d_he, j, 1))
                    Next
                ElseIf s = 3 Then '中4位和
                    For j = 5 To 14 Step 3
                        zu_bj = zu_bj + Val(Mid(k_d_he, j, 1))
                    Next
                ElseIf s = 4 Then '后3位和
                    For j = 11 To 17 Step 3
                        zu_bj = zu_bj + Val(Mid(k_d_he, j, 1))
                    Next
                ElseIf s = 5 Then
                    ' For s = 5 and 6 the total comes from KFun and, like the sums above, is cut
                    ' to its last digit below.
                    zu_bj = KFun.F_WeiWeijihe(k_d_he, 1, 1)
                ElseIf s = 6 Then
                    zu_bj = KFun.F_jianqu(k_d_he, 1, 1)
                End If
                ' Keeping the last digit turns the total into a digit index 0–9, so the example
                ' total 25 lands on digit 5, grid column 8.
                zu_bj = zu_bj Mod 10
                If s = 7 Then
                    ' s = 7 replaces that with the absolute difference of the first and sixth ones
                    ' digits, already 0–9; the example gives |3 − 2| = 1.
                    zu_bj = Math.Abs(Val(Mid(k_d_he, 2, 1)) - Val(Mid(k_d_he, 17, 1)))
                End If
                ' The hit digit's gap is compared with its longest before being tagged with KM,
                ' which the loop below turns into 0 while every other digit's gap grows by one.
                If zu_ey(zu_bj) >= zu_yl_max(zu_bj) Then zu_yl_max(zu_bj) = zu_ey(zu_bj)
                zu_ey(zu_bj) = KM
                For j = 0 To zu_ey.Length - 1
                    If zu_ey(j) <> KM Then zu_ey(j) = zu_ey(j) + 1 Else zu_ey(j) = 0
                Next
                '----------------------记录
                If k_qh_z > (yu_x - duan_s) Then
                    ' Rows are added once k_qh_z exceeds yu_x - duan_s, the same window rule as in
                    ' S_zs_haoDuan.
                    i_jrsk = i_jrsk + 1
                    Dgw_v.Rows.Add(k_d, k_d_he, zu_bj)
                    For j = 0 To 9
                        ' A zero gap means this draw hit the digit: the hit is counted for the
                        ' footer and the cell gets ●; other cells get the gap with no 154 cutoff.
                        If zu_ey(j) = 0 Then
                            zu_b(j) = zu_b(j) + 1
                            Dgw_v.Rows(i_jrsk - 1).Cells(j + 3).Value = "●"
                        Else
                            Dgw_v.Rows(i_jrsk - 1).Cells(j + 3).Value = zu_ey(j)
                        End If
                    Next
                End If
            End If
            '-----------------------------------
            If j_l_ds Mod 100 = 0 Then
                i_jrk = i_jrk + 1
                Bar.Value = i_jrk
            End If
        Next
        For j = 0 To zu_ey.Length - 1 '未断的遗漏
            If zu_ey(j) >= zu_yl_max(j) Then zu_yl_max(j) = zu_ey(j)
        Next
        ' Red is applied in a separate pass while the draw rows are the only rows in the grid; any
        ' cell whose text is ● turns red.
        For i = 0 To Dgw_v.RowCount - 1
            For j = 3 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
            Next
        Next
        '------------------------------------------
        For i = 0 To zu_yl_max.Length - 1                       '遗漏超过154
            ' Longest gaps above 154 are written as 0 in the footer.
            If zu_yl_max(i) > 154 Then zu_yl_max(i) = 0
        Next
        '------------------------------------------
        Bar.Value = 0
        Bar.Visible = False
        ' Footer rows in order: the simulation prompt, a label row passed to S_setDgwData with
        ' Nothing as its array, the hit counts led by the shown-row total, and the longest gaps.
        Dgw_v.Rows.Add("开奖期", "可模拟")

        Dgw_v.Rows.Add()

        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("统计期", i_jrsk, "次数→")

        '调用统计结果表
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, zu_b)
        Dgw_v.Rows.Add("", "历史最大遗漏")

        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, zu_yl_max)

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Tracks the difference between the fourth and third numbers of each draw, with one column per
    ''' difference from 1 to 28 showing ● on a hit, ○ past 154 draws, or the gap.
    ''' </summary>
    Private Sub S_zs_34ca()
        Dim i As Integer
        Dim j As Integer
        Dim k_qh_z As Integer                     '开奖总期数
        Dim duan_s As Integer
        Dim yu_x As Integer
        Dim i_jrk As Integer                          '计入库的序号
        Dim i_jrsk As Integer                         '计入数组的序号
        Dim ji_chazhi As Integer

        Dim j_l_ds As Integer
        '----------------------------------
        Dim k_d As String
        Dim k_d_ch As String

        ' Indexed by difference 0–28: zu_yl holds the longest gap and zu_b the hits among shown
        ' draws; index 0 has no grid column.
        Dim zu_yl(28) As Integer
        Dim zu_b(28) As Integer
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        k_qh_z = 0
        duan_s = 0
        yu_x = 0
        i_jrk = 0
        j_l_ds = 0
        '开奖输出
        Dim DgvCol(30) As DataGridViewTextBoxColumn
        ' Thirty-one columns: issue, draw, difference, then differences 1–28 at indexes 3–30, so
        ' difference d sits at grid index d + 2.
        For i = 0 To DgvCol.Length - 1
            DgvCol(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(DgvCol(i))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 45
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dgw_v.Columns(2).HeaderText = "3/4差"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        '计算开奖期数
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then yu_x = yu_x + 1
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            duan_s = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                duan_s = yu_x
            Else
                duan_s = Val(Cmb_d_q.Text)
            End If
        End If
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = (Int(Dgw_d.RowCount / 100) + 1)

        '--------------------------------------------------
        Dim yu_lou_z() As Integer = {0, 17, 0, 20, 8, 19, 3, 6, 7, 0, _
                                          54, 32, 1, 99, 29, 91, 99, 99, 99, 73, _
                                           99, 99, 99, 99, 99, 58, 99, 99, 99}
        '------------------------------------------------------
        k_d = ""
        k_d_ch = ""
        ' yu_lou_z holds the current gap per difference 0–28; its counters start from the fixed
        ' values above rather than 0, so early rows show those values plus the draws since.
        For i = 0 To Dgw_d.RowCount - 1
            ji_chazhi = 0 '运算后的差值
            j_l_ds = j_l_ds + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then

                '+++++++++++++++++++++++++++++++++++
                k_qh_z = k_qh_z + 1
                k_d = Dgw_d.Rows(i).Cells(0).Value
                k_d_ch = Dgw_d.Rows(i).Cells(1).Value
                '-------------
                '第4个号码（第10-11位）与第3个号码（第7-8位）的差值
                ji_chazhi = Val(Mid(k_d_ch, 10, 2)) - Val(Mid(k_d_ch, 7, 2))
                ' A negative difference means the fourth number is below the third; the routine
                ' reports the issue, hides the bar and returns, leaving the rows already added in
                ' the grid without footers.
                If ji_chazhi < 0 Then
                    KFun.S_MsgA(Dgw_d.Rows(i).Cells(0).Value & "期开奖数据有错误，请检查！")
                    Bar.Value = 0 : Bar.Visible = False
                    Return
                End If
                ' The difference indexes both arrays, so it must be at most 28; with "03 11 17 24
                ' 28 32" it is 24 − 17 = 7, whose gap is checked against its longest, tagged with
                ' KM and reset to 0 by the loop below while every other gap grows by one.
                If yu_lou_z(ji_chazhi) >= zu_yl(ji_chazhi) Then zu_yl(ji_chazhi) = yu_lou_z(ji_chazhi)
                yu_lou_z(ji_chazhi) = KM
                For j = 0 To yu_lou_z.Length - 1
                    If yu_lou_z(j) <> KM Then yu_lou_z(j) = yu_lou_z(j) + 1 Else yu_lou_z(j) = 0
                Next
                '----------------------记录
                If k_qh_z > (yu_x - duan_s) Then
                    i_jrsk = i_jrsk + 1
                    Dgw_v.Rows.Add(k_d, k_d_ch, ji_chazhi)
                    For j = 1 To 28
                        ' A zero gap means this draw's difference; hits are counted in zu_b only
                        ' for shown rows, and gaps over 154 show as ○.
                        If yu_lou_z(j) = 0 Then
                            zu_b(j) = zu_b(j) + 1
                            Dgw_v.Rows(i_jrsk - 1).Cells(j + 2).Value = "●"
                        ElseIf yu_lou_z(j) > 154 Then
                            Dgw_v.Rows(i_jrsk - 1).Cells(j + 2).Value = "○"
                        Else
                            Dgw_v.Rows(i_jrsk - 1).Cells(j + 2).Value = yu_lou_z(j)
                        End If
                    Next
                End If
            End If
            '-----------------------------------
            If j_l_ds Mod 100 = 0 Then
                i_jrk = i_jrk + 1
                Bar.Value = i_jrk
            End If
        Next
        For j = 0 To yu_lou_z.Length - 1 '未断的遗漏
            If yu_lou_z(j) >= zu_yl(j) Then zu_yl(j) = yu_lou_z(j)
        Next
        For i = 0 To Dgw_v.RowCount - 1
            For j = 3 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
            Next
        Next
        '------------------------------------------
        For i = 0 To zu_yl.Length - 1
            ' Longest gaps above 154 are written as 0 in the footer.
            If zu_yl(i) > 154 Then zu_yl(i) = 0
        Next
        '------------------------------------------
        Bar.Value = 0
        Bar.Visible = False
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Sorting by issue text happens before the footer rows are added, so they stay at the
        ' bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        ' Label row: the differences 1–28 over their columns on a grey background.
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("统计期", i_jrsk, "次数→")
        For i = 3 To Dgw_v.ColumnCount - 1
            ' Footer cell at grid index i reads zu_b(i − 2), so column 3 shows the hits for
            ' difference 1 and column 30 those for 28; the longest-gap row below uses the same
            ' mapping.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = zu_b(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")

        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = zu_yl(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

End Class
