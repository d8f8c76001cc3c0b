' Builds two miss-tracking tables in the Dgw_v grid from the draw list in Dgw_d. Both follow the
' same path: rebuild the columns, count the drawn rows, pick how many recent rows to list from
' Cmb_d_q, walk every source row once while updating per-category miss counters, then append
' summary rows. S_zs_w012yl tracks, for each of the six drawn numbers, whether its units digit
' leaves remainder 0, 1 or 2 when divided by 3. S_zs_weiyilou_me tracks which units digits 0 to 9
' appear, matches them against the issue number's last digit and its pair, and shows one excluded
' digit per draw plus one for the next draw. Runs are counted over all history but only the chosen
' window is listed, so hit counts cover the window while maximum runs cover everything.
Option Compare Text
Partial Public Class Fm_data
    Inherits Form

#Region "综合"
    ''' <summary>
    ''' Dgw_v gets 20 columns: issue, draw, then six groups of three, one group per drawn number in
    ''' order and one column per remainder. Position p (1 to 6) with remainder s sits in column 2 +
    ''' 3*(p-1) + s, so the fourth number with remainder 2 lands in column 13.
    ''' </summary>
    Private Sub S_zs_w012yl()
        '函数使用：S_zs_w012yl
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        '各数字连出
        Dim a, cs As Integer
        Dim col(19) As DataGridViewTextBoxColumn
        For a = 0 To col.Length - 1
            col(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(col(a))
        Next
        Dgw_v.Columns(0).Width = 55 '期号

        Dgw_v.Columns(1).Width = 120   '开奖
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red   '颜色
        Dgw_v.Columns(1).DividerWidth = 1

        '连出数列背景
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque


        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        ' Each group's three columns are labelled 0, 1, 2; the offsets 0, 3, 6 … 15 step through
        ' the six groups.
        For cs = 2 To 4
            Dgw_v.Columns(cs).HeaderText = (cs - 2).ToString
            Dgw_v.Columns(cs + 3).HeaderText = (cs - 2).ToString
            Dgw_v.Columns(cs + 6).HeaderText = (cs - 2).ToString
            Dgw_v.Columns(cs + 9).HeaderText = (cs - 2).ToString
            Dgw_v.Columns(cs + 12).HeaderText = (cs - 2).ToString
            Dgw_v.Columns(cs + 15).HeaderText = (cs - 2).ToString
        Next
        '
        For a = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).DefaultCellStyle.ForeColor = Color.Gray  '列颜色
        Next
        ' Groups two, four and six (columns 5-7, 11-13, 17-19) are shaded so neighbouring groups
        ' can be told apart.
        For cs = 5 To 7
            Dgw_v.Columns(cs).DefaultCellStyle.BackColor = Color.LightBlue  '列背景
            Dgw_v.Columns(cs + 6).DefaultCellStyle.BackColor = Color.LightBlue  '列背景
            Dgw_v.Columns(cs + 6 + 6).DefaultCellStyle.BackColor = Color.LightBlue  '列背景

        Next
        ' Columns 1, 4, 7 … 19 get a divider, closing the draw column and each group of three.
        For a = 1 To Dgw_v.ColumnCount - 1 Step 3
            Dgw_v.Columns(a).DividerWidth = 1
        Next


        ' Every array is indexed by remainder 0-2: w holds the rows since that remainder last
        ' appeared at that position, wmax the longest such run, wcs the hits inside the listed
        ' window only.
        Dim w1(2), w2(2), w3(2), w4(2), w5(2), w6(2) As Integer '各笔当前遗漏
        Dim wmax1(2), wmax2(2), wmax3(2), wmax4(2), wmax5(2), wmax6(2) As Integer '各笔历史最大遗漏
        Dim wcs1(2), wcs2(2), wcs3(2), wcs4(2), wcs5(2), wcs6(2) As Integer '各笔出现次数


        Dim na, zb As Integer
        Dim wd, w1d1 As Integer
        Dim cka, w012cs As Integer

        Dim ckji As Integer


        zb = 0   '行数
        wd = 0
        w1d1 = 0
        w012cs = 0

        '提取近期数据若遗漏为０整行将出数据异常，所以做键期处理
        For cs = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(cs).Cells(1).Value.ToString <> Nothing Then
                zb += 1
            End If
        Next
        ' ckji is how many of the latest drawn rows get listed: 50 by default, all of them for 全部,
        ' else the number chosen. With zb = 200 and ckji = 50, rows with wd 151 to 200 are listed;
        ' a ckji above zb lists every row, and text that Val reads as 0 lists none.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            ckji = 50



        ElseIf Cmb_d_q.Text = "全部" Then

            ckji = zb

        Else
            ckji = Val(Cmb_d_q.Text)


        End If

        Bar.Value = 0
        Bar.Visible = True
        ' One bar step per 100 source rows: 250 rows give a maximum of 3, of which the loop
        ' reaches 2.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ''''''''''''''''''''''''''''''''''''''''''''''''
        Dim sdrnr, sdrnr2 As String
        sdrnr = "" : sdrnr2 = ""

        For cs = 0 To Dgw_d.RowCount - 1

            '
            sdrnr = "" : sdrnr2 = ""
            na += 1
            Dim sdsz(5) As Integer

            w012cs = 0 '统计６个数次

            If Not (Dgw_d.Rows(cs).Cells(1).Value.ToString = Nothing) Then '有开奖才提取
                wd += 1   '统计总期 

                sdrnr = Dgw_d.Rows(cs).Cells(0).Value '期号显示
                sdrnr2 = Dgw_d.Rows(cs).Cells(1).Value '开奖数字

                '提取开奖要内容
                For s = 2 To sdrnr2.Length Step 3

                    w012cs += 1  '数次统计
                    sdsz(w012cs - 1) = Val(Mid(sdrnr2, s, 1)) Mod 3

                Next

                '出期连出检察，记录各笔最大遗漏
                If w1(sdsz(0)) >= wmax1(sdsz(0)) Then wmax1(sdsz(0)) = w1(sdsz(0))
                If w2(sdsz(1)) >= wmax2(sdsz(1)) Then wmax2(sdsz(1)) = w2(sdsz(1))
                If w3(sdsz(2)) >= wmax3(sdsz(2)) Then wmax3(sdsz(2)) = w3(sdsz(2))
                If w4(sdsz(3)) >= wmax4(sdsz(3)) Then wmax4(sdsz(3)) = w4(sdsz(3))
                If w5(sdsz(4)) >= wmax5(sdsz(4)) Then wmax5(sdsz(4)) = w5(sdsz(4))
                If w6(sdsz(5)) >= wmax6(sdsz(5)) Then wmax6(sdsz(5)) = w6(sdsz(5))

                '清空各笔开奖位置
                w1(sdsz(0)) = KM
                w2(sdsz(1)) = KM
                w3(sdsz(2)) = KM
                w4(sdsz(3)) = KM
                w5(sdsz(4)) = KM
                w6(sdsz(5)) = KM

                For s = 0 To 2 '进行近期遗漏统计

                    If w1(s) <> KM Then
                        w1(s) = w1(s) + 1
                    Else
                        w1(s) = 0
                    End If
                    If w2(s) <> KM Then
                        w2(s) = w2(s) + 1
                    Else
                        w2(s) = 0
                    End If
                    If w3(s) <> KM Then
                        w3(s) = w3(s) + 1
                    Else
                        w3(s) = 0
                    End If
                    If w4(s) <> KM Then
                        w4(s) = w4(s) + 1
                    Else
                        w4(s) = 0
                    End If
                    If w5(s) <> KM Then
                        w5(s) = w5(s) + 1
                    Else
                        w5(s) = 0
                    End If
                    If w6(s) <> KM Then
                        w6(s) = w6(s) + 1
                    Else
                        w6(s) = 0
                    End If

                Next


                ' Only the last ckji drawn rows are written. w1d1 is the index of the row just
                ' added, which holds because Dgw_v has no other rows yet.
                If wd > zb - ckji Then
                    w1d1 += 1
                    '选择指定期才开始对号

                    Dgw_v.Rows.Add(sdrnr, sdrnr2)

                    For s = 0 To 2

                        ' 0 means the remainder was drawn at this position now: it shows as a dot,
                        ' one color per position, and is counted in wcs. Runs above 154 show as a
                        ' hollow dot instead of a number.
                        If w1(s) = 0 Then
                            wcs1(s) = wcs1(s) + 1
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 2).Value = "●"
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 2).Style.ForeColor = Color.SeaGreen
                        ElseIf w1(s) > 154 Then
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 2).Value = "○"
                        Else
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 2).Value = w1(s)
                        End If
                        '
                        If w2(s) = 0 Then
                            wcs2(s) = wcs2(s) + 1
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 5).Value = "●"
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 5).Style.ForeColor = Color.Red
                        ElseIf w2(s) > 154 Then
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 5).Value = "○"
                        Else
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 5).Value = w2(s)
                        End If
                        '
                        If w3(s) = 0 Then
                            wcs3(s) = wcs3(s) + 1
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 8).Value = "●"
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 8).Style.ForeColor = Color.Blue
                        ElseIf w3(s) > 154 Then
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 8).Value = "○"
                        Else
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 8).Value = w3(s)
                        End If
                        '
                        If w4(s) = 0 Then
                            wcs4(s) = wcs4(s) + 1
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 11).Value = "●"
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 11).Style.ForeColor = Color.DarkGoldenrod
                        ElseIf w4(s) > 154 Then
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 11).Value = "○"
                        Else
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 11).Value = w4(s)
                        End If
                        '
                        If w5(s) = 0 Then
                            wcs5(s) = wcs5(s) + 1
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 14).Value = "●"
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 14).Style.ForeColor = Color.Black
                        ElseIf w5(s) > 154 Then
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 14).Value = "○"
                        Else
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 14).Value = w5(s)
                        End If
                        '
                        If w6(s) = 0 Then
                            wcs6(s) = wcs6(s) + 1
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 17).Value = "●"
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 17).Style.ForeColor = Color.BlueViolet
                        ElseIf w6(s) > 154 Then
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 17).Value = "○"
                        Else
                            Dgw_v.Rows(w1d1 - 1).Cells(s + 17).Value = w6(s)
                        End If

                    Next

                End If
            End If
            ' na counts every source row, blank or not, so the bar moves per 100 rows read.
            If na Mod 100 = 0 Then
                cka += 1
                Bar.Value = cka
            End If

        Next
        ' Runs still open at the end never passed the reset check, so they are compared here; a
        ' remainder unseen for the last 40 rows with a previous maximum of 30 records 40.
        For s = 0 To 2 '最后仍在遗漏的也计入历史最大遗漏
            If w1(s) >= wmax1(s) Then wmax1(s) = w1(s)
            If w2(s) >= wmax2(s) Then wmax2(s) = w2(s)
            If w3(s) >= wmax3(s) Then wmax3(s) = w3(s)
            If w4(s) >= wmax4(s) Then wmax4(s) = w4(s)
            If w5(s) >= wmax5(s) Then wmax5(s) = w5(s)
            If w6(s) >= wmax6(s) Then wmax6(s) = w6(s)
        Next
        '表格默认设置   
        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting by issue is done before the summary rows are added, so those rows stay at the
        ' bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' Summary rows follow: an empty next-draw row, the 统计期 row with the listed row count and
        ' 0/1/2 labels per group, the hit counts, then the maximum runs; each loop writes into the
        ' row just added (RowCount - 1).
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期", w1d1)

        For s = 2 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Value = (s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3).Value = (s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 3).Value = (s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 6).Value = (s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 9).Value = (s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 12).Value = (s - 2).ToString
            Dgw_v.Columns(s).DefaultCellStyle.ForeColor = Color.Gray

        Next
        For s = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add(" ", "次数→")
        For s = 2 To 4


            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Value = wcs1(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3).Value = wcs2(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 3).Value = wcs3(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 6).Value = wcs4(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 9).Value = wcs5(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 12).Value = wcs6(s - 2).ToString


        Next
        For s = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Style.ForeColor = Color.Black
        Next


        Dgw_v.Rows.Add("", "历史最大遗漏")

        For s = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Style.ForeColor = Color.Black
        Next
        For s = 2 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s).Value = wmax1(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3).Value = wmax2(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 3).Value = wmax3(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 6).Value = wmax4(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 9).Value = wmax5(s - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(s + 3 + 12).Value = wmax6(s - 2).ToString


        Next

        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the last row's first cell scrolls the grid down to the summary rows.
        If Not Dgw_v.RowCount = 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

        End If

    End Sub
    ''' <summary>
    ''' For each drawn row, records which units digits appeared, how many distinct ones and which,
    ''' which of them equal the issue's last digit or its pair, and one excluded digit. The
    ''' exclusion cell is greyed when that digit did appear.
    ''' </summary>
    Private Sub S_zs_weiyilou_me()
        '函数使用：S_zs_weiyilou_me
        '杀一尾版本
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim a, cs, k As Integer
        ' 16 columns: issue, draw, digit count, digit group, matched digits, excluded digit, then
        ' columns 6-15 for units digits 0 to 9.
        Dim col(15) As DataGridViewTextBoxColumn

        For a = 0 To col.Length - 1
            col(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(col(a))
        Next
        Dgw_v.Columns(0).Width = 55 '期号

        Dgw_v.Columns(1).Width = 120   '开奖
        Dgw_v.Columns(2).Width = 100   '尾组长度
        Dgw_v.Columns(3).Width = 60  '尾组
        Dgw_v.Columns(4).Width = 70  '出尾及期尾对码
        Dgw_v.Columns(5).Width = 50  '杀一尾

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red   '颜色
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(5).DividerWidth = 2

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dgw_v.Columns(2).HeaderText = "尾组长度"
        Dgw_v.Columns(3).HeaderText = "尾组"
        Dgw_v.Columns(4).HeaderText = "出期尾及" & vbCrLf & "期尾对码"
        Dgw_v.Columns(5).HeaderText = "杀一尾"

        '连出数列背景
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(5).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(5).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        For a = 6 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).HeaderText = (a - 6).ToString
            Dgw_v.Columns(a).DefaultCellStyle.ForeColor = Color.Gray

        Next


        ' w holds each digit's current miss run, ywhi its longest run, xxd its hits in the listed
        ' window, arr7 how many listed rows had 1 to 6 distinct digits.
        Dim w(9), xxd(9), arr7(6), ywhi(9), l, kk, j, YA As Integer
        Dim zb, ckji, i As Integer
        Dim tiqu1, tiqu2, i1, i3, i4, ch_ma As String

        zb = 0
        l = 0
        i = 0

        For cs = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(cs).Cells(1).Value.ToString <> Nothing Then
                zb += 1
            End If
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            ckji = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            ckji = zb
        Else
            ckji = Val(Cmb_d_q.Text)
        End If


        ' Used for the first three rows; from the fourth row on ch_ma is rebuilt from earlier
        ' draws.
        ch_ma = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"

        ' Miss counters start from these fixed values rather than zero, so the first runs and
        ' maxima include them.
        w(0) = 1
        w(1) = 0
        w(2) = 0
        w(3) = 2
        w(4) = 0
        w(5) = 0
        w(6) = 1
        w(7) = 0
        w(8) = 0
        w(9) = 0

        tiqu1 = "" '期号
        tiqu2 = "" '开奖
        i1 = "" '出尾与期均数
        i3 = "" '对码
        i4 = "" '出尾组


        '对码
        Dim f2, f1, asdr, asd1, udk1, timeac As Integer
        Dim cdr, cac As String
        ' dm pairs each last digit with the one five away: 3 with 8, 7 with 2.
        Dim dm() As Integer = {5, 6, 7, 8, 9, 0, 1, 2, 3, 4} '期尾对码表

        f1 = 0
        f2 = 0
        udk1 = 0
        timeac = 0
        asdr = 0
        asd1 = 0
        cac = ""

        ' Row 0 has no previous row, so this fixed draw serves as its previous draw.
        cdr = "01 02 03 04 05 06" '上期开奖
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For cs = 0 To Dgw_d.RowCount - 1

            kk += 1
            i = 0
            cac = ""
            i3 = ""

            ' cdr is the previous source row's draw, even when the current row is blank.
            If cs > 0 Then cdr = Dgw_d.Rows(cs - 1).Cells(1).Value.ToString

            ' From the fourth row, ch_ma joins the draws one, three and two rows back, in that
            ' order, before KFun.F_StrN is applied.
            If cs > 2 Then ch_ma = Dgw_d.Rows(cs - 1).Cells(1).Value.ToString & Dgw_d.Rows(cs - 3).Cells(1).Value.ToString & Dgw_d.Rows(cs - 2).Cells(1).Value.ToString '三期数连在一起

            ch_ma = KFun.F_StrN(ch_ma)


            ' Sums the units digits of the previous draw's first, third and fifth numbers, adds
            ' one and keeps the last digit: for 01 02 03 04 05 06 that is 1 + 3 + 5 + 1 = 10,
            ' giving 0.
            For k = 2 To 14 Step 6


                i = i + Val(Mid(cdr, k, 1)) '出尾数

            Next
            i = i + 1 '出尾
            i = i Mod 10


            If Dgw_d.Rows(cs).Cells(1).Value.ToString = Nothing Then



            Else


                l += 1
                tiqu1 = "" '期号
                tiqu2 = "" '开奖
                i4 = "" '出尾组

                tiqu1 = Dgw_d.Rows(cs).Cells(0).Value '期号
                tiqu2 = Dgw_d.Rows(cs).Cells(1).Value '开奖


                ' f1 is the issue number's last digit and f2 its pair; an issue ending in 4 gives
                ' 4 and 9.
                f1 = Val(Mid(tiqu1, tiqu1.Length, 1)) '提取期号未尾
                f2 = dm(f1) '取号对码求


                ' The odd-position characters of F_JH_cuwei's result form i3, which goes to
                ' KFun.F_sortstr_killdelr with the digit i and the issue number's parity; the
                ' result is the excluded digit shown in column 5.
                cac = F_JH_cuwei(ch_ma)
                For k = 1 To cac.Length Step 2
                    i3 = i3 & Mid(cac, k, 1)


                Next

                i3 = KFun.F_sortstr_killdelr(i3, i.ToString, 1, Val(tiqu1) Mod 2)



                i1 = ""

                j = 0
                asdr = 0
                Dim birr(9) As Integer
                ' birr marks each units digit present, so repeats such as 13 and 23 count once.
                For k = 2 To tiqu2.Length Step 3  ' 提取开奖各数中心数

                    birr(Val(Mid(tiqu2, k, 1))) = 1 '观察其在birr中位置



                Next

                ' Walking digits upward makes i4 ascending without repeats and j its length. A
                ' drawn digit's run is checked against the maximum before it resets to 0; an
                ' absent digit's run grows by one.
                For u = 0 To 9

                    If birr(u) = 1 Then '如除取到的数时

                        If w(u) >= ywhi(u) Then ywhi(u) = w(u) '统计最大遗漏

                        ' i1 lists the drawn digits equal to f1 or f2, and asdr counts them.
                        If u = f1 Or u = f2 Then

                            asdr = asdr + 1
                            i1 = i1 & u.ToString

                        End If
                        j = j + 1
                        w(u) = 0 '换正数
                        i4 = i4 & u.ToString   '出尾巴，分解号
                    Else

                        w(u) = w(u) + 1 '没提取到的正数加一

                    End If
                Next
                ' Same window rule as the remainder table, with l counting drawn rows; asd1 is the
                ' index of the row just added.
                If l > zb - ckji Then
                    asd1 = asd1 + 1
                    ' arr7 is indexed by the number of distinct digits, 1 to 6 for six numbers.
                    arr7(i4.Length) = arr7(i4.Length) + 1

                    If asdr > 0 Then timeac = timeac + 1


                    Dgw_v.Rows.Add(tiqu1, tiqu2, j, i4.PadLeft(6), i1, i3)


                    Dim youno As Integer
                    youno = 0
                    ' The exclusion counts as hit when i3 equals one of the drawn digits; each
                    ' test compares it with one character, so only a one-character i3 can match.
                    ' Rows where it stayed out add to udk1.
                    For s = 1 To i4.Length
                        If i3 = Mid(i4, s, 1) Then
                            youno = 1
                            Exit For
                        End If
                    Next
                    If youno = 0 Then
                        udk1 = udk1 + 1

                    Else
                        Dgw_v.Rows(asd1 - 1).Cells(5).Style.BackColor = Color.LightGray
                    End If


                    ' Same cell rule as the remainder table: dot for a hit, hollow dot above 154,
                    ' else the run.
                    For s = 0 To 9

                        If w(s) = 0 Then '不显示


                            xxd(s) = xxd(s) + 1

                            Dgw_v.Rows(asd1 - 1).Cells(s + 6).Value = "●"
                            Dgw_v.Rows(asd1 - 1).Cells(s + 6).Style.ForeColor = Color.Red


                        ElseIf w(s) > 154 Then

                            Dgw_v.Rows(asd1 - 1).Cells(s + 6).Value = "○"

                        Else
                            Dgw_v.Rows(asd1 - 1).Cells(s + 6).Value = w(s)

                        End If


                    Next

                End If
            End If

            ' kk counts every source row, so the bar moves per 100 rows read.
            If kk Mod 100 = 0 Then
                YA += 1
                Bar.Value = YA


            End If


        Next

        For m = 0 To 9 '最后仍在遗漏的也计入历史最大遗漏
            If w(m) >= ywhi(m) Then ywhi(m) = w(m)
        Next
        '保留最后一期形态
        i3 = ""
        ' This builds the exclusion for the next draw from the last listed draw, so at least one
        ' listed row is needed. ch_ma keeps its value from the last loop pass, built for the grid's
        ' last row (cs is now RowCount); when that row is drawn, the next draw takes it from the
        ' three latest draws, joined as in the loop.
        If cs > 2 AndAlso Dgw_d.Rows(cs - 1).Cells(1).Value.ToString <> Nothing Then ch_ma = KFun.F_StrN(Dgw_d.Rows(cs - 1).Cells(1).Value.ToString & Dgw_d.Rows(cs - 3).Cells(1).Value.ToString & Dgw_d.Rows(cs - 2).Cells(1).Value.ToString)
        ' Dgw_v is not sorted yet, so its last row is the latest drawn row.
        cdr = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(1).Value.ToString
        cac = F_JH_cuwei(ch_ma)
        i = 0
        For k = 1 To cac.Length Step 2
            i3 = i3 & Mid(cac, k, 1)


        Next
        For k = 2 To 14 Step 6 ' 出尾巴，分解号


            i = i + Val(Mid(cdr, k, 1))
        Next
        i = i + 1 '出尾
        i = i Mod 10


        ' The parity is taken from the last listed issue number plus one, i.e. the next issue,
        ' matching how the loop uses each row's own issue parity.
        i3 = KFun.F_sortstr_killdelr(i3, i.ToString, 1, (Val(Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0).Value.ToString) + 1) Mod 2)

        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' Maxima above 154 are shown as 0, in line with the hollow dot used for such runs.
        For m = 0 To ywhi.Length - 1
            If ywhi(m) > 154 Then ywhi(m) = 0
        Next

        ' tiqu2 is reused for the breakdown of rows with 3 to 6 distinct digits: with asd1 = 50
        ' and arr7(4) = 20 the line reads 【4】 20  40%. Lengths 1 and 2 are counted but not listed.
        tiqu2 = ""
        For m = 3 To 6
            tiqu2 = tiqu2 & "【" & m & "】" & arr7(m).ToString.PadLeft(3) & Format(arr7(m) / asd1 * 100, "0").PadLeft(4) & "%" & vbCrLf
        Next


        ' Next-draw row: unknown fields show ?, and column 5 holds the exclusion just computed.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】", "?", "?", "?", i3)

        Dgw_v.Rows.Add()
        ' S_setDgwData gets the grid, column 6 where the digit columns start, the row colors, and
        ' the values to show (Nothing for this label row, then xxd and ywhi).
        S_setDgwData(Dgw_v, 6, 0, Color.Gainsboro, Color.Black, Nothing)

        ' Column 4 gives the share of listed rows with a digit matching f1 or f2, column 5 the
        ' share where the excluded digit stayed out; 30 and 45 of 50 rows give 60% and 90%. The
        ' row height of 65 fits the multi-line text.
        Dgw_v.Rows.Add("统计期", asd1, "长度/次数/比率" & vbCrLf & tiqu2, "", "开出率" & vbCrLf & vbCrLf & Format(timeac / asd1 * 100, "0").PadLeft(2) & "%", Format(udk1 / asd1 * 100, "0").PadLeft(2) & "%")

        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 65

        S_setDgwData(Dgw_v, 6, 0, Color.PaleGreen, Color.Black, xxd)
        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 6, 0, Color.Khaki, Color.Black, ywhi)




        Bar.Value = 0
        Bar.Visible = False
        If Not Dgw_v.RowCount = 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

        End If

    End Sub

#End Region
End Class
