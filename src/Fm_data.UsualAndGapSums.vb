' Computes per-draw statistics for draws of six two-digit numbers and shows them in the Dgw_v
' grid. S_tj_offen works on rows already in Dgw_v: it splits each row's number string into six
' values and writes 21 indicators into columns 2 onward, among them span, sums by category,
' neighbour gaps, consecutive-run counts and values from KFun helpers. S_TJ_weiylHe rebuilds Dgw_v
' from the Dgw_d rows. For each draw it reads a running per-number counter for the six drawn
' numbers, then writes the sum of every 2-, 3-, 4- or 5-element combination of those counters,
' optionally reduced mod 10, plus a column that counts values repeated from the previous row. Both
' methods drive the shared Bar progress bar one step per 100 rows, and both finish by appending a
' "?" row and a row that repeats the column titles.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 1 of each row must hold six two-digit numbers spaced three characters apart, such as
    ''' "03 07 12 13 20 31". The span at Suoyin(1) is last minus first, so the numbers are treated
    ''' as already sorted.
    ''' </summary>
    Private Sub S_tj_offen()
        Dim i, j, k, W As Integer
        Dim C_title(20) As String
        Dim C_zx(31) As String
        S_addcolumn_zs(22)
        C_title(0) = "AC值" : C_title(1) = "跨度" : C_title(2) = "散度" : C_title(3) = "偏度"
        C_title(4) = "和值" : C_title(5) = "尾和" : C_title(6) = "奇和" : C_title(7) = "偶和" : C_title(8) = "质和" : C_title(9) = "合和" : C_title(10) = "大和" : C_title(11) = "小和"
        C_title(12) = "尾组" : C_title(13) = "连数" : C_title(14) = "连组"
        C_title(15) = "大邻" : C_title(16) = "小邻"
        C_title(17) = "间距" : C_title(18) = "向心" : C_title(19) = "对称" : C_title(20) = "聚合"
        ' Each pattern has one bit for each of the five adjacent pairs, set when that pair is
        ' consecutive. The table lists all 32 patterns. Index 0 has no run, 1–15 have one
        ' contiguous run of ones, 16–30 have two runs and 31 has three.
        C_zx(0) = "00000" : C_zx(1) = "00001" : C_zx(2) = "00010" : C_zx(3) = "00011" : C_zx(4) = "00100" : C_zx(5) = "00110"
        C_zx(6) = "00111" : C_zx(7) = "01000" : C_zx(8) = "01100" : C_zx(9) = "01110" : C_zx(10) = "01111" : C_zx(11) = "10000"
        C_zx(12) = "11000" : C_zx(13) = "11100" : C_zx(14) = "11110" : C_zx(15) = "11111" : C_zx(16) = "00101" : C_zx(17) = "01001"
        C_zx(18) = "01010" : C_zx(19) = "01011" : C_zx(20) = "01101" : C_zx(21) = "10001" : C_zx(22) = "10010" : C_zx(23) = "10011"
        C_zx(24) = "10100" : C_zx(25) = "10110" : C_zx(26) = "10111" : C_zx(27) = "11001" : C_zx(28) = "11010" : C_zx(29) = "11011"
        C_zx(30) = "11101" : C_zx(31) = "10101"

        Dim S_hm, S_hm_qt, B As String, N_sj As Integer
        ' C_title is read at index k-2, so this needs ColumnCount to be at most 23: two leading
        ' columns plus the 21 titles.
        For k = 2 To Dgw_v.ColumnCount - 1 : Dgw_v.Columns(k).HeaderText = C_title(k - 2) : Next
        ' Splits the width left after the first two columns, less one pixel per column, over the
        ' statistic columns. For example, (1000-175-23)/21 = 38.19, which is stored as 38. Only
        ' the even-indexed columns below receive this width.
        W = (Dgw_v.Width - (Dgw_v.Columns(0).Width + Dgw_v.Columns(1).Width) - Dgw_v.ColumnCount) / (Dgw_v.ColumnCount - 2)
        For i = 2 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(i).Width = W
        Next
        Dgw_v.Columns(5).DividerWidth = 1 : Dgw_v.Columns(12).DividerWidth = 1 : Dgw_v.Columns(15).DividerWidth = 1
        Dgw_v.Columns(18).DividerWidth = 1
        Dim W_m, W_a, W_h, W_ks As Integer
        Dim W_min As Integer
        '定义局部变量，并赋初值
        W_h = 0 : N_sj = 0
        Bar.Value = 0 : Bar.Visible = True
        ' There is one step per 100 rows plus one. For example, 250 rows give Maximum 3, and the
        ' bar advances at rows 100 and 200.
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1
        S_hm = "" : S_hm_qt = ""
        For k = 0 To Dgw_v.RowCount - 1
            N_sj = N_sj + 1
            S_hm = Dgw_v.Rows(k).Cells(1).Value : S_hm_qt = ""
            If k > 0 Then
                If Dgw_v.Rows(k - 1).Cells(1).Value.ToString <> Nothing Then
                    S_hm_qt = Dgw_v.Rows(k - 1).Cells(1).Value
                End If
            End If
            ' R_wz and Suoyin are declared inside the loop, so each row starts from zeroed arrays.
            ' The += accumulators below depend on this.
            Dim R_wz(5) As Integer
            ' W_h seeds the largest neighbour gap. W_min = 33 seeds the smallest, which no gap can
            ' exceed.
            W_h = 0 : W_min = 33
            '下面分解红球号码为数组
            For i = 1 To S_hm.Length Step 3
                W_m = Val(Mid(S_hm, i, 2))
                W_h = W_h + 1 : R_wz(W_h - 1) = W_m
            Next
            Dim Suoyin(20) As Integer
            W_h = 0
            ' Only j = i+1 passes the test, so the five adjacent pairs are visited. For 03 07 12
            ' 13 20 31 the gaps are 4, 5, 1, 7, 11, which gives a largest gap of 11 and a smallest
            ' of 1.
            For i = 0 To 4
                For j = 1 To 5
                    If j - i = 1 Then
                        W_a = R_wz(j) - R_wz(i)
                        If W_a >= W_h Then W_h = W_a
                        If W_a <= W_min Then W_min = W_a
                    End If
                Next
            Next
            Suoyin(15) = W_h : Suoyin(16) = W_min
            Suoyin(0) = KFun.F_AC(S_hm, 1, 6)
            Suoyin(1) = R_wz(5) - R_wz(0)
            Suoyin(2) = KFun.F_scatter(S_hm, 1)
            Suoyin(3) = KFun.F_slant(S_hm, S_hm_qt, 1)

            For i = 0 To R_wz.Length - 1
                Suoyin(4) = Suoyin(4) + R_wz(i)
            Next
            ' Starting at character 2 picks the units digit of each number. For the example this
            ' gives 3+7+2+3+0+1 = 16.
            For i = 2 To S_hm.Length Step 3
                Suoyin(5) = Suoyin(5) + Val(Mid(S_hm, i, 1))
            Next
            For i = 0 To R_wz.Length - 1
                If R_wz(i) Mod 2 = 1 Then Suoyin(6) = Suoyin(6) + R_wz(i)
            Next
            ' The even sum is the total minus the odd sum. The same complement trick gives
            ' Suoyin(9) and Suoyin(11).
            Suoyin(7) = Suoyin(4) - Suoyin(6)
            For i = 0 To R_wz.Length - 1
                If KFun.F_zh_int(R_wz(i)) = 1 Then Suoyin(8) = Suoyin(8) + R_wz(i)
            Next
            Suoyin(9) = Suoyin(4) - Suoyin(8)
            For i = 0 To R_wz.Length - 1
                ' Numbers 17 and above count toward the large sum, and 1–16 fall to Suoyin(11).
                If R_wz(i) > 16 Then Suoyin(10) = Suoyin(10) + R_wz(i)
            Next
            Suoyin(11) = Suoyin(4) - Suoyin(10)

            ' B_wz flags each distinct units digit. For the example the digits 3,7,2,3,0,1 give 5
            ' distinct values in Suoyin(12).
            Dim B_wz(9) As Integer
            For i = 2 To S_hm.Length Step 3
                W_m = Val(Mid(S_hm, i, 1)) : B_wz(W_m) = 1
            Next
            For i = 0 To 9
                If B_wz(i) > 0 Then Suoyin(12) = Suoyin(12) + 1
            Next
            W_h = 0
            ' This counts adjacent pairs that differ by exactly 1. For the example only 12,13
            ' qualifies, so the result is 1.
            For i = 0 To R_wz.Length - 2
                W_m = R_wz(i + 1) - R_wz(i)
                If W_m = 1 Then
                    W_h = W_h + 1
                End If
            Next
            Suoyin(13) = W_h
            ' B becomes the five-character pattern of consecutive pairs. The example gives
            ' "00100", which is index 4, so Suoyin(14) = 1 separate consecutive group. The index
            ' ranges map to 0, 1, 2 or 3 groups.
            W_h = 0 : B = ""
            For i = 0 To R_wz.Length - 2
                If (R_wz(i + 1) - R_wz(i)) = 1 Then
                    B = B & "1"
                Else
                    B = B & "0"
                End If
            Next
            For i = 0 To C_zx.Length - 1
                If B = C_zx(i) Then W_h = i : Exit For
            Next
            If W_h > 0 And W_h < 16 Then
                Suoyin(14) = 1
            ElseIf W_h > 15 And W_h < 31 Then
                Suoyin(14) = 2
            ElseIf W_h = 31 Then
                Suoyin(14) = 3
            Else
                Suoyin(14) = 0
            End If
            Suoyin(17) = KFun.F_jianqu(S_hm, 0, 1)
            Suoyin(18) = KFun.F_ToHeart(S_hm) '------求对称数 and 向心数
            Suoyin(19) = KFun.F_symmetry(S_hm)
            Suoyin(20) = KFun.F_Polymerize(S_hm)
            For i = 2 To Dgw_v.ColumnCount - 1
                ' PadLeft(3) right-aligns the numbers, which are stored as text.
                Dgw_v.Rows(k).Cells(i).Value = Suoyin(i - 2).ToString.PadLeft(3)
            Next
            '调节进度条跳到下一个步长
            If N_sj Mod 100 = 0 Then W_ks = W_ks + 1 : Bar.Value = W_ks
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' This is a placeholder row for the next draw, followed by a row that repeats the titles.
        ' The current cell then moves to the last row so the grid scrolls to the bottom.
        Dgw_v.Rows.Add("开奖期", "?")
        For i = 2 To Dgw_v.ColumnCount - 1 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen : Next
        Dgw_v.Rows.Add()
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = C_title(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub


    ''' <summary>
    ''' w selects the combination size from 2 to 5, and hw = 1 keeps only the last digit of each
    ''' sum. W_h is one less than C(6,w): 14 for pairs, 19 for triples, 14 for quadruples and 5 for
    ''' quintuples. The grid then has W_h+4 columns: draw id, numbers, one per combination, and the
    ''' repeat count.
    ''' </summary>
    Private Sub S_TJ_weiylHe(ByVal w As Integer, ByVal hw As Integer) '---尾+龙和,w=1:值和-尾和tj1=1:十和查找，其它：求真正尾和
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j, k, s, W_h, W_ch, m_e, W_s, W_qs, W_mg As Integer
        Dim W_ks As Integer
        W_h = 0 : W_ch = 0
        If w = 2 Or w = 4 Then
            W_h = 14
        ElseIf w = 3 Then
            W_h = 19
        ElseIf w = 5 Then
            W_h = 5
        End If
        Dim A_qiylhe(W_h + 3) As DataGridViewTextBoxColumn
        For i = 0 To A_qiylhe.Length - 1
            A_qiylhe(i) = New DataGridViewTextBoxColumn : Dgw_v.Columns.Add(A_qiylhe(i))
        Next
        Dgw_v.Columns(0).Width = 55 : Dgw_v.Columns(1).Width = 120 : Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1 : Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise : Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(0).HeaderText = "期号" : Dgw_v.Columns(1).HeaderText = "红球开奖"
        ' Labels are built in the same lexicographic order that the fill loops below use, so label
        ' n names column n+2. For w = 2 the labels run "1+2", "1+3", ... "5+6". The digits are
        ' positions within the draw, not the numbers themselves.
        Dim Wylh_l(W_h) As String
        If w = 2 Then
            For i = 1 To 5
                For j = 2 To 6
                    If j > i Then W_ch = W_ch + 1 : Wylh_l(W_ch - 1) = i.ToString + "+" + j.ToString
                Next
            Next
        ElseIf w = 3 Then
            For i = 1 To 6
                For j = 1 To 6
                    For k = 1 To 6
                        If j > i And k > j Then W_ch = W_ch + 1 : Wylh_l(W_ch - 1) = i.ToString + "+" + j.ToString + "+" + k.ToString
                    Next
                Next
            Next
        ElseIf w = 4 Then
            For s = 1 To 6
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            If i > s And j > i And k > j Then W_ch = W_ch + 1 : Wylh_l(W_ch - 1) = s.ToString + "+" + i.ToString + "+" + j.ToString + "+" + k.ToString
                        Next
                    Next
                Next
            Next
        ElseIf w = 5 Then
            For m_e = 1 To 6
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            For s = 1 To 6
                                If i > m_e And j > i And k > j And s > k Then W_ch = W_ch + 1 : Wylh_l(W_ch - 1) = m_e.ToString + "+" + i.ToString + "+" + j.ToString + "+" + k.ToString + "+" + s.ToString
                            Next
                        Next
                    Next
                Next
            Next
        End If

        For i = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).HeaderText = Wylh_l(i - 2)
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "重出"
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dim Q_shu, B_fw, F_s As Integer
        Q_shu = 0 : W_qs = 0 : W_mg = 0
        '----求数据库中的总期数50和全部
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then Q_shu = Q_shu + 1
        Next
        ' B_fw is how many of the latest draws to show. It defaults to 50, "全部" takes all of them,
        ' and any other text is read as a number.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            B_fw = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            B_fw = Q_shu
        Else
            B_fw = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim C_qishu, S_hm As String, Q_L(33) As Integer
        S_hm = "" : C_qishu = "" : W_mg = 0
        ' These are starting values for a counter for each number from 1 to 33; index 0 is unused.
        Q_L(1) = 3 : Q_L(2) = 9 : Q_L(3) = 1 : Q_L(4) = 3 : Q_L(5) = 7 : Q_L(6) = 13
        Q_L(7) = 0 : Q_L(8) = 4 : Q_L(9) = 2 : Q_L(10) = 0 : Q_L(11) = 0 : Q_L(12) = 0 : Q_L(13) = 0
        Q_L(14) = 3 : Q_L(15) = 8 : Q_L(16) = 15 : Q_L(17) = 2 : Q_L(18) = 5 : Q_L(19) = 2 : Q_L(20) = 1
        Q_L(21) = 0 : Q_L(22) = 1 : Q_L(23) = 0 : Q_L(24) = 4 : Q_L(25) = 9 : Q_L(26) = 0 : Q_L(27) = 0
        Q_L(28) = 8 : Q_L(29) = 10 : Q_L(30) = 6 : Q_L(31) = 0 : Q_L(32) = 0 : Q_L(33) = 23

        For i = 0 To Dgw_d.RowCount - 1
            S_hm = "" : C_qishu = ""
            W_s = W_s + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then

                W_qs = W_qs + 1
                C_qishu = Dgw_d.Rows(i).Cells(0).Value
                S_hm = Dgw_d.Rows(i).Cells(1).Value

                Dim Q_zt(33) As Integer, w_m(5) As Integer, q_h(6) As Integer
                Dim hm_p As Integer
                '---求本期可调区间有几期，并将本期出现的号码对可调区间进行逐期递减计算
                hm_p = 0 : W_h = 0
                ' j takes the values 1, 4, ... 16, so the six numbers of the draw are marked in
                ' Q_zt and kept in draw order in q_h(1..6).
                For j = 1 To 17 Step 3
                    hm_p = Val(Mid(S_hm, j, 2)) : W_h = W_h + 1
                    Q_zt(hm_p) = KM : q_h(W_h) = hm_p
                Next
                W_h = 0
                ' Every q_h entry was marked just above, so w_m gets each number's counter value
                ' from before this draw is applied.
                For j = 1 To q_h.Length - 1
                    If Q_zt(q_h(j)) = KM Then W_h = W_h + 1 : w_m(W_h - 1) = Q_L(q_h(j))
                Next
                ' Drawn numbers reset to 0 and every other number goes up by 1. Each counter
                ' therefore holds the number of draws since that number last appeared.
                For j = 1 To Q_zt.Length - 1
                    If Q_zt(j) = KM Then
                        Q_L(j) = 0
                    Else
                        Q_L(j) = Q_L(j) + 1
                    End If
                Next
                '当长度是正常可调时间时，开始计算以下内容---------以下复后两位红球处理-----
                If W_qs > Q_shu - B_fw Then
                    W_mg = W_mg + 1     '-----调出出了
                    ' Dgw_v was cleared at the start, so W_mg-1 is the row just added.
                    Dgw_v.Rows.Add(C_qishu, S_hm)
                    F_s = 0 : W_h = 0
                    If w = 2 Then  '----尾和龙和
                        Dim W_long As Integer
                        For W_long = 0 To 5
                            F_s = 0
                            For j = 0 To 5
                                If j > W_long Then
                                    ' With W_long < j, pairs come out in label order, and W_h+1
                                    ' starts at column 2. For example, with counters 3,0,5,1,8,2
                                    ' and hw = 1, pair 1+5 gives 3+8 = 11, which is stored as 1.
                                    W_h = W_h + 1 : F_s = w_m(W_long) + w_m(j) : If hw = 1 Then F_s = F_s Mod 10
                                    Dgw_v.Rows(W_mg - 1).Cells(W_h + 1).Value = F_s
                                End If
                            Next
                        Next
                    ElseIf w = 3 Then
                        Dim W_long As Integer
                        For W_long = 0 To 5
                            F_s = 0
                            For j = 0 To 5
                                For k = 0 To 5
                                    If j > W_long And k > j Then
                                        W_h = W_h + 1
                                        F_s = w_m(W_long) + w_m(j) + w_m(k) : If hw = 1 Then F_s = F_s Mod 10
                                        Dgw_v.Rows(W_mg - 1).Cells(W_h + 1).Value = F_s
                                    End If
                                Next
                            Next
                        Next
                    End If

                    If w = 4 Then
                        Dim W_long As Integer
                        For W_long = 0 To 5
                            F_s = 0
                            For j = 0 To 5
                                For k = 0 To 5
                                    For s = 0 To 5
                                        If j > W_long And k > j And s > k Then
                                            W_h = W_h + 1
                                            F_s = w_m(W_long) + w_m(j) + w_m(k) + w_m(s) : If hw = 1 Then F_s = F_s Mod 10
                                            Dgw_v.Rows(W_mg - 1).Cells(W_h + 1).Value = F_s
                                        End If
                                    Next
                                Next
                            Next
                        Next
                    End If
                    If w = 5 Then
                        Dim W_long As Integer
                        For W_long = 0 To 5
                            F_s = 0
                            For j = 0 To 5
                                For k = 0 To 5
                                    For s = 0 To 5
                                        For m_e = 0 To 5
                                            If j > W_long And k > j And s > k And m_e > s Then
                                                W_h = W_h + 1
                                                F_s = w_m(W_long) + w_m(j) + w_m(k) + w_m(s) + w_m(m_e) : If hw = 1 Then F_s = F_s Mod 10
                                                Dgw_v.Rows(W_mg - 1).Cells(W_h + 1).Value = F_s
                                            End If
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    End If
                End If
            End If
            If W_s Mod 100 = 0 Then W_ks = W_ks + 1 : Bar.Value = W_ks
        Next

        '----------下面开始计算重出数
        '-----------下面求重出数，并显示
        If Dgw_v.RowCount > 0 Then
            ' Each row is compared with the row above it. Matching cells turn red, and the match
            ' count goes into the last column. Row 0 has no predecessor and is skipped.
            For i = 1 To Dgw_v.RowCount - 1
                W_h = 0
                For j = 2 To Dgw_v.ColumnCount - 2
                    If Dgw_v.Rows(i).Cells(j).Value = Dgw_v.Rows(i - 1).Cells(j).Value Then W_h = W_h + 1 : Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                Next
                Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value = W_h
                If W_h > 0 Then
                    Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
                    Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Style.Font = New Font("宋体", 9, FontStyle.Bold)
                End If
            Next
        End If
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The sort runs before the placeholder and title rows are added, so those rows stay at the
        ' bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "?")
        For i = 2 To Dgw_v.ColumnCount - 1 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen : Next
        Dgw_v.Rows.Add()
        For i = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Wylh_l(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Blue
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' The guard keeps the current-cell assignment from running on an empty grid.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
End Class
