' Builds red-number statistics in the Dgw_v grid from draw rows whose column 1 holds two-digit
' numbers separated by single spaces, such as "01 06 12 17 23 30". S_TJ_FixdNumZu annotates rows
' already in Dgw_v with how many numbers fall in each of five groups and adds summary rows.
' S_zs_fixedYl rebuilds Dgw_v as a per-number gap chart from Dgw_d. S_tj_nc and S_tj_ncw rebuild
' it as per-number and per-last-digit tables of counts, gaps and runs from Fm_main.Dgw_d. Each
' method steps Bar once per 100 source rows and ends by selecting a cell in the last grid row.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 历史统计固定数字组的个数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub S_TJ_FixdNumZu()
        Dim icol As Integer
        Dim irow As Integer
        ' i counts every row and only drives the progress bar. j counts only rows that have
        ' numbers, and it is the divisor for every percentage in the summary.
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer
        Dim ipos As Integer
        Dim zhzfs As Integer = 0


        ' The header loop below relies on the grid having columns from index 2 onward that match
        ' the eight labels in zzone, one label per column.
        S_addcolumn_zs(9)
        Dim zzone(7) As String
        zzone(0) = "【16】组"
        zzone(1) = "【27】组"
        zzone(2) = "【38】组"
        zzone(3) = "【49】组"
        zzone(4) = "【50】组"
        zzone(5) = "空组个数"
        zzone(6) = "个数排列"
        zzone(7) = "重现"


        For icol = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(icol).HeaderText = zzone(icol - 2)
        Next
        ' These dividers set off the empty-group count, pattern and repeat columns from the five
        ' group-count columns.
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 3).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 4).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).Width = 60
        zhzfs = 0
        Bar.Value = 0
        Bar.Visible = True
        ' Bar advances once per 100 rows, so with 250 rows Maximum is Int(2.5)+1 = 3 and Value
        ' only reaches 2.
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1 '因为要加1所以不用if  了

        ' Each string lists the numbers from 01 to 33 that share a remainder when divided by 5.
        ' They use the same two-digit, space-separated layout as the draw text, so Mid at
        ' positions 1, 4, 7 and so on reads whole numbers from both.
        Dim M30(4) As String
        M30(0) = "01 06 11 16 21 26 31"
        M30(1) = "02 07 12 17 22 27 32"
        M30(2) = "03 08 13 18 23 28 33"
        M30(3) = "04 09 14 19 24 29"
        M30(4) = "05 10 15 20 25 30"

        Dim zhstr As String = ""
        Dim zhstr2 As String = ""
        Dim zhstr3 As String = ""
        Dim tjk As Integer
        ' cfcs and genzu to genzu4 are histograms for groups 5 and 1–4: the index is how many
        ' drawn numbers landed in that group. tjzq is indexed by how many groups were empty.
        Dim cfcs(6) As Integer
        Dim tjzq(4) As Integer '记录空组个数出现1-6无的次数，那么genzu(0)表示拿出现1-6组个数0的次数
        Dim genzu(6) As Integer
        Dim genzu2(6) As Integer
        Dim genzu3(6) As Integer
        Dim genzu4(6) As Integer


        For irow = 0 To Dgw_v.RowCount - 1
            i = i + 1

            ' Declared inside the loop, so each row starts with all five group counts at zero.
            Dim tjnuma(4) As Integer '初始长度5，保存空组个数排布，如0,0,0,1,2
            'generzu(0)类推
            zhstr = "" '清空
            zhstr2 = ""
            zhstr3 = ""
            tjk = 0
            ' Rows with a blank draw are skipped for statistics but still count toward progress
            ' through i.
            If Dgw_v.Rows(irow).Cells(1).Value.ToString <> Nothing Then  '单元格红球开奖号不是空白时
                j = j + 1 '计算统计期冻结
                zhstr = Dgw_v.Rows(irow).Cells(1).Value
                '先进行组号排序，防止组排列不当，再开始处理组合判断

                For icol = 0 To M30.Length - 1
                    '处理组号判断
                    Dim tstz As String = M30(icol)
                    ' Compares every two-digit field of the draw with every field of the group.
                    ' For "01 06 12 17 23 30" the counts become 2, 2, 1, 0, 1.
                    For k = 1 To zhstr.Length Step 3
                        For ipos = 1 To tstz.Length Step 3
                            If Mid(zhstr, k, 2) = Mid$(tstz, ipos, 2) Then
                                tjnuma(icol) += 1
                            End If
                        Next
                    Next
                Next
                ' Each group's count is used as the histogram index. With the example above,
                ' genzu(2), genzu2(2), genzu3(1), genzu4(0) and cfcs(1) each gain one.
                genzu(tjnuma(0)) += 1
                genzu2(tjnuma(1)) += 1
                genzu3(tjnuma(2)) += 1
                genzu4(tjnuma(3)) += 1
                cfcs(tjnuma(4)) += 1
                ' Writes the five counts to columns 2–6 and joins them into a pattern string. The
                ' example gives "22101" with tjk = 1 empty group.
                For icol = 2 To 6
                    zhstr2 = zhstr2 + tjnuma(icol - 2).ToString
                    If tjnuma(icol - 2) = 0 Then
                        tjk = tjk + 1
                    End If
                    Dgw_v.Rows(irow).Cells(icol).Value = tjnuma(icol - 2)
                Next

                tjzq(tjk) += 1
                Dgw_v.Rows(irow).Cells(Dgw_v.ColumnCount - 3).Value = tjk
                Dgw_v.Rows(irow).Cells(Dgw_v.ColumnCount - 2).Value = zhstr2
                'NO.2
                If irow > 0 Then
                    ' Scans earlier rows from nearest to farthest and collects the column-0 value
                    ' of each row whose pattern matches. The list ends with a comma. Only earlier
                    ' rows are checked because their pattern column was already filled in this
                    ' same pass.
                    For icol = irow - 1 To 0 Step -1

                        If Trim(Dgw_v.Rows(irow).Cells(Dgw_v.ColumnCount - 2).Value.ToString) = Trim(Dgw_v.Rows(icol).Cells(Dgw_v.ColumnCount - 2).Value.ToString) Then
                            zhstr3 = zhstr3 & Dgw_v.Rows(icol).Cells(0).Value & ","
                        End If
                    Next
                End If
                ' The repeat cell is always written, so a row whose pattern has not occurred
                ' before gets an empty string.
                Dgw_v.Rows(irow).Cells(Dgw_v.ColumnCount - 1).Value = zhstr3
            End If


            ' Bar.Value moves only on every hundredth row, which matches the Maximum set above.
            If i Mod 100 = 0 Then
                zhzfs = zhzfs + 1
                Bar.Value = zhzfs
            End If
        Next

        ' Marks zeros in columns 2 through ColumnCount-3. This covers the five group counts and
        ' the empty-group column, so a draw with no empty group is also highlighted there.
        For irow = 0 To Dgw_v.RowCount - 1
            '小于50个时，标红
            For icol = 2 To Dgw_v.ColumnCount - 3
                If Dgw_v.Rows(irow).Cells(icol).Value = 0 Then
                    Dgw_v.Rows(irow).Cells(icol).Style.ForeColor = Color.Red
                    Dgw_v.Rows(irow).Cells(icol).Style.BackColor = Color.LightGray

                End If
            Next
        Next
        ' The rows are made unsortable and sorted once here, before the summary rows are appended.
        ' This keeps the summary rows at the bottom.
        For icol = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(icol).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(icol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期")
        For icol = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(icol).Style.BackColor = Color.PaleGreen
        Next
        ' This row repeats the column labels and puts the number of counted draws, j, in column 1.
        Dgw_v.Rows.Add("统计期数", j)
        For icol = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(icol).Value = zzone(icol - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(icol).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(icol).Style.ForeColor = Color.Black
        Next
        Dim pm(5) As String
        '统计次数
        For icol = 0 To 6
            ' Builds one line for each count from 0 to 6 as "count:occurrences percent". For
            ' example, genzu(2)=30 with j=120 gives "2:  30  25%". The "0" format rounds to a
            ' whole percent.
            pm(0) = pm(0) + icol.ToString + ":" + genzu(icol).ToString.PadLeft(4) + " " + Format(genzu(icol) / j * 100, "0").PadLeft(3) + "%" + vbCrLf
            pm(1) = pm(1) + icol.ToString + ":" + genzu2(icol).ToString.PadLeft(4) + " " + Format(genzu2(icol) / j * 100, "0").PadLeft(3) + "%" + vbCrLf
            pm(2) = pm(2) + icol.ToString + ":" + genzu3(icol).ToString.PadLeft(4) + " " + Format(genzu3(icol) / j * 100, "0").PadLeft(3) + "%" + vbCrLf
            pm(3) = pm(3) + icol.ToString + ":" + genzu4(icol).ToString.PadLeft(4) + " " + Format(genzu4(icol) / j * 100, "0").PadLeft(3) + "%" + vbCrLf
            pm(4) = pm(4) + icol.ToString + ":" + cfcs(icol).ToString.PadLeft(4) + " " + Format(cfcs(icol) / j * 100, "0").PadLeft(3) + "%" + vbCrLf

        Next

        '空号个数
        For icol = 0 To 4
            ' Only counts 0 to 4 are listed, matching the five slots of tjzq.
            pm(5) = pm(5) + icol.ToString + ":" + tjzq(icol).ToString.PadLeft(4) + " " + Format(tjzq(icol) / j * 100, "0").PadLeft(3) + "%" + vbCrLf
        Next
        ' pm(0) to pm(5) fill columns 2–7, so the empty-group histogram sits under the empty-group
        ' column. The lines are separated by vbCrLf, and the row height of 100 lets several lines
        ' show.
        Dgw_v.Rows.Add("", "统计", pm(0), pm(1), pm(2), pm(3), pm(4), pm(5))
        For icol = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(icol).Style.BackColor = Color.Khaki
        Next
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 100
        If Dgw_v.RowCount > 0 Then
            ' Moves the selection to the summary row so the grid scrolls to the bottom.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

        Bar.Value = 0
        Bar.Visible = False

    End Sub
    ''' <summary>
    ''' 遗漏数据的获取,查找AC这个符号获取所有数据，包括红篮，统计期数，如果有
    ''' SGKJD F 所有期按时间升序排列 半数以上新数今天开奖 SUBE 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub S_zs_fixedYl()
        '彻底清空所有列，行
        Dgw_v.RowCount = 0
        ' Clearing both counts lets the 35 columns below be added from index 0, so the fixed
        ' indices used later are valid.
        Dgw_v.ColumnCount = 0

        '第一次NEXT加载段落奖号信息

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim icol As Integer
        Dim prog As Integer = 0

        '生成35个字段的列数组
        Dim zDgcol(34) As DataGridViewTextBoxColumn
        For i = 0 To zDgcol.Length - 1
            zDgcol(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(zDgcol(i))
        Next
        '基本期号列
        Dgw_v.Columns(0).Width = 55
        '红球号码列
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        ' strarry fixes the column order: number strarry(k) is shown in column k+2. The numbers
        ' are laid out in the same five groups as in S_TJ_FixdNumZu.
        Dim strarry(32) As String
        strarry(0) = "01"
        strarry(1) = "06"
        strarry(2) = "11"
        strarry(3) = "16"
        strarry(4) = "21"
        strarry(5) = "26"
        strarry(6) = "31"

        strarry(7) = "02"
        strarry(8) = "07"
        strarry(9) = "12"
        strarry(10) = "17"
        strarry(11) = "22"
        strarry(12) = "27"
        strarry(13) = "32"

        strarry(14) = "03"
        strarry(15) = "08"
        strarry(16) = "13"
        strarry(17) = "18"
        strarry(18) = "23"
        strarry(19) = "28"
        strarry(20) = "33"

        strarry(21) = "04"
        strarry(22) = "09"
        strarry(23) = "14"
        strarry(24) = "19"
        strarry(25) = "24"
        strarry(26) = "29"

        strarry(27) = "05"
        strarry(28) = "10"
        strarry(29) = "15"
        strarry(30) = "20"
        strarry(31) = "25"
        strarry(32) = "30"

        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = strarry(i - 2) '第3个数据开始
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        ' The dividers close the columns for each group: 2–8, 9–15, 16–22, 23–28 and 29–34. The
        ' loops below shade the second and fourth groups.
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(8).DividerWidth = 1
        Dgw_v.Columns(15).DividerWidth = 1
        Dgw_v.Columns(22).DividerWidth = 1
        Dgw_v.Columns(28).DividerWidth = 1
        '标色第一组，第三组

        For i = 9 To 15 Step 1
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next
        For i = 23 To 28 Step 1
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next


        '各数字出现次数
        Dim tjcs_num(33) As Integer '创建34个元素下标0--33,0不用(01~33),[0]=0
        '各数字出现的遗漏次数
        Dim numorder(33) As Integer '创建34个元素下标0--33,0不用(01~33),[0]=0
        Dim lymaxtj(33) As Integer
        ' These fixed values are each number's gap count before the first row is read. They also
        ' serve as the first candidates for the maximum gap.
        numorder(1) = 0
        numorder(2) = 13
        numorder(3) = 2
        numorder(4) = 2
        numorder(5) = 9
        numorder(6) = 1
        numorder(7) = 0
        numorder(8) = 1
        numorder(9) = 8
        numorder(10) = 3
        numorder(11) = 9
        numorder(12) = 0
        numorder(13) = 13
        numorder(14) = 0
        numorder(15) = 6
        numorder(16) = 3
        numorder(17) = 0
        numorder(18) = 0
        numorder(19) = 2
        numorder(20) = 1
        numorder(21) = 1
        numorder(22) = 5
        numorder(23) = 11
        numorder(24) = 12
        numorder(25) = 0
        numorder(26) = 9
        numorder(27) = 0
        numorder(28) = 2
        numorder(29) = 0
        numorder(30) = 3
        numorder(31) = 13
        numorder(32) = 0
        numorder(33) = 8

        Dim djl As Integer = 0
        Dim tjqs As Integer = 0
        Dim yllk As Integer = 0
        ' djl counts the rows that have numbers. Together with lktj, it decides which rows are
        ' displayed.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                djl = djl + 1
            End If
        Next
        Dim lktj As Integer '获取统计所能举例的期数
        ' With no selection the window is 50 rows, "全部" selects all counted rows, and any other
        ' text is read with Val.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then '默认没有选中任何选项时，不直接得出50期的心选，否则直接选中
            lktj = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            lktj = djl
        Else
            lktj = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim qhaoma As String = ""
        Dim zhstr As String = ""
        Dim jlhaoma As Integer
        Dim tjh As Integer = 0
        ' Gaps are tracked across every row, so the displayed gaps include history from before the
        ' display window.
        For i = 0 To Dgw_d.RowCount - 1
            qhaoma = ""
            zhstr = ""
            tjh = tjh + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                tjqs = tjqs + 1
                qhaoma = Dgw_d.Rows(i).Cells(0).Value
                zhstr = Dgw_d.Rows(i).Cells(1).Value
                '先进行组号排序，防止组排列不当，再开始处理组合判断
                jlhaoma = 0
                ' Before a drawn number is marked, its current gap is compared with its maximum
                ' gap so far.
                For j = 1 To zhstr.Length Step 3
                    jlhaoma = Val(Mid(zhstr, j, 2))
                    ' A gap is folded into the maximum when its number is drawn; a gap still
                    ' running after the last draw is folded in after the loop.
                    If numorder(jlhaoma) >= lymaxtj(jlhaoma) Then
                        lymaxtj(jlhaoma) = numorder(jlhaoma)
                    End If
                    ' This value is what the next loop tests to tell drawn numbers apart from
                    ' undrawn ones.
                    numorder(jlhaoma) = KM
                Next

                '记录次数使用-001版
                For j = 1 To 33
                    ' Undrawn numbers extend their gap by one and drawn numbers drop to 0. After
                    ' this loop, a value of 0 means the number was drawn in this row.
                    If numorder(j) <> KM Then '判断非奖号
                        numorder(j) += 1
                    Else  '判断出奖号时，值为00仅其1，1赋值为0，存储运算
                        numorder(j) = 0
                    End If
                Next


                ' Only the last lktj counted rows are shown. With djl=300 and lktj=50, rows with
                ' tjqs from 251 to 300 are added.
                If tjqs > (djl - lktj) Then
                    yllk = yllk + 1
                    ' The grid holds only rows added here, so the new row is at index yllk-1.
                    Dgw_v.Rows.Add(qhaoma, zhstr)
                    For j = 1 To 33
                        ' Hits are counted only inside the display window. tjcs_num therefore
                        ' reflects the shown rows, not all history.
                        If numorder(j) = 0 Then '获取0#数组
                            tjcs_num(j) = tjcs_num(j) + 1 '记录已出现的次数
                            For k = 0 To strarry.Length - 1
                                If j.ToString("00") = strarry(k) Then
                                    Dgw_v.Rows(yllk - 1).Cells(k + 2).Value = "●"  '感兴趣的列
                                    Dgw_v.Rows(yllk - 1).Cells(k + 2).Style.ForeColor = Color.Red
                                End If
                            Next
                        Else
                            For k = 0 To strarry.Length - 1
                                If j.ToString("00") = strarry(k) Then
                                    ' A gap above 154 is shown as "○" instead of the number.
                                    If numorder(j) > 154 Then
                                        Dgw_v.Rows(yllk - 1).Cells(k + 2).Value = "○"
                                    Else
                                        Dgw_v.Rows(yllk - 1).Cells(k + 2).Value = numorder(j)  '感兴趣的列
                                    End If
                                End If
                            Next

                        End If
                    Next

                End If

            End If

            If tjh Mod 100 = 0 Then
                prog = prog + 1
                Bar.Value = prog
            End If
        Next
        '将没有遗漏信息的展示为0
        For i = 0 To lymaxtj.Length - 1
            ' Folds in gaps that are still running after the last row. Maxima above 154 are then
            ' displayed as 0. Index 0 is unused by the draw numbers.
            If numorder(i) >= lymaxtj(i) Then lymaxtj(i) = numorder(i) '当前遗漏也计入最大遗漏
            If lymaxtj(i) > 154 Then
                lymaxtj(i) = 0
            End If
        Next
        For icol = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(icol).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(icol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting happens before the footer rows are added, so the footer stays last.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期", yllk)
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = strarry(i - 2) '第3个数据开始
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add(" ", "次数→")
        ' For each number, the lookup over strarry finds its column. Because the match makes
        ' Val(strarry(k)) equal to i, the value written is tjcs_num(i).
        For i = 1 To tjcs_num.Length - 1
            For k = 0 To strarry.Length - 1
                If i.ToString("00") = strarry(k) Then
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 2).Value = tjcs_num(Val(strarry(k)))
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 2).Style.BackColor = Color.PaleGreen
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 2).Style.ForeColor = Color.Black
                End If
            Next
        Next
        ' Unlike the count row, this row shows maximum gaps over every row of Dgw_d, not just the
        ' window.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 1 To lymaxtj.Length - 1
            For k = 0 To strarry.Length - 1
                If i.ToString("00") = strarry(k) Then
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 2).Value = lymaxtj(Val(strarry(k)))
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 2).Style.BackColor = Color.Khaki
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 2).Style.ForeColor = Color.Black
                End If
            Next
        Next
        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' 冷号统计  末尾 为0的 01
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub S_tj_nc()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Repaints the cleared grid before the long loop starts.
        Me.Update()
        Dim i As Integer '定义第一个选择结构
        Dim Arrc(7) As DataGridViewTextBoxColumn '生成下标为0-7的8个列数组
        Dim j As Integer
        Dim prog As Integer = 0
        Dim tjcs As Integer
        Dim strarry(7) As String '加载4 列的标题
        strarry(0) = "红球号码"
        strarry(1) = "出现次数"
        strarry(2) = "最大遗漏"
        strarry(3) = "当前遗漏"
        strarry(4) = "最大连出"
        strarry(5) = "当前连出"
        strarry(6) = "出号频率"
        strarry(7) = "[提醒:可点表格列头排序]"
        '建立DataGridView的列
        For i = 0 To Arrc.Length - 1
            Arrc(i) = New DataGridViewTextBoxColumn() '建立DataGridView的列
            '将创建的列加入到DataGridView中
            Dgw_v.Columns.Add(Arrc(i))
            '给每个列设置列头标题，还可以设置合适的宽度
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = strarry(i)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue '最大遗漏
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue '最大连出
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        ' Every column except the last gets width 95.
        For i = 0 To Dgw_v.ColumnCount - 2 Step 1
            Dgw_v.Columns(i).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '遗漏次数统计
        Dim numorder(33) As Integer '创建34个元素下标0--33,0不用(01~33),[0]=0
        Dim lymaxtj(33) As Integer '各数字的历史最大遗漏
        Dim cfcs(33) As Integer '各数字的当前遗漏
        Dim zdcfcs(33) As Integer '各数字的当前连出
        Dim zhs(33) As Integer '各数字的最大连出
        Dim zhstr As String
        Dim isnum As Integer()
        Dim pdd As Integer = 0
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            tjcs = tjcs + 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                zhstr = Fm_main.Dgw_d.Rows(i).Cells(1).Value
                ' isnum is rebuilt each row, so only this row's numbers are marked with 1.
                ReDim isnum(33)
                For j = 1 To zhstr.Length Step 3
                    pdd = Val(Mid(zhstr, j, 2))
                    ' Here numorder counts occurrences, not gaps as in S_zs_fixedYl.
                    numorder(pdd) = numorder(pdd) + 1
                    isnum(pdd) = 1
                Next
                ' A hit folds the finished gap into lymaxtj, resets the gap and extends the run. A
                ' miss does the reverse for runs. Each maximum is updated only when a streak ends.
                For j = 1 To 33
                    If isnum(j) = 1 Then
                        ' Maxima are updated when a streak ends; a gap or run still going after
                        ' the last row is folded in before the listing.
                        If cfcs(j) >= lymaxtj(j) Then
                            lymaxtj(j) = cfcs(j)
                        End If
                        cfcs(j) = 0
                        zdcfcs(j) = zdcfcs(j) + 1
                    ElseIf isnum(j) = 0 Then
                        If zdcfcs(j) >= zhs(j) Then
                            zhs(j) = zdcfcs(j)
                        End If
                        zdcfcs(j) = 0
                        cfcs(j) = cfcs(j) + 1
                    End If
                Next
            End If
            If tjcs Mod 100 = 0 Then '这个染色的代码占了时间的90%，故改用isnum(34)加用时间从15秒1/4->4秒
                prog = prog + 1
                Bar.Value = prog
            End If
        Next

        For j = 1 To 33
            Dim fromj As String = ""
            Dim pthz As String = ""
            If cfcs(j) >= lymaxtj(j) Then lymaxtj(j) = cfcs(j) '未断的遗漏, 连出也计入最大值
            If zdcfcs(j) >= zhs(j) Then zhs(j) = zdcfcs(j)
            ' tjcs includes blank rows. For example, 180 hits over 1000 rows gives "18%", 52 hits
            ' gives " 5%", and fewer than 0.5% rounds to "00" and is shown as "-".
            pthz = Format(numorder(j) / tjcs * 100, "00")
            If pthz = "00" Then
                fromj = "-"
            Else
                pthz = Val(pthz).ToString.PadLeft(2)
                fromj = pthz + "%"
            End If
            ' Values are stored as left-padded text, so sorting by clicking a column header orders
            ' them numerically for up to three digits.
            Dgw_v.Rows.Add(j.ToString("#00"), numorder(j).ToString.PadLeft(3), lymaxtj(j).ToString.PadLeft(3), cfcs(j).ToString.PadLeft(3), zhs(j).ToString.PadLeft(3), zdcfcs(j).ToString.PadLeft(3), fromj)
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the last row scrolls the grid to number 33.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' 统计末尾0-9的次数.出栅
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub S_tj_ncw()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim i As Integer '定义第一个选择结构
        Dim Arrc(7) As DataGridViewTextBoxColumn '生成下标为0-7的8个列数组
        Dim j As Integer
        Dim prog As Integer = 0
        Dim tjcs As Integer

        Dim strarry(7) As String '加载4 列的标题
        strarry(0) = "红球号尾"
        strarry(1) = "出现次数"
        strarry(2) = "最大遗漏"
        strarry(3) = "当前遗漏"
        strarry(4) = "最大连出"
        strarry(5) = "当前连出"
        strarry(6) = "出尾频率"
        strarry(7) = "[提醒:可点表格列头排序]"
        '建立DataGridView的列
        For i = 0 To Arrc.Length - 1
            Arrc(i) = New DataGridViewTextBoxColumn() '建立DataGridView的列
            '将创建的列加入到DataGridView中
            Dgw_v.Columns.Add(Arrc(i))
            '给每个列设置列头标题，还可以设置合适的宽度
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = strarry(i)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue '最大遗漏
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue '最大连出
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2 Step 1
            Dgw_v.Columns(i).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '遗漏次数统计
        Dim numorder(9) As Integer '创建10个元素下标0--9
        Dim lymaxtj(9) As Integer '各数字的历史最大遗漏
        Dim cfcs(9) As Integer '各数字的当前遗漏
        Dim zdcfcs(9) As Integer '各数字的当前连出
        Dim zhs(9) As Integer '各数字的最大连出
        Dim zhstr As String
        Dim Y As Integer
        Dim pdd As Integer
        Dim isnum(9) As Integer
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            tjcs = tjcs + 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                zhstr = Fm_main.Dgw_d.Rows(i).Cells(1).Value
                ReDim isnum(9)
                ' Reads the second character of each number, its last digit. "01 06 11 16 21 26"
                ' marks digits 1 and 6.
                For j = 2 To zhstr.Length Step 3
                    pdd = Val(Mid(zhstr, j, 1))
                    isnum(pdd) = 1
                Next
                ' numorder counts rows that contain the digit, so three numbers ending in 1 in one
                ' draw add only one.
                For Y = 0 To 9
                    If isnum(Y) = 1 Then
                        numorder(Y) = numorder(Y) + 1
                    End If
                Next
                '统计末尾次数
                For Y = 0 To 9
                    ' This uses the same gap and run bookkeeping as S_tj_nc, applied to last
                    ' digits.
                    If isnum(Y) = 1 Then
                        If cfcs(Y) >= lymaxtj(Y) Then
                            lymaxtj(Y) = cfcs(Y)
                        End If
                        cfcs(Y) = 0
                        zdcfcs(Y) = zdcfcs(Y) + 1
                    ElseIf isnum(Y) = 0 Then
                        If zdcfcs(Y) >= zhs(Y) Then
                            zhs(Y) = zdcfcs(Y)
                        End If
                        zdcfcs(Y) = 0
                        cfcs(Y) = cfcs(Y) + 1
                    End If
                Next
            End If


            If tjcs Mod 100 = 0 Then
                prog = prog + 1
                Bar.Value = prog
            End If
        Next

        For j = 0 To 9
            Dim fromj As String = ""
            Dim pthz As String
            If cfcs(j) >= lymaxtj(j) Then lymaxtj(j) = cfcs(j) '未断的遗漏, 连出也计入最大值
            If zdcfcs(j) >= zhs(j) Then zhs(j) = zdcfcs(j)
            ' The percentage is digit-bearing rows over all rows, formatted as in S_tj_nc.
            pthz = Format(numorder(j) / tjcs * 100, "00")
            If pthz = "00" Then
                fromj = "-"
            Else
                pthz = Val(pthz).ToString.PadLeft(2)
                fromj = pthz + "%"
            End If
            ' The digit is written without padding because it is always a single character.
            Dgw_v.Rows.Add(j.ToString, numorder(j).ToString.PadLeft(3), lymaxtj(j).ToString.PadLeft(3), cfcs(j).ToString.PadLeft(3), zhs(j).ToString.PadLeft(3), zdcfcs(j).ToString.PadLeft(3), fromj)
        Next
        Bar.Value = 0
        Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
