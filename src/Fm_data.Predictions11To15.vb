' Builds a back-test table in Dgw_v from the draw history in Dgw_d. For each shown period it asks
' the F_JH_* routines for values to exclude (residue-by-3 ratio, zone ratio, odd count,
' combination codes) and for a hot-number set, feeding them earlier draws only. It then checks
' each result against that period's actual red balls. Rows are added in period order, each
' prediction column followed by its check column holding "√", "×" or "?". While adding rows the
' loop keeps per-column hit counts, current and longest runs, and a histogram of hot-number
' matches, which become summary rows at the bottom. KJHSDAKW decides whether the final rows get
' full predictions or only the "[注册]" marker.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects Dgw_d to be filled already, with the period in cell 0 and the red balls in cell 1 as
    ''' two-digit numbers one space apart. The parsing below reads two characters every three.
    ''' </summary>
    Private Sub S_YC_N11a15()
        '================================================================================+=============
        '11――-15算法目的是研究杀三余数比参照
        '杀的是有0数的余数比,余数规律是163成绩最好
        '2010-08-16
        '================================================================================+=============
        Dim I, n, N2, ii, kai, qhb, jds, zb, tzb, ygh, ygh1, ygh2, ygh3, yggg As Integer
        Dim s0, s2, Str_wq, Bzs, Bzs_w, Shld_Jhm As String
        Dim yz_z_q As Integer

        '--------------------DATA初始化参数-----------------------
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        N2 = 0
        n = 0
        kai = 0
        zb = 0
        tzb = 0
        jds = 0
        qhb = 0
        yz_z_q = 0


        '-----------从数据表定位出有探料的期号的最后期----------------
        For I = Dgw_d.RowCount - 1 To 0 Step -1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> "" Then
                If I + 1 <= Dgw_d.RowCount - 1 Then
                    yz_z_q = I + 1
                    Exit For
                End If
            End If
        Next I


        ' Twelve columns: period, draw, then five prediction/check pairs at 2-3, 4-5, 6-7, 8-9 and
        ' 10-11.
        Dim dgwc(11) As DataGridViewTextBoxColumn
        For I = 0 To dgwc.Length - 1
            dgwc(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dgwc(I))
        Next
        '----------------设定---------------------------------
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 85
        Dgw_v.Columns(4).Width = 85
        Dgw_v.Columns(6).Width = 60
        Dgw_v.Columns(8).Width = 110
        Dgw_v.Columns(10).Width = 145

        '-----设定背影颜色-----------
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(1).DividerWidth = 1
        '-----------------标题---------------------
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dim Str_t(4) As String
        Str_t(0) = "杀/3余数比"
        Str_t(1) = "杀区间比"
        Str_t(2) = "杀奇偶比"
        Str_t(3) = "杀组合码"
        Str_t(4) = "热出号码"
        For I = 2 To Dgw_v.ColumnCount - 2 Step 2
            ' (I / 2) - 1 maps columns 2, 4, 6, 8 and 10 to titles 0 to 4.
            Dgw_v.Columns(I).HeaderText = Str_t((I / 2) - 1)
        Next

        For I = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(I + 1).DividerWidth = 1
            Dgw_v.Columns(I + 1).Width = 45
            Dgw_v.Columns(I + 1).HeaderText = "验"

            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(I).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(I + 1).DefaultCellStyle.ForeColor = Color.Red
        Next

        s0 = ""
        s2 = ""
        ' Starting history string for the first three loop rows; from I = 3 on it is rebuilt from
        ' earlier draws.
        Bzs_w = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        Bzs = ""
        Shld_Jhm = ""
        ' Stands in as the previous draw for row 0 only.
        Str_wq = "01 02 03 04 05 06"
        '----------------------------自动注册标题------------------------------------
        If KJHSDAKW = 0 Then
            Bzs = "[注册]"
        End If

        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)


        '-----------------从表中取出期数展现到Dgw_v表中-----------------------------

        '-----------先求出总期-----------------
        For I = 0 To Dgw_d.RowCount - 1
            ' N2 counts only rows that hold a draw, so blank rows do not shift the window below.
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> "" Then N2 = N2 + 1
        Next

        '---------求出要展开的期数-----------
        If Cmb_d_q.Text = "" Or Cmb_d_q.Text = "-----" Then
            n = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            n = N2
        Else
            n = Val(Cmb_d_q.Text)
        End If

        '------------展开期数----------------------
        Bar.Value = 0
        Bar.Visible = True
        ' The bar moves once per 100 loop passes, so its maximum is the row count in hundreds plus
        ' one; 350 rows give a maximum of 4 and the bar reaches 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Index 0 to 4 is the check pair: hit_c and hit_s hold the current and longest miss run,
        ' hc_hit and h_hit the current and longest hit run, kapz the hits. zhdf_n counts periods
        ' by hot-number matches 0 to 6.
        Dim hit_s(4), hit_c(4), h_hit(4), hc_hit(4), kapz(4) As Integer
        Dim zhdf_n(6) As Integer
        For I = 0 To yz_z_q
            qhb = qhb + 1
            kai = kai + 1

            s0 = ""
            s2 = ""
            ' kai counts every loop row, so with N2 = 100 and n = 50 rows are shown from kai = 51
            ' on, plus the rows after the last draw.
            If kai > (N2 - n) Then
                s0 = Dgw_d.Rows(I).Cells(0).Value.ToString '期数
                s2 = Dgw_d.Rows(I).Cells(1).Value.ToString

                '--------开奖号码余数比---------------------------
                Dim jhys(2) As Integer
                ' Counts the draw's numbers by residue mod 3, and Strq joins the three counts. "03
                ' 07 12 18 25 31" gives residues 0,1,0,0,1,1, so Strq is "330"; an empty s2 gives
                ' "000".
                For ii = 1 To s2.Length Step 3
                    yggg = (Val(Mid(s2, ii, 2)) Mod 3)
                    jhys(yggg) = jhys(yggg) + 1
                Next ii
                ygh = 0
                ygh1 = 0
                ygh2 = 0
                ygh3 = 0
                Dim qjb As String
                qjb = ""
                '--------------------------------------
                Dim Strq As String
                '---组合型code--
                Strq = ""
                '-----------------------------------
                For ii = 0 To jhys.Length - 1
                    Strq = Strq & jhys(ii).ToString
                Next

                ' Zones are 1-11, 12-22 and 23 up. The same draw gives qjb "2-2-2" and ygh 4,
                ' since 03, 07, 25 and 31 are odd.
                For ii = 1 To s2.Length Step 3
                    If Val(Mid(s2, ii, 2)) < 12 Then
                        ygh1 = ygh1 + 1
                    ElseIf (Val(Mid(s2, ii, 2)) > 11) And (Val(Mid(s2, ii, 2)) < 23) Then
                        ygh2 = ygh2 + 1
                    Else
                        ygh3 = ygh3 + 1
                    End If
                    If Val(Mid(s2, ii, 2)) Mod 2 = 1 Then
                        ygh = ygh + 1
                    End If
                Next ii
                '--------------区间比----------
                qjb = ygh1.ToString & "-" & ygh2.ToString & "-" & ygh3.ToString

                ' Str_wq is the previous row's draw; row 0 keeps the starting value.
                If I > 0 Then
                    Str_wq = Dgw_d.Rows(I - 1).Cells(1).Value.ToString

                End If

                ' From the fourth row on, the history is the previous draw, then the draw three
                ' back, then two back, in that order. KFun.F_StrN then reshapes it before the
                ' F_JH_ calls.
                If I > 2 Then Bzs_w = (Dgw_d.Rows(I - 1).Cells(1).Value.ToString & Dgw_d.Rows(I - 3).Cells(1).Value.ToString & Dgw_d.Rows(I - 2).Cells(1).Value.ToString)
                Bzs_w = KFun.F_StrN(Bzs_w)
                Shld_Jhm = F_JH_Kill(Str_wq, Bzs_w) '' Bzs_w 杀号码
                ' Even slots hold predictions and odd slots their checks, matching columns 2 to 11
                ' one to one.
                Dim jhu(9) As String
                jhu(0) = F_JH_yushubi(Bzs_w) '---第0行 余数比
                jhu(2) = F_JH_qujian(Bzs_w) '--第2行区间比
                jhu(4) = F_JH_jrb(Bzs_w) '-----第4行 奇偶比
                jhu(6) = F_JH_zuhe(Bzs_w, Shld_Jhm) '-----第6行 组合码
                jhu(8) = F_JH_hot(Str_wq, Bzs_w, Shld_Jhm) '-----第8行 热号

                '''''''''''-- 验证
                tzb = 0
                ' An exclusion fails, marked "×", when the actual residue code equals either
                ' three-character slice of jhu(0), at 1 or at 5.
                If Strq = Mid(jhu(0), 1, 3) Or Strq = Mid(jhu(0), 5, 3) Then
                    tzb = 1
                End If
                If tzb > 0 Then
                    jhu(1) = "×"
                Else
                    jhu(1) = "√"
                End If
                tzb = 0
                ' The zone ratio is compared with the five-character slices at 1 and 7.
                If Mid(jhu(2), 1, 5) = qjb Or Mid(jhu(2), 7, 5) = qjb Then
                    tzb = 1
                End If
                If tzb > 0 Then
                    jhu(3) = "×"
                Else
                    jhu(3) = "√"
                End If
                tzb = 0
                ' Only the first character of jhu(4) is compared with the odd count.
                If ygh.ToString = Mid(jhu(4), 1, 1) Then
                    tzb = 1
                End If
                If tzb > 0 Then
                    jhu(5) = "×"
                Else
                    jhu(5) = "√"
                End If
                tzb = 0
                Dim r1, r2, r3 As Integer
                ' Each combination code is a five-character slice at 1, 7 or 13; any F_TSameSSQ
                ' result of 2 makes the check fail.
                r1 = KFun.F_TSameSSQ(s2, Mid(jhu(6), 1, 5))
                r2 = KFun.F_TSameSSQ(s2, Mid(jhu(6), 7, 5))
                r3 = KFun.F_TSameSSQ(s2, Mid(jhu(6), 13, 5))
                If r1 = 2 Or r2 = 2 Or r3 = 2 Then
                    tzb = 1
                End If

                If tzb > 0 Then
                    jhu(7) = "×"
                Else
                    jhu(7) = "√"
                End If

                '             最后的检查
                tzb = 0
                ygh = 0
                ' ygh is reused here. It held the odd count, which the jhu(5) check has already
                ' used, so that check must stay above this line.
                ygh = KFun.F_TSameSSQ(s2, jhu(8))
                ' The match count of the hot set against the draw is both displayed and used as
                ' the index into zhdf_n.
                jhu(9) = ygh
                ' With KJHSDAKW = 1 every loop row gets full predictions, including the one after
                ' the last draw, which gets "?" checks.
                If KJHSDAKW = 1 Then
                    If s2 <> "" Then
                        ' The s2 test keeps the undrawn row out of the histogram.
                        zhdf_n(ygh) = zhdf_n(ygh) + 1
                    End If
                    Dgw_v.Rows.Add(s0, s2)
                    For ii = 1 To jhu.Length - 1 Step 2
                        ' The row after the last draw takes no part in the runs either.
                        If s2 = "" Then Exit For
                        Dim i_h As Integer
                        i_h = (ii + 1) / 2 - 1
                        ' A check is a miss when it is "×", or in the hot column when the count is
                        ' 0 or above 3. "√" has Val 0 but is not "0", so it counts as a hit.
                        If jhu(ii) = "×" Or jhu(ii) = "0" Or Val(jhu(ii)) > 3 Then
                            ' h_hit holds the longest run of hits and hit_s the longest run of
                            ' misses. Each maximum is taken when a run ends, and after the loop
                            ' for the runs still open.
                            If hc_hit(i_h) >= h_hit(i_h) Then
                                h_hit(i_h) = hc_hit(i_h)
                            End If
                            hc_hit(i_h) = 0
                            hit_c(i_h) = hit_c(i_h) + 1
                        Else
                            If hit_c(i_h) >= hit_s(i_h) Then
                                hit_s(i_h) = hit_c(i_h)
                            End If
                            hit_c(i_h) = 0
                            hc_hit(i_h) = hc_hit(i_h) + 1

                            If s2 <> "" Then
                                kapz(i_h) = kapz(i_h) + 1
                            End If
                        End If
                    Next ii
                    ' Rows with a draw add to zb, the divisor of every rate below. The last column
                    ' gets the match count, greyed when 0 or above 3, the same rule the run
                    ' counting uses.
                    If Dgw_d.Rows(I).Cells(1).Value.ToString <> "" Then
                        zb = zb + 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = ygh
                        If ygh = 0 Or ygh > 3 Then
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.BackColor = Color.LightGray
                        End If

                        ' Copies jhu(0) to jhu(9) into columns 2 to 11, so jhu(9) rewrites the
                        ' count just written.
                        For ii = 2 To Dgw_v.ColumnCount - 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = jhu(ii - 2)
                        Next ii
                    Else
                        ' Undrawn row: the predictions are shown and each check is "?".
                        For ii = 2 To Dgw_v.ColumnCount - 2 Step 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = jhu(ii - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii + 1).Value = "?"
                        Next ii
                    End If

                Else
                    ' Otherwise the last five loop rows, yz_z_q - 4 to yz_z_q, show only period,
                    ' draw and Bzs, which is "[注册]" when KJHSDAKW is 0.
                    If I < (yz_z_q - 4) Then
                        zhdf_n(ygh) = zhdf_n(ygh) + 1
                        Dgw_v.Rows.Add(s0, s2)
                        For ii = 1 To jhu.Length - 1 Step 2
                            Dim i_h As Integer
                            i_h = (ii + 1) / 2 - 1
                            If jhu(ii) = "×" Or jhu(ii) = "0" Or Val(jhu(ii)) > 3 Then
                                If hc_hit(i_h) >= h_hit(i_h) Then
                                    h_hit(i_h) = hc_hit(i_h)
                                End If
                                hc_hit(i_h) = 0
                                hit_c(i_h) = hit_c(i_h) + 1
                            Else
                                If hit_c(i_h) >= hit_s(i_h) Then
                                    hit_s(i_h) = hit_c(i_h)
                                End If
                                hit_c(i_h) = 0
                                hc_hit(i_h) = hc_hit(i_h) + 1
                                kapz(i_h) = kapz(i_h) + 1
                            End If
                        Next ii


                        If Dgw_d.Rows(I).Cells(1).Value.ToString <> "" Then
                            zb = zb + 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = ygh
                            If ygh = 0 Or ygh > 3 Then
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.BackColor = Color.LightGray
                            End If

                            ' Stops at column 10, since column 11 already holds ygh.
                            For ii = 2 To Dgw_v.ColumnCount - 2
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = jhu(ii - 2)
                            Next ii
                        Else
                            For ii = 2 To Dgw_v.ColumnCount - 2 Step 2
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = jhu(ii - 2)
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii + 1).Value = "?"
                            Next ii
                        End If
                    Else
                        Dgw_v.Rows.Add(s0, s2, Bzs)
                    End If
                End If
            End If
            ' qhb grows on every pass, shown or not, so the bar tracks all rows scanned.
            If qhb Mod 100 = 0 Then
                jds = jds + 1
                Bar.Value = jds
            End If
        Next I
        For ii = 0 To hit_s.Length - 1
            If hit_c(ii) >= hit_s(ii) Then hit_s(ii) = hit_c(ii)
            If hc_hit(ii) >= h_hit(ii) Then h_hit(ii) = hc_hit(ii)
        Next
        Bar.Value = 0
        Bar.Visible = False

        For ii = 0 To Dgw_v.ColumnCount - 1
            ' The last row added, the newest period, is shaded PaleGreen.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Style.BackColor = Color.PaleGreen
        Next
        ' Greys "×" checks in columns 3, 5, 7 and 9. The bound leaves out the last five rows
        ' unless KJHSDAKW = 1, and each row stops at its first empty or "[注册]" check cell; column
        ' 11 was greyed above.
        yz_z_q = 6
        If KJHSDAKW = 1 Then yz_z_q = 1
        For I = 0 To Dgw_v.RowCount - yz_z_q
            For ii = 3 To Dgw_v.ColumnCount - 3 Step 2
                If Dgw_v.Rows(I).Cells(ii).Value <> Nothing And Dgw_v.Rows(I).Cells(ii).Value.ToString <> "[注册]" Then
                    If Dgw_v.Rows(I).Cells(ii).Value.ToString = "×" Then
                        Dgw_v.Rows(I).Cells(ii).Style.ForeColor = Color.Black
                        Dgw_v.Rows(I).Cells(ii).Style.BackColor = Color.LightGray
                    End If
                Else
                    Exit For
                End If
            Next ii
        Next I


        '-----------统计PL期数-----------------
        Dgw_v.Rows.Add("统计期数", zb)
        '--------统计标头-------------------

        For I = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 1).Style.ForeColor = Color.Blue
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Str_t((I / 2 - 1))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 1).Value = "验"
        Next I
        For ii = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Style.BackColor = Color.Gainsboro
        Next


        Dgw_v.Rows.Add("当前:", "正确期数")
        For I = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' Round((I - 1) / 2 - 1) maps check columns 3, 5, 7, 9 and 11 to indices 0 to 4.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = kapz(System.Math.Round((I - 1) / 2 - 1))
        Next I
        Dgw_v.Rows.Add("", "当前胜率")
        For I = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' Hits over zb as a whole percent; 30 hits in 50 periods gives "60%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Format(kapz(System.Math.Round((I - 1) / 2 - 1)) / zb * 100, "0") & "%"
        Next I

        '---------求最大连对连错
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For I = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = hit_s(System.Math.Round((I - 1) / 2 - 1)).ToString.PadLeft(3)
        Next I
        Dgw_v.Rows.Add("", "最大连对")
        For I = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = h_hit(System.Math.Round((I - 1) / 2 - 1)).ToString.PadLeft(3)
        Next I

        ' Each entry holds match count, periods and share. With zhdf_n(2) = 12 and zb = 50 it
        ' reads "2】 12   24%".
        Dim ZHDF(6) As String
        For I = 0 To zhdf_n.Length - 1
            ZHDF(I) = I.ToString & "】" & zhdf_n(I).ToString.PadLeft(3) & Format(((zhdf_n(I) / zb) * 100), "0").PadLeft(5) & "%"
        Next
        ' The two blank rows bring the rows below the title row to seven: hits, rate, blank,
        ' longest miss, longest hit and two blanks.
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add()
        jds = 0
        ' The seven bottom rows take ZHDF entries 0 to 6 in the second-to-last column.
        For I = Dgw_v.RowCount - 7 To Dgw_v.RowCount - 1
            jds = jds + 1
            Dgw_v.Rows(I).Cells(Dgw_v.ColumnCount - 2).Value = ZHDF(jds - 1)
            Dgw_v.Rows(I).Cells(Dgw_v.ColumnCount - 2).Style.ForeColor = Color.Blue
        Next I

        ' This covers the same seven rows, so the column-title row keeps its Gainsboro shading.
        For I = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 7 Step -1
            For ii = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(I).Cells(ii).Style.BackColor = Color.Khaki
            Next
        Next
        '-----------显示到顶列-----------------
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub
End Class
