' Both procedures rebuild the Dgw_v grid from the draw history in Dgw_d. For each non-empty draw
' they find the distinct units digits ("tails") of the red ball numbers, and they count how many
' draws in a row each digit has been absent. They also flag tails that equal the issue number's
' last digit or that digit plus five. Miss counters run over the whole history, but only the last
' bf non-empty draws, chosen through Cmb_d_q, become rows; sorting, a forecast placeholder row and
' summary rows follow. The first procedure also tracks eight categories from KFun.F_WeiYuNum and a
' kill-tail value built with F_JH_cuwei and KFun.F_sortstr_killdelr, and Option Compare Text makes
' string tests such as the combo text checks case-insensitive.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form


#Region "选项的统计函数"
    '按位置统计样式
    Private Sub S_zs_weiyilou_me_yushu()

        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0

        ' The 24 columns are six fixed fields (0-5), one column per tail digit (6-15) and one per
        ' category (16-23).
        Dim cls(23) As DataGridViewTextBoxColumn
        Dim a, b As Integer


        For a = 0 To cls.Length - 1
            cls(a) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(cls(a))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 100
        Dgw_v.Columns(3).Width = 60
        Dgw_v.Columns(4).Width = 65
        Dgw_v.Columns(5).Width = 45

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1

        Dgw_v.Columns(5).DividerWidth = 2
        Dgw_v.Columns(9).DividerWidth = 1
        Dgw_v.Columns(12).DividerWidth = 1
        Dgw_v.Columns(15).DividerWidth = 1


        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dgw_v.Columns(2).HeaderText = "尾组长度"
        Dgw_v.Columns(3).HeaderText = "尾组"
        Dgw_v.Columns(4).HeaderText = "期尾对码"
        Dgw_v.Columns(5).HeaderText = "杀尾"

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(5).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(5).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        For a = 16 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        ' The first ten headers put the digits in groups by remainder mod 3 (0,3,6,9 / 1,4,7 /
        ' 2,5,8), which is why dividers sit after columns 9, 12 and 15 and why columns 10-12 get
        ' their own color.
        Dim pws(17) As String
        pws(0) = "0"
        pws(1) = "3"
        pws(2) = "6"
        pws(3) = "9"
        pws(4) = "1"
        pws(5) = "4"               '位置 5
        pws(6) = "7"
        pws(7) = "2"
        pws(8) = "5"
        pws(9) = "8"
        pws(10) = "211"
        pws(11) = "212"
        pws(12) = "221"
        pws(13) = "222"
        pws(14) = "311"
        pws(15) = "312"
        pws(16) = "321"
        pws(17) = "其它"
        For a = 6 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).HeaderText = pws(a - 6)
            Dgw_v.Columns(a).DefaultCellStyle.ForeColor = Color.Gray
        Next

        For a = 10 To 12
            Dgw_v.Columns(a).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Next

        '开始吧变量赋值
        Dim hs, pz, bf As Integer       '尾数个数 期尾 统计期数
        Dim bn, bm, lq As Integer       '值BN：有号码的记录行数  BM：有效记录行数  LQ:已遍历的记录行
        Dim pws_wy, pws_pz, pws_pz2, bg, bh, bi, bj, bk As Integer      '尾余号，期尾，期尾之高低尾，期尾对码数，显示记录数，对码期数，杀尾标记，杀尾成功数

        '空值计算
        bn = 0
        bm = 0
        bh = 0
        pws_pz = 0
        pws_pz2 = 0
        pz = 0     '期尾
        bk = 0
        pws_wy = 0
        bi = 0
        bg = 0

        ' bn counts draws with a non-empty number cell; the display filter below compares against
        ' it.
        For a = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(a).Cells(1).Value.ToString <> "" Then bn = bn + 1
        Next

        ' bf is how many trailing draws to show: 50 when nothing is picked, every draw for "全部",
        ' otherwise the numeric value of the text.
        If Cmb_d_q.Text = "" Or Cmb_d_q.Text = "-----" Then
            bf = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            bf = bn
        Else
            bf = Val(Cmb_d_q.Text)
        End If

        Dim pws_GDHN() As Integer       '位置高低号(1-9,0-8)

        Dim pws_hns(9) As Integer       '号码遗漏
        Dim pws_pzs(7) As Integer       '期尾遗漏
        Dim pzs_his_total(6) As Integer '尾组长度统计
        Dim pws_hns_his(9) As Integer   '号码出现次数
        Dim pws_pzhs(7) As Integer      '期尾出现次数
        Dim pws_hns_ex(9) As Integer    '号码最大遗漏
        Dim pws_pzs_ex(7) As Integer    '期尾最大遗漏

        ' The miss counters for digits 0, 3 and 6 start at 1, 2 and 1 rather than 0, so early
        ' misses and the first recorded maxima of those digits include this offset.
        pws_hns(0) = 1
        pws_hns(1) = 0
        pws_hns(2) = 0
        pws_hns(3) = 2
        pws_hns(4) = 0
        pws_hns(5) = 0
        pws_hns(6) = 1
        pws_hns(7) = 0
        pws_hns(8) = 0
        pws_hns(9) = 0

        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances one step per 100 scanned rows, so with 250 rows the maximum is 3 and
        ' the value reaches 2.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Each tail maps to its counterpart five away, (d + 5) Mod 10, so an issue ending in 7
        ' also matches tail 2.
        ReDim pws_GDHN(9)
        pws_GDHN(0) = 5
        pws_GDHN(1) = 6
        pws_GDHN(2) = 7
        pws_GDHN(3) = 8
        pws_GDHN(4) = 9
        pws_GDHN(5) = 0
        pws_GDHN(6) = 1
        pws_GDHN(7) = 2
        pws_GDHN(8) = 3
        pws_GDHN(9) = 4

        Dim qh As String = ""
        Dim hq As String = ""
        Dim pws_sliishu As String = ""      '尾组
        Dim pzls As String = ""             '期尾对码
        Dim pzzh As String = ""             '杀尾
        Dim sString2 As String = ""
        Dim sString, pzdm As String

        ' The seed string and seed draw stand in for the earlier draws that the first rows do not
        ' have.
        sString = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        pzdm = "01 02 03 04 05 06"

        Dim gdh As Integer
        For a = 0 To Dgw_d.RowCount - 1

            lq = lq + 1

            pz = 0          '期尾
            sString2 = ""
            pzzh = ""       '期尾组合
            ' pzdm is the previous draw, and sString joins the draws one, three and two rows back;
            ' for rows 1 and 2 the previous sString is carried over and passed through F_StrN
            ' again.
            If a > 0 Then pzdm = Dgw_d.Rows(a - 1).Cells(1).Value.ToString
            If a > 2 Then sString = Dgw_d.Rows(a - 1).Cells(1).Value.ToString + Dgw_d.Rows(a - 3).Cells(1).Value.ToString + Dgw_d.Rows(a - 2).Cells(1).Value.ToString
            sString = KFun.F_StrN(sString)

            '获取期尾
            For b = 2 To 14 Step 6
                ' Positions 2, 8 and 14 are the units digits of the 1st, 3rd and 5th numbers in
                ' the "NN NN ..." layout; for "02 11 17 20 26 33" that is 2+7+6, plus 1, giving 16
                ' Mod 10 = 6.
                pz = pz + Val(Mid(pzdm, b, 1))
            Next
            pz = pz + 1
            pz = pz Mod 10

            '空值判断
            If Dgw_d.Rows(a).Cells(1).Value.ToString <> "" Then

                bm = bm + 1             '有效行记录
                qh = ""
                hq = ""
                pws_sliishu = ""

                qh = Dgw_d.Rows(a).Cells(0).Value    '当前期号
                hq = Dgw_d.Rows(a).Cells(1).Value    '当前号码

                ' Only the final character of the issue number is used; Val turns a non-digit into
                ' 0.
                pws_pz = Val(Mid(qh, qh.Length, 1))      '期尾
                pws_pz2 = pws_GDHN(pws_pz)               '期尾之高低尾

                ' Every other character of F_JH_cuwei's result, starting at the first, goes into
                ' pzzh, which the KFun call reduces using pz and the parity of the issue number.
                sString2 = F_JH_cuwei(sString)
                For b = 1 To sString2.Length Step 2
                    pzzh = pzzh + Mid(sString2, b, 1)
                Next

                pzzh = KFun.F_sortstr_killdelr(pzzh, pz.ToString, 1, Val(qh) Mod 2)    '获取尾范围统计杀尾

                pzls = ""               '期尾对码
                hs = 0
                bg = 0

                Dim ry_WeiZhi(9) As Integer     '位置标记

                ' Each number takes three characters, so positions 2, 5, 8... are units digits;
                ' "02 11 17 20 26 33" marks 0,1,2,3,6,7, giving hs = 6 and tail group "012367".
                For b = 2 To hq.Length Step 3
                    ry_WeiZhi(Val(Mid(hq, b, 1))) = 1
                Next

                For b = 0 To 9                                                      '按号码遍历,统计号码遗漏次数
                    If ry_WeiZhi(b) = 1 Then                                    '该号码
                        ' The maximum is recorded when the digit reappears, just before its count
                        ' resets; a miss still running at the end is taken after the loop.
                        If pws_hns(b) >= pws_hns_ex(b) Then pws_hns_ex(b) = pws_hns(b)    '保存号码最大遗漏
                        ' With an issue ending in 7 and the group above, both 7 and 2 match, so bg
                        ' becomes 2 and pzls "27".
                        If b = pws_pz Or b = pws_pz2 Then                       '期尾对码(正号,高低号)
                            bg = bg + 1     '期尾对码
                            pzls = pzls + b.ToString
                        End If

                        hs = hs + 1
                        pws_hns(b) = 0
                        pws_sliishu = pws_sliishu + b.ToString

                    Else    '非该号码
                        pws_hns(b) = pws_hns(b) + 1
                    End If
                Next

                ' Only the category equal to pws_wy resets; a result outside 0-7 leaves all eight
                ' counters rising.
                pws_wy = KFun.F_WeiYuNum(hq)

                For b = 0 To 7                                                          '按号码遍历,统计号码遗漏次数
                    If pws_wy = b Then                                              '期尾
                        If pws_pzs(b) >= pws_pzs_ex(b) Then pws_pzs_ex(b) = pws_pzs(b)    '保存期尾最大遗漏
                        pws_pzs(b) = 0
                    Else                                                            '非期尾
                        pws_pzs(b) = pws_pzs(b) + 1
                    End If
                Next

                ' Miss counters are updated for every draw, but rows are written only for the last
                ' bf non-empty draws: with bn = 300 and bf = 50, bm values 251 to 300 are shown.
                If bm > (bn - bf) Then
                    bh = bh + 1                                                         '杀遗漏号码的有效记录数
                    ' The index is the count of distinct tails, 1 to 6 for six numbers, within the
                    ' 0-6 bounds of the array.
                    pzs_his_total(pws_sliishu.Length) = pzs_his_total(pws_sliishu.Length) + 1
                    If bg > 0 Then bi = bi + 1          '期尾杀期尾

                    '记录杀遗记录数
                    Dgw_v.Rows.Add(qh, hq, hs, pws_sliishu.PadLeft(6), pzls, pzzh)
                    '杀尾
                    bj = 0
                    ' bj becomes 1 only when pzzh as a whole equals one drawn tail digit, so a
                    ' pzzh longer than one character never counts as hit.
                    For b = 1 To pws_sliishu.Length
                        If pzzh = Mid(pws_sliishu, b, 1) Then bj = 1 : Exit For

                    Next

                    ' A miss counts as a kill success in bk; a hit greys the cell. Rows are added
                    ' in order, so bh - 1 addresses the row just added.
                    If bj = 0 Then
                        bk = bk + 1
                    Else
                        Dgw_v.Rows(bh - 1).Cells(5).Style.BackColor = Color.LightGray
                    End If

                    For b = 0 To 9
                        If pws_hns(b) = 0 Then                              '出号，按号码遍历，统计号码出现的次数
                            pws_hns_his(b) = pws_hns_his(b) + 1                     '保存号码出现次数
                            For bp As Integer = 0 To 9
                                ' The column for digit b is found by searching the header order,
                                ' so digit 4 (pws(5)) lands in column 11.
                                If b = Val(pws(bp)) Then                            '有记录的号码 bp 为当前第一个出号位置 Val(pws(bp)) 为在pws()数组中的位置
                                    Dgw_v.Rows(bh - 1).Cells(bp + 6).Value = "●"
                                    Dgw_v.Rows(bh - 1).Cells(bp + 6).Style.ForeColor = Color.Red        '出号,显示黑点

                                End If
                            Next
                        ElseIf pws_hns(b) > 154 Then
                            ' Misses over 154 show a hollow mark instead of a number; the same
                            ' cut-off later zeroes the digit maxima.
                            For bp As Integer = 0 To 9
                                If b = Val(pws(bp)) Then                            '有记录的号码 bp 为当前第一个出号位置 Val(pws(bp)) 为在pws()数组中的位置
                                    Dgw_v.Rows(bh - 1).Cells(bp + 6).Value = "○"      '超过时,显示空心白点
                                End If
                            Next  '超过时,显示空心白点
                        Else

                            For bp As Integer = 0 To 9
                                If b = Val(pws(bp)) Then                            '有记录的号码 bp 为当前第一个出号位置 Val(pws(bp)) 为在pws()数组中的位置
                                    Dgw_v.Rows(bh - 1).Cells(bp + 6).Value = pws_hns(b)
                                End If
                            Next

                        End If
                    Next

                    '期尾遗漏记录,调整到该表
                    For b = 0 To 7
                        ' Categories map straight onto columns 16-23, with no reordering.
                        If pws_pzs(b) = 0 Then                              '出号，按号码遍历，统计号码出现的次数
                            pws_pzhs(b) = pws_pzhs(b) + 1                     '保存期尾出现次数
                            Dgw_v.Rows(bh - 1).Cells(b + 16).Value = "●"
                            Dgw_v.Rows(bh - 1).Cells(b + 16).Style.ForeColor = Color.Blue        '出号,显示黑点
                        ElseIf pws_pzs(b) > 154 Then
                            Dgw_v.Rows(bh - 1).Cells(b + 16).Value = "○"      '超过时,显示空心白点
                        Else
                            Dgw_v.Rows(bh - 1).Cells(b + 16).Value = pws_pzs(b)
                        End If
                    Next

                End If

            End If

            '进度条样式
            If lq Mod 100 = 0 Then
                ' gdh counts completed blocks of 100 rows, matching the Maximum set before the
                ' loop.
                gdh = gdh + 1
                Bar.Value = gdh
            End If

        Next
        For b = 0 To 9 '最后仍在遗漏的也计入历史最大遗漏
            If pws_hns(b) >= pws_hns_ex(b) Then pws_hns_ex(b) = pws_hns(b)
        Next
        For b = 0 To 7
            If pws_pzs(b) >= pws_pzs_ex(b) Then pws_pzs_ex(b) = pws_pzs(b)
        Next
        '开奖期杀遗漏
        pzzh = ""
        ' Uses the last displayed row's draw and the sString left from the final loop pass, so at
        ' least one row must have been displayed. That sString was built for the grid's last row (a
        ' is now RowCount); when that row is drawn, the next draw takes it from the three latest
        ' draws, joined as in the loop.
        If a > 2 AndAlso Dgw_d.Rows(a - 1).Cells(1).Value.ToString <> "" Then sString = KFun.F_StrN(Dgw_d.Rows(a - 1).Cells(1).Value.ToString + Dgw_d.Rows(a - 3).Cells(1).Value.ToString + Dgw_d.Rows(a - 2).Cells(1).Value.ToString)
        ' Before sorting, the last grid row holds the latest displayed draw, so pz for the coming
        ' period is derived from it exactly as in the loop.
        pzdm = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(1).Value.ToString    '开奖期号码
        sString2 = F_JH_cuwei(sString)
        pz = 0
        For b = 1 To sString2.Length Step 2
            pzzh = pzzh + Mid(sString2, b, 1)
        Next
        For b = 2 To 14 Step 6
            pz = pz + Val(Mid(pzdm, b, 1))
        Next
        pz = pz + 1
        pz = pz Mod 10

        ' The parity passed is that of the next issue: for a last issue of "100" it is 101 Mod 2 =
        ' 1.
        pzzh = KFun.F_sortstr_killdelr(pzzh, pz.ToString, 1, (Val(Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0).Value.ToString) + 1) Mod 2)    '获取尾范围统计杀尾
        '调整列排序与对齐
        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The sort runs before the summary rows are added, so they stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        For a = 0 To pws_hns_ex.Length - 1
            ' Only the digit maxima are cleared above 154; the category maxima are shown as
            ' computed.
            If pws_hns_ex(a) > 154 Then pws_hns_ex(a) = 0
        Next
        hq = ""
        For a = 3 To 6
            ' Only tail group lengths 3 to 6 are listed; with 20 of 50 rows at length 4 the line
            ' reads "【4】 20  40%".
            hq = hq + "【" + CStr(a) + "】" + pzs_his_total(a).ToString.PadLeft(3) + Format((pzs_his_total(a) / bh * 100), "0").PadLeft(4) + "%" + vbCrLf
        Next
        ' The placeholder row for the coming draw shows the kill tail computed above.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】", "?", "?", "?", pzzh)
        Dgw_v.Rows.Add()

        S_setDgwData(Dgw_v, 6, 0, Color.Gainsboro, Color.Black, Nothing)
        For a = 6 To Dgw_v.ColumnCount - 1
            ' The blank row's cells 6-23 get the header labels again, repeating them above the
            ' totals.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a).Value = pws(a - 6)
        Next

        Dim pws_hns_his1(9) As Integer

        ' The counts are reordered from digit index to header order so element i lines up with
        ' column 6 + i; element 1 holds digit 3.
        pws_hns_his1(0) = pws_hns_his(0)
        pws_hns_his1(1) = pws_hns_his(3)
        pws_hns_his1(2) = pws_hns_his(6)
        pws_hns_his1(3) = pws_hns_his(9)
        pws_hns_his1(4) = pws_hns_his(1)
        pws_hns_his1(5) = pws_hns_his(4)
        pws_hns_his1(6) = pws_hns_his(7)
        pws_hns_his1(7) = pws_hns_his(2)
        pws_hns_his1(8) = pws_hns_his(5)
        pws_hns_his1(9) = pws_hns_his(8)

        Dim pws_hns_ex1(9) As Integer

        pws_hns_ex1(0) = pws_hns_ex(0)
        pws_hns_ex1(1) = pws_hns_ex(3)
        pws_hns_ex1(2) = pws_hns_ex(6)
        pws_hns_ex1(3) = pws_hns_ex(9)
        pws_hns_ex1(4) = pws_hns_ex(1)
        pws_hns_ex1(5) = pws_hns_ex(4)
        pws_hns_ex1(6) = pws_hns_ex(7)
        pws_hns_ex1(7) = pws_hns_ex(2)
        pws_hns_ex1(8) = pws_hns_ex(5)
        pws_hns_ex1(9) = pws_hns_ex(8)

        ' Rates are shares of the displayed rows: bi = 30 with bh = 50 gives "60%", and the last
        ' column is the kill success rate bk / bh.
        Dgw_v.Rows.Add("统计期", bh, "长度/次数/比率" & vbCrLf & hq, "", "开出率" & vbCrLf & vbCrLf & Format((bi / bh * 100), "0").PadLeft(2) + "%", Format((bk / bh * 100), "0").PadLeft(2) + "%")
        ' The taller row fits the multi-line length table and rate text.
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 65
        S_setDgwData(Dgw_v, 6, 15, Color.PaleGreen, Color.Black, pws_hns_his1)
        S_setDgwData(Dgw_v, 16, 0, Color.PaleGreen, Color.Black, pws_pzhs)

        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 6, 15, Color.Khaki, Color.Black, pws_hns_ex1)
        S_setDgwData(Dgw_v, 16, 0, Color.Khaki, Color.Black, pws_pzs_ex)

        Bar.Value = 0
        Bar.Visible = False

        ' Selecting the last row's first cell brings the summary rows into view.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub

    'zs_weiyilou()尾号遗漏 
    Private Sub S_zs_weiyilou()

        ' Same scan as above without the kill tail or categories: 15 columns, five fixed fields
        ' and one per tail digit.
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0

        Dim cls(14) As DataGridViewTextBoxColumn
        Dim a, b As Integer


        For a = 0 To cls.Length - 1
            cls(a) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(cls(a))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 100
        Dgw_v.Columns(3).Width = 60
        Dgw_v.Columns(4).Width = 70

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1

        Dgw_v.Columns(4).DividerWidth = 2

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dgw_v.Columns(2).HeaderText = "尾组长度"
        Dgw_v.Columns(3).HeaderText = "尾组"
        Dgw_v.Columns(4).HeaderText = "出期尾及" & vbCrLf & "期尾对码"

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightBlue

        Dgw_v.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Digits are in natural order here, so digit b sits directly at column b + 5 and no header
        ' lookup is needed.
        For a = 5 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).HeaderText = (a - 5).ToString
            Dgw_v.Columns(a).DefaultCellStyle.ForeColor = Color.Gray
        Next

        '开始吧变量赋值
        Dim hs, pz, bf As Integer       '尾数个数 期尾 统计期数
        Dim bn, bm, lq As Integer       '值BN：有号码的记录行数  BM：有效记录行数  LQ:已遍历的记录行
        Dim pws_pz, pws_pz2, bg, bh, bi As Integer      '期尾，期尾之高低尾，期尾对码数，显示记录数，对码期数

        '空值计算
        bn = 0
        bm = 0
        bh = 0
        pws_pz = 0
        pws_pz2 = 0
        pz = 0     '期尾
        bi = 0
        bg = 0

        For a = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(a).Cells(1).Value.ToString <> "" Then bn = bn + 1
        Next

        ' As above, bf is the number of trailing draws to show.
        If Cmb_d_q.Text = "" Or Cmb_d_q.Text = "-----" Then
            bf = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            bf = bn
        Else
            bf = Val(Cmb_d_q.Text)
        End If

        Dim pws_GDHN() As Integer       '位置高低号(1-9,0-8)

        Dim pws_hns_his(9) As Integer    '号码遗漏
        Dim pzs_his_total(6) As Integer  '尾组长度统计
        Dim pzs_his(9) As Integer        '号码出现次数
        Dim pws_hns_his_ex(9) As Integer    '号码最大遗漏

        ' These are the same starting offsets as in the first procedure.
        pws_hns_his(0) = 1
        pws_hns_his(1) = 0
        pws_hns_his(2) = 0
        pws_hns_his(3) = 2
        pws_hns_his(4) = 0
        pws_hns_his(5) = 0
        pws_hns_his(6) = 1
        pws_hns_his(7) = 0
        pws_hns_his(8) = 0
        pws_hns_his(9) = 0

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ReDim pws_GDHN(9)
        pws_GDHN(0) = 5
        pws_GDHN(1) = 6
        pws_GDHN(2) = 7
        pws_GDHN(3) = 8
        pws_GDHN(4) = 9
        pws_GDHN(5) = 0
        pws_GDHN(6) = 1
        pws_GDHN(7) = 2
        pws_GDHN(8) = 3
        pws_GDHN(9) = 4

        Dim qh As String = ""
        Dim hq As String = ""
        Dim pzdm As String
        Dim pzzh As String = ""
        Dim pzls As String = ""

        pzdm = "01 02 03 04 05 06"

        Dim gdh As Integer
        For a = 0 To Dgw_d.RowCount - 1

            lq = lq + 1
            pz = 0          '期尾
            qh = ""
            hq = ""
            pzzh = ""       '尾组
            pzls = ""
            ' pz is derived from the previous draw as above.
            If a > 0 Then pzdm = Dgw_d.Rows(a - 1).Cells(1).Value.ToString

            '获取期尾
            For b = 2 To 14 Step 6
                pz = pz + Val(Mid(pzdm, b, 1))
            Next
            pz = pz + 1
            pz = pz Mod 10

            '空值判断
            If Dgw_d.Rows(a).Cells(1).Value.ToString <> "" Then

                bm = bm + 1             '有效行记录
                hs = 0
                bg = 0
                qh = Dgw_d.Rows(a).Cells(0).Value    '当前期号
                hq = Dgw_d.Rows(a).Cells(1).Value    '当前号码

                ' The last issue digit and its counterpart five away are the matching targets, as
                ' above.
                pws_pz = Val(Mid(qh, qh.Length, 1))      '期尾
                pws_pz2 = pws_GDHN(pws_pz)               '期尾之高低尾

                Dim ry_WeiZhi(9) As Integer     '位置标记

                ' The same three-character stride picks the units digits.
                For b = 2 To hq.Length Step 3
                    ry_WeiZhi(Val(Mid(hq, b, 1))) = 1
                Next

                For b = 0 To 9                                                      '按号码遍历,统计号码遗漏次数
                    If ry_WeiZhi(b) = 1 Then                                    '该号码
                        If pws_hns_his(b) >= pws_hns_his_ex(b) Then pws_hns_his_ex(b) = pws_hns_his(b)    '保存号码最大遗漏
                        If b = pws_pz Or b = pws_pz2 Then                       '期尾对码(正号,高低号)
                            bg = bg + 1     '期尾对码
                            pzls = pzls + b.ToString
                        End If

                        hs = hs + 1
                        pws_hns_his(b) = 0
                        pzzh = pzzh + b.ToString

                    Else    '非该号码
                        pws_hns_his(b) = pws_hns_his(b) + 1
                    End If
                Next

                ' As above, all draws update counters and only the last bf make rows.
                If bm > (bn - bf) Then
                    bh = bh + 1                                                         '杀遗漏号码的有效记录数
                    pzs_his_total(pzzh.Length) = pzs_his_total(pzzh.Length) + 1

                    If bg > 0 Then bi = bi + 1          '期尾杀期尾

                    '记录杀遗记录数
                    Dgw_v.Rows.Add(qh, hq, hs, pzzh.PadLeft(6), pzls)
                    ' Because columns follow digit order, b + 5 is used directly, so digit 4 goes
                    ' to column 9.
                    For b = 0 To 9
                        If pws_hns_his(b) = 0 Then                              '出号，按号码遍历，统计号码出现的次数
                            pzs_his(b) = pzs_his(b) + 1                     '保存号码出现次数
                            Dgw_v.Rows(bh - 1).Cells(b + 5).Value = "●"
                            Dgw_v.Rows(bh - 1).Cells(b + 5).Style.ForeColor = Color.Red        '出号,显示黑点
                        ElseIf pws_hns_his(b) > 154 Then
                            Dgw_v.Rows(bh - 1).Cells(b + 5).Value = "○"      '超过时,显示空心白点
                        Else
                            Dgw_v.Rows(bh - 1).Cells(b + 5).Value = pws_hns_his(b)
                        End If

                    Next
                End If
            End If

            '进度条样式
            If lq Mod 100 = 0 Then
                gdh = gdh + 1
                Bar.Value = gdh
            End If

        Next

        For b = 0 To 9 '最后仍在遗漏的也计入历史最大遗漏
            If pws_hns_his(b) >= pws_hns_his_ex(b) Then pws_hns_his_ex(b) = pws_hns_his(b)
        Next
        '调整列排序与对齐
        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting before the summary rows keeps them at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)


        hq = ""
        ' Maxima above 154 are cleared, matching the hollow-mark cut-off.
        For a = 0 To pws_hns_his_ex.Length - 1
            If pws_hns_his_ex(a) > 154 Then pws_hns_his_ex(a) = 0
        Next
        For a = 3 To 6
            hq = hq + "【" + CStr(a) + "】" + pzs_his_total(a).ToString.PadLeft(3) + Format((pzs_his_total(a) / bh * 100), "0").PadLeft(4) + "%" + vbCrLf
        Next
        ' This placeholder has no kill-tail column.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】", "?", "?", "?")
        Dgw_v.Rows.Add("统计期", bh)

        ' Here the Gainsboro pass is made on the "统计期" row rather than on a blank label row.
        S_setDgwData(Dgw_v, 5, 0, Color.Gainsboro, Color.Black, Nothing)

        ' The counts row holds the length table and the tail match rate bi / bh.
        Dgw_v.Rows.Add("", "次数→", "长度/次数/比率" & vbCrLf & hq, "", "开出率" & vbCrLf & vbCrLf & Format((bi / bh * 100), "0").PadLeft(2) + "%")
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 65
        S_setDgwData(Dgw_v, 5, 0, Color.PaleGreen, Color.Black, pzs_his)

        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 5, 0, Color.Khaki, Color.Black, pws_hns_his_ex)

        Bar.Value = 0
        Bar.Visible = False


        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

#End Region

End Class
