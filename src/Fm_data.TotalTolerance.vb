' Back-tests fifteen rules against the draw history in Dgw_d and writes the verdicts and their
' statistics into Dgw_v. S_JH_RC rebuilds Dgw_v's columns and uses Cmb_d_q to choose how many
' trailing rows of Dgw_d to check. For each chosen row, it builds predictions from earlier rows
' through the F_JH_* functions and compares them with figures computed from that row's own
' numbers. Each check gives × (the rule failed) or √, and per-column streaks and a histogram of
' error counts carry over from row to row. After the loop, summary rows with success counts,
' rates, longest streaks and the error distribution are added. Option Compare Text makes the
' file's string comparisons, including those on × and √, use text rather than binary comparison.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dgw_d column 0 holds the issue label and column 1 the draw as six two-digit numbers
    ''' separated by single spaces, the layout every Mid offset below relies on: in "01 02 03 04 05
    ''' 06" the numbers start at 1, 4, 7, 10, 13 and 16. Clearing Dgw_v first lets the method run
    ''' again without stacking columns.
    ''' </summary>
    Private Sub S_JH_RC()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' k counts loop passes from its default of 0; q is reused as each check's hit flag and
        ' then as the row's error total.
        Dim x, i, j, k, w, n, q As Integer
        Dim s As Integer = 0
        Dim c As Integer = 0
        Dim y = 0
        q = 0
        ' gw counts every pass, skipped rows included, and drives the progress bar; gen holds the
        ' second count of check 9.
        Dim gw As Integer = 0
        Dim gen As Integer = 0
        '数据行#
        n = 0
        ' Comparing with Nothing tests for empty text. Scanning upward, n becomes the index just
        ' after the last filled row, so the main loop also visits one empty next-draw row: with 8
        ' of 10 rows filled, n = 8. If the final grid row is filled, the test skips it and n lands
        ' on that row itself (10 of 10 filled gives n = 9).
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                If i + 1 <= Dgw_d.RowCount - 1 Then
                    n = i + 1
                    Exit For
                End If
            End If
        Next
        '输出缓冲列定义
        Dim DgcN(17) As DataGridViewTextBoxColumn
        ' Eighteen columns: 0 is the issue, 1 the draw, 2 to 16 the fifteen checks and 17 the
        ' error total; ColumnHearT's sixteen titles map onto columns 2 to 17.
        For i = 0 To DgcN.Length - 1
            DgcN(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(DgcN(i))
        Next

        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 85
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(1).DividerWidth = 1
        ' This divider separates the check columns from the total column.
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dim ColumnHearT(15) As String
        ColumnHearT(0) = "杀散" & vbCrLf & "度值"
        ColumnHearT(1) = "杀开" & vbCrLf & "奖合"
        ColumnHearT(2) = "杀1/6" & vbCrLf & "位合"
        ColumnHearT(3) = "杀间" & vbCrLf & "距合"
        ColumnHearT(4) = "杀3/4" & vbCrLf & "位差"
        ColumnHearT(5) = "通杀"
        ColumnHearT(6) = "杀首" & vbCrLf & "位码"
        ColumnHearT(7) = "杀尾" & vbCrLf & "位码"
        ColumnHearT(8) = "热出" & vbCrLf & "尾组"
        ColumnHearT(9) = "杀首" & vbCrLf & "尾配"
        ColumnHearT(10) = "杀/3余" & vbCrLf & "数比"
        ColumnHearT(11) = "杀区" & vbCrLf & "间比"
        ColumnHearT(12) = "杀奇" & vbCrLf & "偶比"
        ColumnHearT(13) = "杀组" & vbCrLf & "合码"
        ColumnHearT(14) = "热出" & vbCrLf & "号码"
        ColumnHearT(15) = "总错项"
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = ColumnHearT(i - 2)
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
        Next

        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue

        Dim w1, m1, y1, s1, p As String
        w1 = ""
        m1 = ""
        ' y1 is the previous draw and s1 the earlier-draw sequence; these initial values are used
        ' until enough earlier rows exist to take them from.
        y1 = "01 02 03 04 05 06"
        s1 = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        p = ""
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), ComponentModel.ListSortDirection.Ascending)


        ' s counts filled rows anywhere in Dgw_d, while c later counts only the rows actually
        ' checked.
        For i = 0 To Dgw_d.RowCount - 1
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                s = s + 1
            End If
        Next
        ' j is how many trailing draws to check: 50 when the box is blank or "-----", every filled
        ' row for "全部", and otherwise the box's value through Val, which gives 0 for non-numeric
        ' text.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            j = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            j = s
        Else
            j = Val(Cmb_d_q.Text)
        End If
        '显示控件初始化
        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances one step per 100 loop passes; 250 grid rows give a maximum of 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' ar is the histogram of per-row error totals (0 to 15). ar2 and ar4 hold each check's
        ' running error and success streaks, ar3 and ar5 their longest lengths, and ar6 each
        ' check's √ count.
        Dim ar(15), ar2(14), ar3(14), ar4(14), ar5(14), ar6(15) As Integer
        For i = 0 To n
            gw = gw + 1
            k = k + 1
            w1 = ""
            m1 = ""
            q = 0
            ' Because k equals i + 1, s = 200 and j = 50 select indices 150 to 199 plus the empty
            ' row at 200; a j larger than s checks everything.
            If k > s - j Then   '判断验证的期数
                '存储上1期,前3期数据
                If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                    c = c + 1
                End If
                ' At i = 0 the initial y1 is kept.
                If i > 0 Then y1 = Dgw_d.Rows(i - 1).Cells(1).Value.ToString
                If i > 2 Then
                    ' The earlier draws are joined in the order one, three, then two rows back;
                    ' while i is 2 or less, s1 keeps its previous value and goes through F_StrN
                    ' again.
                    s1 = Dgw_d.Rows(i - 1).Cells(1).Value.ToString &
                    Dgw_d.Rows(i - 3).Cells(1).Value.ToString &
                    Dgw_d.Rows(i - 2).Cells(1).Value.ToString
                End If
                ' Every predictor below reads s1 only after this F_StrN pass.
                s1 = KFunc.F_StrN(s1)
                '当前期数据
                w1 = Dgw_d.Rows(i).Cells(0).Value.ToString
                m1 = Dgw_d.Rows(i).Cells(1).Value.ToString
                Dim odd_n As Integer = 0
                Dim scw1 As Integer = 0, scw2 As Integer = 0, scw3 As Integer = 0

                Dim A_3t(2) As Integer
                'scw1 '和值尾数
                For x = 2 To m1.Length Step 3
                    ' Offsets 2, 5, 8 and so on are units digits. For "01 02 03 04 05 06", scw1
                    ' reaches 21 and then 1 after Mod 10, and odd_n counts the odd numbers, giving
                    ' 3.
                    scw1 = scw1 + Val(Mid(m1, x, 1))
                    If Val(Mid(m1, x, 1)) Mod 2 = 1 Then
                        odd_n = odd_n + 1
                    End If
                Next
                'A_3t'3除余数
                For x = 1 To m1.Length Step 3
                    ' Each number adds to the slot for its remainder mod 3; the example draw gives
                    ' 2, 2, 2, so s1_3t becomes "222".
                    w = Val(Mid(m1, x, 2)) Mod 3
                    A_3t(w) = A_3t(w) + 1
                Next
                scw1 = scw1 Mod 10
                'scw2间距和尾数
                scw2 = Val(Mid(m1, 2, 1)) + Val(Mid(m1, 17, 1))
                ' scw2 adds the units digits of the first and sixth numbers, 1 + 6 = 7 in the
                ' example; scw3 below is the fourth number minus the third, 04 - 03 = 1.
                scw2 = scw2 Mod 10
                'scw3 3/4位差
                scw3 = Val(Mid(m1, 10, 2)) - Val(Mid(m1, 7, 2))

                '组合行数据
                'm1 3除余数
                Dim s1_3t As String
                s1_3t = ""
                For x = 0 To A_3t.Length - 1
                    s1_3t = s1_3t & A_3t(x).ToString
                Next
                'm2 区间比
                Dim Area_1 As Integer = 0, Area_2 As Integer = 0, Area_3 As Integer = 0
                Dim sr_qu As String
                ' The zones are 1 to 11, 12 to 22 and 23 upward, so the example draw gives sr_qu
                ' "6-0-0".
                For x = 1 To m1.Length Step 3
                    If Val(Mid(m1, x, 2)) < 12 Then
                        Area_1 = Area_1 + 1
                    ElseIf (Val(Mid(m1, x, 2)) > 11) And (Val(Mid(m1, x, 2)) < 23) Then
                        Area_2 = Area_2 + 1
                    Else
                        Area_3 = Area_3 + 1
                    End If
                Next
                sr_qu = Area_1.ToString & "-" & Area_2.ToString & "-" & Area_3.ToString


                ' hm holds the fifteen predictions and sp the matching verdicts, both indexed like
                ' columns 2 to 16 minus 2.
                Dim hm(14), sp(14) As String
                '杀号开始中译后刷新到当前
                p = F_JH_Kill(y1, s1)
                '杀号赋值
                hm(0) = F_JH_scat(s1)
                hm(1) = F_JH_hew(s1)
                hm(2) = F_JH_swhe(s1)
                hm(3) = F_JH_jianju(s1)
                hm(4) = F_JH_34ca(s1)
                ' p from F_JH_Kill is prediction 5 itself and also feeds predictions 6, 7, 9, 13
                ' and 14, so it must be computed before them.
                hm(5) = p
                hm(6) = F_JH_Sou(s1, p)
                hm(7) = F_JH_end(s1, p)
                hm(8) = F_JH_cuwei(s1)
                ' Prediction 9 receives p and predictions 6 and 7 joined by spaces.
                hm(9) = F_JH_swpei(s1, p & " " & hm(6) & " " & hm(7))
                hm(10) = F_JH_yushubi(s1)
                hm(11) = F_JH_qujian(s1)
                hm(12) = F_JH_jrb(s1)
                hm(13) = F_JH_zuhe(s1, p)
                hm(14) = F_JH_hot(y1, s1, p)

                '开奖判断
                q = 0
                ' For checks 0 to 4, × means the current draw's figure equals the predicted value.
                If KFunc.F_scatter(m1, 1).ToString = hm(0) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(0) = "×"
                Else
                    sp(0) = "√"
                End If

                q = 0
                If scw1 = hm(1) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(1) = "×"
                Else
                    sp(1) = "√"
                End If

                q = 0
                If scw2.ToString = hm(2) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(2) = "×"
                Else
                    sp(2) = "√"
                End If

                q = 0
                If KFunc.F_jianqu(m1, 1, 1).ToString = hm(3) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(3) = "×"
                Else
                    sp(3) = "√"
                End If

                q = 0
                If scw3.ToString = hm(4) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(4) = "×"
                Else
                    sp(4) = "√"
                End If

                q = 0
                Dim Sam As Integer
                ' × when F_TSameSSQ returns any count above zero between the draw and p.
                Sam = KFunc.F_TSameSSQ(m1, hm(5))
                If Sam > 0 Then
                    sp(5) = "×"
                Else
                    sp(5) = "√"
                End If

                q = 0
                ' Characters 1-2 are the first number and 16-17 the last.
                If Mid(m1, 1, 2) = hm(6) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(6) = "×"
                Else
                    sp(6) = "√"
                End If

                q = 0
                If Mid(m1, 16, 2) = hm(7) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(7) = "×"
                Else
                    sp(7) = "√"
                End If

                q = 0
                Dim Wy As Integer = 0
                Dim wy_s As String
                wy_s = KFunc.F_WeizuStr(m1)
                ' This check is inverted: × only when F_SameWeiYN returns 0 for the draw's tail
                ' groups against prediction 8.
                Wy = KFunc.F_SameWeiYN(wy_s, hm(8))
                If Wy = 0 Then
                    sp(8) = "×"
                Else
                    sp(8) = "√"
                End If

                q = 0
                Dim wc As Integer = 0
                wc = KFunc.F_TSameSSQ(Mid(m1, 1, 2), Mid(hm(9), 1, 11))
                gen = KFunc.F_TSameSSQ(Mid(m1, 16, 2), Mid(hm(9), 15, 11))
                ' × only when the first number's count against the first 11 characters of
                ' prediction 9 and the last number's count against characters 15 to 25 add up to
                ' 2.
                If wc + gen = 2 Then
                    sp(9) = "×"
                Else
                    sp(9) = "√"
                End If

                q = 0
                ' Prediction 10 carries two three-character ratios at offsets 1 and 5; matching
                ' either one gives ×.
                If s1_3t = Mid(hm(10), 1, 3) Or s1_3t = Mid(hm(10), 5, 3) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(10) = "×"
                Else
                    sp(10) = "√"
                End If

                q = 0
                ' Two five-character zone ratios sit at offsets 1 and 7.
                If sr_qu = Mid(hm(11), 1, 5) Or sr_qu = Mid(hm(11), 7, 5) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(11) = "×"
                Else
                    sp(11) = "√"
                End If

                q = 0
                ' Only the first character of prediction 12 is compared with the odd count.
                If odd_n.ToString = Mid(hm(12), 1, 1) Then
                    q = 1
                End If
                If q > 0 Then
                    sp(12) = "×"
                Else
                    sp(12) = "√"
                End If
                q = 0
                Dim hw1, hw2, scm As Integer
                hw1 = 0 : hw2 = 0 : scm = 0
                scm = KFunc.F_TSameSSQ(m1, Mid(hm(13), 1, 5))
                hw1 = KFunc.F_TSameSSQ(m1, Mid(hm(13), 7, 5))
                hw2 = KFunc.F_TSameSSQ(m1, Mid(hm(13), 13, 5))
                ' Three five-character fields sit at offsets 1, 7 and 13; × when any of them has a
                ' count of exactly 2 against the draw.
                If scm = 2 Or hw1 = 2 Or hw2 = 2 Then
                    q = q + 1
                End If
                If q > 0 Then
                    sp(13) = "×"
                Else
                    sp(13) = "√"
                End If

                q = 0
                Wy = 0
                Wy = KFunc.F_TSameSSQ(m1, hm(14))
                ' √ only for counts 1 to 3; none or more than three gives ×.
                If Wy = 0 Or Wy > 3 Then
                    sp(14) = "×"
                Else
                    sp(14) = "√"
                End If
                ' The row is added before its cells are filled, so the code below addresses it as
                ' the last row.
                Dgw_v.Rows.Add(w1, m1)
                For x = 0 To sp.Length - 1
                    ' The row still to be drawn takes no part in the runs.
                    If m1 = Nothing Then Exit For
                    If sp(x) = "×" Then
                        '错1项,
                        q = q + 1
                        ' A run's length is compared with the longest when the opposite outcome
                        ' ends it, and after the loop for the runs still open.
                        If ar4(x) >= ar5(x) Then
                            ar5(x) = ar4(x) '取最大
                        End If
                        ar4(x) = 0
                        ' For one column, the sequence √ √ × × √ works like this: the first ×
                        ' stores success run 2 in ar5, and the final √ stores error run 2 in ar3.
                        ar2(x) = ar2(x) + 1
                    Else
                        If ar2(x) >= ar3(x) Then
                            ar3(x) = ar2(x) '取最大
                        End If
                        ar2(x) = 0
                        ar4(x) = ar4(x) + 1
                    End If
                Next
                If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                    '统计其中有效的
                    For x = 2 To (Dgw_v.ColumnCount - 2)
                        ' Column x shows sp(x - 2). Column 17 gets q, which also indexes ar, sized
                        ' 16 for totals 0 to 15.
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = sp(x - 2)
                    Next
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = q
                    ar(q) = ar(q) + 1 '记录错数
                Else
                    For x = 2 To (Dgw_v.ColumnCount - 2)
                        ' The empty row gets "?" in every check column; its total cell stays
                        ' empty, and the row is counted in neither c nor ar.
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = "?"
                    Next
                End If
            End If
            If gw Mod 100 = 0 Then
                y = y + 1
                Bar.Value = y
            End If
        Next
        For x = 0 To ar2.Length - 1
            ' Runs still open at the end are closed here, so a column ending in five √ reports a
            ' longest success run of at least 5.
            If ar2(x) >= ar3(x) Then ar3(x) = ar2(x)
            If ar4(x) >= ar5(x) Then ar5(x) = ar4(x)
        Next
        Bar.Value = 0
        Bar.Visible = False
        For i = 0 To Dgw_v.RowCount - 1
            ' Rows with no failed check get a red total.
            If Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value = "0" Then
                Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
            End If
        Next
        For j = 0 To Dgw_v.ColumnCount - 1
            ' Highlights the last row added so far, which is the empty next-draw row whenever
            ' Dgw_d has one after its last filled row.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.PaleGreen
        Next

        ' The "?" marks of the row still to be drawn are not counted as successes.
        For i = 0 To Dgw_v.RowCount - 1
            ' ar6 collects the √ counts used by the rate rows below.
            For j = 2 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(i).Cells(j).Value = "×" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Black
                    Dgw_v.Rows(i).Cells(j).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(i).Cells(j).Value = "√" Then
                    ar6(j - 2) = ar6(j - 2) + 1
                End If
            Next
        Next

        ' In this label row, column 1 shows c, the number of rows checked, and the columns from 2
        ' on repeat the check titles.
        Dgw_v.Rows.Add("统计期数", c)
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 40
        For j = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = ColumnHearT(j - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "错项/次/比率"
        For j = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Gainsboro
        Next

        Dgw_v.Rows.Add("当前:", "正确期数")
        For j = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = ar6(j - 2)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For j = 2 To Dgw_v.ColumnCount - 2
            ' The rate is the √ count divided by c, times 100, rounded to no decimals: 30 of 50
            ' gives "60%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value =
            Format(ar6(j - 2) / c * 100, "0").PadLeft(2) & "%"
        Next

        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For j = 2 To Dgw_v.ColumnCount - 2
            ' PadLeft(3) right-aligns the streak lengths.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = ar3(j - 2).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For j = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = ar5(j - 2).ToString.PadLeft(3)
        Next

        '错误行统计信息
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add()
        q = 0
        ' The total column of the last seven rows, from the correct-count row down to the second
        ' blank row, shows the distribution for 0 to 6 errors, one per row. For example, ar(2) =
        ' 10 with c = 50 becomes "2】 10  20%". Totals of 7 or more are tallied in ar but not
        ' displayed.
        For i = Dgw_v.RowCount - 7 To Dgw_v.RowCount - 1
            q = q + 1
            Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value =
            q - 1 & "】" &
            ar(q - 1).ToString.PadLeft(3) + Space(2) &
            Format(ar(q - 1) / c * 100, "0").PadLeft(2) & "%"
        Next
        ' These same seven rows turn Khaki, which leaves the label row Gainsboro.
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 7 Step -1
            For j = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(j).Style.BackColor = Color.Khaki
            Next
        Next
        If Dgw_v.ColumnCount > 0 Then
            ' Making the bottom cell current scrolls the grid to the end of the summary.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub

End Class
