' Builds three views of the red-ball draws listed in Dgw_d, each rebuilding Dgw_v from scratch.
' S_zs_CWH labels each issue's numbers as cold, warm or hot, using lists that F_CWH derives from
' the six issues before it, and then tallies how many of each came out. S_zs_linkseat tracks, for
' each of the five adjacent position pairs, how many issues have passed since the two numbers were
' consecutive. S_zs_interval does the same for the 28 three-digit patterns that
' KFunObj.F_Interval_ssq's string is matched against. All three routines read the issue window
' from Cmb_d_q, step Bar once per 100 rows, sort by issue number and then append summary rows.
' Option Compare Text makes string "=" text-based; comparing a string to Nothing is true for the
' empty string, which is how undrawn rows are detected.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In this file KFunObj is used only in S_zs_interval, where the string returned by
    ''' F_Interval_ssq is matched against the pattern list.
    ''' </summary>
    Private KFunObj As New KFUN

    '红球综合遗漏 
    Private Sub S_zs_CWH() '遗漏位置
        ' Clearing both counts drops the previous view's columns and rows before the eight columns
        ' here are added.
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j, k, l, nrow, num_start As Integer
        Dim num_g_tj, num_z_tj, num_tj As Integer        'dgw_d统计期，dgw_v统计期
        nrow = 0 : num_start = 0
        ' num_start becomes the index just after the last drawn row, so the main loop also covers
        ' the first undrawn issue. If the last drawn row is the grid's final row, num_start is
        ' RowCount and no undrawn issue is listed.
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            ' A result cell that is empty compares equal to Nothing, so the bottom-up scan stops
            ' at the last row that has a result.
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then   '总期数已开奖
                num_start = i + 1                    'dgw的起始行
                Exit For
            End If
        Next
        ' Column layout: issue, result, then three pairs for cold, warm and hot. Columns 2, 4 and
        ' 6 hold the number lists and columns 3, 5 and 7 hold the counts; the code below addresses
        ' them by these fixed indexes.
        Dim col(7) As DataGridViewTextBoxColumn
        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(col(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 140 '列
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dim str_zs() As String = {"期号", "开奖结果", "冷号", "个数", "温号", "个数", "热号", "个数"}
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = str_zs(i)
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For i = 3 To 7 Step 2
            Dgw_v.Columns(i).DividerWidth = 1
            Dgw_v.Columns(i).Width = 45
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.SkyBlue
        Next
        Dim nrow_cmb, num_cmb As Integer
        nrow_cmb = 0 : num_g_tj = 0 : num_tj = 0 : num_z_tj = 0
        ' num_tj is the number of drawn issues, and the window test below compares against it.
        For i = 0 To Dgw_d.Rows.Count - 1
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then   '总期数已开奖
                num_tj = num_tj + 1                                             '总期数
            End If
        Next

        ' Window size: blank or "-----" gives 50, "全部" gives every drawn issue, and any other text
        ' gives Val of that text.
        If (Cmb_d_q.Text = Nothing) Or (Cmb_d_q.Text = "-----") Then    '起始期数50
            num_cmb = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            num_cmb = num_tj
        Else                                                            '起始期数50
            num_cmb = Val(Cmb_d_q.Text)
        End If
        ' One progress step per 100 grid rows, plus one. For example, 1234 rows gives a maximum of
        ' 13.
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim num_z() As Integer = {0, 0, 0, 0, 0, 0, 0}
        Dim num_h() As Integer = {0, 0, 0, 0, 0, 0, 0}
        Dim num_w() As Integer = {0, 0, 0, 0, 0, 0, 0}
        Dim num_d_q As String = "" : Dim num_d As String = ""
        ' The loop ends at num_start, or at the final row when num_start equals RowCount, so
        ' undrawn rows after the first are never visited.
        For i = 0 To Math.Min(num_start, Dgw_d.RowCount - 1)
            num_z_tj = num_z_tj + 1       '总期数
            num_d_q = "" : num_d = ""
            Dim num_z_cwh(2) As Integer   '中位位置
            Dim str_cwh(2) As String      '红球出现最大遗漏位置
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then   '总期数已开奖
                num_g_tj = num_g_tj + 1                                         '总期数已开
            End If
            num_d = Dgw_d.Rows(i).Cells(0).Value.ToString          '期号开奖期
            num_d_q = Dgw_d.Rows(i).Cells(1).Value.ToString        '期号开奖期
            ' Splits are only computed from index 6 on, where six earlier rows exist for F_CWH to
            ' look back over.
            If i >= 6 Then                                         '计算最大遗漏位置
                For j = 0 To F_CWH(num_d).Length - 1
                    str_cwh(j) = F_CWH(num_d)(j)
                Next
                ' Result numbers are two-digit fields at positions 1, 4, 7, … and the lists use
                ' the same layout. Each number is counted against the cold and warm lists, and hot
                ' is what remains of six. For example, 2 cold and 1 warm gives 3 hot.
                For j = 1 To num_d_q.Length Step 3
                    For l = 1 To str_cwh(0).Length Step 3
                        If Mid(num_d_q, j, 2) = Mid(str_cwh(0), l, 2) Then
                            num_z_cwh(0) += 1
                        End If
                    Next
                    For l = 1 To str_cwh(1).Length Step 3
                        If Mid(num_d_q, j, 2) = Mid(str_cwh(1), l, 2) Then
                            num_z_cwh(1) += 1
                        End If
                    Next
                    num_z_cwh(2) = 6 - num_z_cwh(0) - num_z_cwh(1)
                Next
            End If
            ' Same window rule: only the last num_cmb drawn issues are shown, plus the undrawn row
            ' at num_start if there is one.
            If num_g_tj > num_tj - num_cmb Then '起始期数50
                ' nrow_cmb counts the rows added to Dgw_v, so nrow_cmb - 1 is the row just added;
                ' sorting happens only after the loop. With num_tj 100 and num_cmb 50, issues
                ' whose num_g_tj is 51 to 100 are shown.
                nrow_cmb += 1
                ' The row at num_start has no result to count, so it stays out of the tallies and
                ' shows "?" in its count columns; rows before index 6 have no split to count.
                If i <> num_start And i >= 6 Then
                    ' Histograms: num_z(k) counts issues with k cold numbers, num_h(k) those with
                    ' k warm and num_w(k) those with k hot. k runs from 0 to 6, which fits the
                    ' seven-element arrays.
                    num_z(num_z_cwh(0)) += 1         '位置出现次数统计
                    num_h(num_z_cwh(1)) += 1
                    num_w(num_z_cwh(2)) += 1
                End If
                If i >= 6 Then
                    nrow += 1
                    Dgw_v.Rows.Add(num_d, num_d_q)
                    For j = 2 To 6 Step 2
                        ' j / 2 - 1 maps list columns 2, 4 and 6 to cold, warm and hot (0, 1, 2).
                        ' Below, (j + 1) / 2 - 2 maps count columns 3, 5 and 7 the same way.
                        Dgw_v.Rows(nrow_cmb - 1).Cells(j).Value = str_cwh(j / 2 - 1)
                    Next
                    If i <> num_start Then
                        For j = 3 To 7 Step 2
                            Dgw_v.Rows(nrow_cmb - 1).Cells(j).Value = num_z_cwh(((j + 1) / 2) - 2)
                        Next
                    Else '并记下位置次数
                        For j = 3 To 7 Step 2
                            Dgw_v.Rows(nrow_cmb - 1).Cells(j).Value = "?"
                        Next
                    End If
                Else
                    ' Rows before index 6 show "-" in the list columns and leave the count columns
                    ' blank.
                    Dgw_v.Rows.Add(num_d, num_d_q, "-", "", "-", "", "-")
                End If
            End If
            ' Bar advances once every 100 visited rows, drawn or not.
            If num_z_tj Mod 100 = 0 Then
                k = k + 1
                Bar.Value = k
            End If
        Next
        For j = 0 To Dgw_v.RowCount - 1
            For i = 2 To 6 Step 2
                Dgw_v.Rows(j).Cells(i).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Next
        Next
        ' Sorting runs before any summary row is added, so the summaries stay at the bottom. The
        ' row that is last after sorting is tinted PaleGreen.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Bar.Value = 0 : Bar.Visible = False
        For i = 0 To Dgw_v.RowCount - 1
            Dgw_v.Rows(i).Height = 45
        Next
        For j = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.PaleGreen
        Next
        ' The issue count excludes the undrawn row when one was listed, which is the case when
        ' num_start is still inside Dgw_d.
        Dgw_v.Rows.Add("统计期", nrow_cmb - IIf(num_start < Dgw_d.RowCount, 1, 0))
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next
        For i = 2 To Dgw_v.ColumnCount - 1
            ' The summary row repeats the header labels from index 2 on.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = str_zs(i)
        Next
        Dim str_zs1(6) As String, str_zs2(6) As String, str_zs3(6) As String
        ' The ratios are of the counted issues: the split rows (nrow) less the undrawn one, if
        ' listed; at least 1, so none divides by zero. For example, 12 hits over 50 formats as
        ' "2】  12   24%".
        nrow_cmb = nrow - IIf(num_start < Dgw_d.RowCount, 1, 0) : If nrow_cmb <= 0 Then nrow_cmb = 1
        For i = 0 To num_z.Length - 1
            str_zs1(i) = i.ToString & "】" & num_z(i).ToString.PadLeft(4) & Format(num_z(i) / nrow_cmb * 100, "0").PadLeft(5) & "%"
        Next
        For i = 0 To num_h.Length - 1
            str_zs2(i) = i.ToString & "】" & num_h(i).ToString.PadLeft(4) & Format(num_h(i) / nrow_cmb * 100, "0").PadLeft(5) & "%"
        Next
        For i = 0 To num_w.Length - 1
            str_zs3(i) = i.ToString & "】" & num_w(i).ToString.PadLeft(4) & Format(num_w(i) / nrow_cmb * 100, "0").PadLeft(5) & "%"
        Next

        k = 0
        ' The statistics block is this heading row plus seven rows, one for each count from 0 to
        ' 6. The Khaki loop below colours exactly these eight rows.
        Dgw_v.Rows.Add("", "开出统计")
        For i = 2 To 6 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = "个数/次数/比率"
        Next
        Dgw_v.Rows.Add() : Dgw_v.Rows.Add() : Dgw_v.Rows.Add() : Dgw_v.Rows.Add() : Dgw_v.Rows.Add() : Dgw_v.Rows.Add() : Dgw_v.Rows.Add()
        ' k runs from 1 to 7, so the k-th row of the block shows how many issues had k - 1 cold,
        ' warm or hot numbers.
        For i = Dgw_v.RowCount - 7 To Dgw_v.RowCount - 1
            k = k + 1
            Dgw_v.Rows(i).Cells(2).Value = str_zs1(k - 1)
            Dgw_v.Rows(i).Cells(2).Style.ForeColor = Color.Blue
            Dgw_v.Rows(i).Cells(4).Value = str_zs2(k - 1)
            Dgw_v.Rows(i).Cells(4).Style.ForeColor = Color.Blue
            Dgw_v.Rows(i).Cells(6).Value = str_zs3(k - 1)
            Dgw_v.Rows(i).Cells(6).Style.ForeColor = Color.Blue
        Next
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 8 Step -1
            For j = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(j).Style.BackColor = Color.Khaki
            Next
        Next
        ' Making the bottom-left cell current brings the statistics block into view.
        If (Dgw_v.ColumnCount) > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ' 某期之前的冷、温、热号 (各为升序的号码串): 热号 = 前 1-3 期开出, 温号 = 前 4-6 期开出而前 3 期未出,
    ' 冷号 = 前 6 期均未开出。返回 {冷号, 温号, 热号}
    Private Function F_CWH(ByVal qh As String) As String()
        ' The indexes of jg match the codes in cwh: 0 is cold, 1 is warm, 2 is hot.
        Dim jg() As String = {"", "", ""}
        ' Indexed by ball number 1 to 33; a number that is never marked keeps 0 and is listed as
        ' cold.
        Dim cwh(33) As Integer '0 冷 1 温 2 热
        Dim i, n, j As Integer
        ' If qh is not found, i ends at RowCount, so the six rows looked back over are the last
        ' six in the grid.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(0).Value.ToString = qh Then Exit For
        Next
        ' Going back from the nearest issue, each number keeps the first code it gets. A number
        ' seen 2 and 5 issues back stays hot (2). Near the top of the grid the loop stops early,
        ' so more numbers stay cold.
        For n = 1 To 6
            If i - n < 0 Then Exit For
            Dim hm As String = Dgw_d.Rows(i - n).Cells(1).Value.ToString
            For j = 1 To hm.Length Step 3
                If cwh(Val(Mid(hm, j, 2))) = 0 Then cwh(Val(Mid(hm, j, 2))) = IIf(n <= 3, 2, 1)
            Next
        Next
        ' Numbers are appended in rising order as two-digit text separated by spaces. Trim removes
        ' the leading space before the first one, giving for example "03 17 25".
        For j = 1 To 33
            jg(cwh(j)) = Trim(jg(cwh(j)) & " " & j.ToString("00"))
        Next
        Return jg
    End Function
    '------------------------------------------------------------------------------------------------------
    '红球综合遗漏（连号）
    Private Sub S_zs_linkseat()
        ' The grid is reset, and eight columns are built: issue, result, linked-pair count, and
        ' one column per adjacent position pair.
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j, nrow, wz_num, wz_num_ZR(), bar_num, num_g_tj, num_z_tj, wz_num_ZD(), wz_num_CS(), num_lh_num As Integer
        Dim col(7) As DataGridViewTextBoxColumn
        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(col(i))
        Next
        Dgw_v.Columns(0).Width = 60 : Dgw_v.Columns(1).Width = 120 : Dgw_v.Columns(2).Width = 65
        Dgw_v.Columns(0).DividerWidth = 1 : Dgw_v.Columns(1).DividerWidth = 1 : Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号" : Dgw_v.Columns(1).HeaderText = "开奖红球" : Dgw_v.Columns(2).HeaderText = "连号个数"
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise : Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red : Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque : Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue : Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        For i = 3 To Dgw_v.ColumnCount - 1 '设置颜色
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        Dim str_zs() As String = {"1 [1/2号位]", "2 [2/3号位]", "3 [3/4号位]", "4 [4/5号位]", "5 [5/6号位]"}
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = str_zs(i - 3) '设置表头
        Next
        ReDim wz_num_CS(5) '出现次数
        ReDim wz_num_ZR(5) '最大遗漏次数
        ReDim wz_num_ZD(4) '当前遗漏个数
        ' wz_num_ZD holds each pair's current miss count, starting from these fixed values. They
        ' enter wz_num_ZR when the first drawn issue is processed.
        wz_num_ZD(0) = 1 : wz_num_ZD(1) = 0 : wz_num_ZD(2) = 17 : wz_num_ZD(3) = 1 : wz_num_ZD(4) = 2
        wz_num = 0 : nrow = 0 : bar_num = 0 : num_g_tj = 0 : num_z_tj = 0 : num_lh_num = 0
        For i = 0 To Dgw_d.RowCount - 1
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then   '总期数已开奖
                num_z_tj = num_z_tj + 1                                         '总期数
            End If
        Next
        Dim lh_cmb As Integer  '总期数选择
        ' Same window rule as in S_zs_CWH, applied to the count of drawn issues.
        If (Cmb_d_q.Text = Nothing) Or (Cmb_d_q.Text = "-----") Then    '起始期数50
            lh_cmb = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            lh_cmb = num_z_tj
        Else                                                            '起始期数50
            lh_cmb = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For i = 0 To Dgw_d.RowCount - 1
            num_lh_num += 1
            Dim num_d As String = "" : Dim num_d_q As String = ""
            wz_num = 0
            ' Undrawn rows add no grid row and leave every counter unchanged.
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then   '总期数已开奖  
                num_g_tj = num_g_tj + 1                                                '统计期数总期数
                wz_num = 0
                num_d = Dgw_d.Rows(i).Cells(0).Value
                num_d_q = Dgw_d.Rows(i).Cells(1).Value '期数开奖号码
                Dim lian_d(5) As Integer '开出号码
                ' lian_d takes the six numbers in string order; (j + 2) / 3 - 1 maps positions 1,
                ' 4, …, 16 to 0 through 5.
                For j = 1 To num_d_q.Length Step 3
                    lian_d((j + 2) / 3 - 1) = Val(Mid(num_d_q, j, 2))
                Next
                ' The maximum is taken before this issue updates the misses, so a run that ends
                ' now is recorded at its full length.
                For j = 0 To wz_num_ZD.Length - 1
                    If wz_num_ZD(j) >= wz_num_ZR(j) Then wz_num_ZR(j) = wz_num_ZD(j)
                Next
                ' A pair is linked when the later number is exactly one more than the earlier, for
                ' example 07 then 08. wz_num counts the linked pairs in this issue.
                For j = 0 To 4
                    If lian_d(j + 1) - lian_d(j) = 1 Then
                        wz_num_ZD(j) = KM
                        wz_num += 1
                    End If
                Next
                ' Entries set to KM become 0 and every other entry grows by one. A pair linked
                ' three issues ago and not since therefore reads 3.
                For j = 0 To wz_num_ZD.Length - 1
                    If wz_num_ZD(j) <> KM Then
                        wz_num_ZD(j) += 1
                    Else
                        wz_num_ZD(j) = 0
                    End If
                Next
                ' Only issues in the window add a row; the counters above still run over all
                ' history. nrow - 1 is the row just added, because sorting waits until after the
                ' loop.
                If num_g_tj > num_z_tj - lh_cmb Then
                    nrow += 1
                    Dgw_v.Rows.Add(num_d, num_d_q, wz_num) '期数,号码
                    For j = 0 To wz_num_ZD.Length - 1  '位置遗漏个数
                        ' A miss of 0 shows "●" and adds to the hit total. A miss above 154 shows
                        ' "○". Any other miss shows its count.
                        If wz_num_ZD(j) = 0 Then  '设置出现次数
                            wz_num_CS(j) = wz_num_CS(j) + 1 '出现次数
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Value = "●"
                        ElseIf wz_num_ZD(j) > 154 Then
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Value = "○"
                        Else
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Value = wz_num_ZD(j)
                        End If
                    Next
                End If
            End If
            If num_lh_num Mod 100 = 0 Then
                bar_num = bar_num + 1
                Bar.Value = bar_num
            End If
        Next
        For j = 0 To wz_num_ZD.Length - 1 '最后仍在遗漏的也计入历史最大遗漏
            If wz_num_ZD(j) >= wz_num_ZR(j) Then wz_num_ZR(j) = wz_num_ZD(j)
        Next
        For i = 0 To wz_num_ZR.Length - 1  '位置遗漏个数
            ' After the final update, any maximum above 154 is reported as 0.
            If wz_num_ZR(i) > 154 Then wz_num_ZR(i) = 0
        Next
        ' Hits are coloured in a second pass, before the summary rows exist, so every cell checked
        ' here has a value.
        For i = 0 To Dgw_v.RowCount - 1
            For j = 3 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                End If
            Next
        Next
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting comes before the summary rows are appended, so those rows stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期", nrow)
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = str_zs(i - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows.Add("", "次数→") : S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, wz_num_CS)
        Dgw_v.Rows.Add("", "历史最大遗漏") : S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, wz_num_ZR)
        Bar.Value = 0 : Bar.Visible = False
        If (Dgw_v.RowCount) > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '红球综合遗漏区间
    Private Sub S_zs_interval()
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j, nrow, bar_num, nr, num_tj, num_g_tj, nw, num_tj_z As Integer
        ' There are 31 columns: issue, result, pattern, and one column for each of the 28 patterns
        ' (columns 3 to 30).
        Dim col(30) As DataGridViewTextBoxColumn
        Dim str_q As String, str_d As String, str_bz As String
        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(col(i))
        Next
        Dgw_v.Columns(0).Width = 50
        Dgw_v.Columns(1).Width = 115
        Dgw_v.Columns(2).Width = 40
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        ' Column 23 holds "6-0-0", so this divider separates the last seven patterns, whose digits
        ' all lie between 1 and 3.
        Dgw_v.Columns(23).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dgw_v.Columns(2).HeaderText = "区间"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        ' The digits of each pattern sum to six, and every such split appears exactly once. Column
        ' i shows pattern i - 3 with the dashes removed; for example, "2-2-2" heads column 27.
        Dim str_zs() As String = {"0-0-6", "0-1-5", "0-2-4", "0-3-3", "0-4-2", "0-5-1", "0-6-0", "1-0-5", "1-1-4", "1-4-1", _
            "1-5-0", "2-0-4", "2-4-0", "3-0-3", "3-3-0", "4-0-2", "4-1-1", "4-2-0", "5-0-1", "5-1-0", "6-0-0", "1-2-3", _
            "1-3-2", "2-1-3", "2-2-2", "2-3-1", "3-1-2", "3-2-1"}
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = str_zs(i - 3).Replace("-", "") '设置表头
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        nrow = 0 : bar_num = 0 : nr = 0 : num_tj = 0 : num_g_tj = 0 : nw = 0 : num_tj_z = 0
        For i = 0 To Dgw_d.RowCount - 1
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then   '总期数已开奖
                num_tj = num_tj + 1 '总期数
            End If
        Next
        If (Cmb_d_q.Text = Nothing) Or (Cmb_d_q.Text = "-----") Then    '起始期数50 
            nr = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            nr = num_tj
        Else
            nr = Val(Cmb_d_q.Text) '统计期数 
        End If
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim lh_zd(27) As Integer '当前遗漏个数
        ' Each pattern's current miss count starts from these fixed values, which go into lh_zr
        ' when the first drawn issue is processed.
        lh_zd(0) = 99 : lh_zd(1) = 23 : lh_zd(2) = 36 : lh_zd(3) = 99 : lh_zd(4) = 99 : lh_zd(5) = 99 : lh_zd(6) = 99 : lh_zd(7) = 58 : lh_zd(8) = 57 : lh_zd(9) = 79 : lh_zd(10) = 17 : lh_zd(11) = 83 : lh_zd(12) = 27 : lh_zd(13) = 73 : lh_zd(14) = 4 : lh_zd(15) = 33 : lh_zd(16) = 28 : lh_zd(17) = 99 : lh_zd(18) = 99 : lh_zd(19) = 99 : lh_zd(20) = 99
        lh_zd(21) = 0 : lh_zd(22) = 6 : lh_zd(23) = 16 : lh_zd(24) = 2 : lh_zd(25) = 0 : lh_zd(26) = 3 : lh_zd(27) = 1
        Dim lh_zr(27) As Integer '最大遗漏
        Dim lh_cs(27) As Integer '出现次数
        str_q = "" : str_d = "" : str_bz = ""
        For i = 0 To Dgw_d.RowCount - 1
            nw = 0 : num_tj_z = num_tj_z + 1
            str_bz = "" '期数非空开奖
            If (Not (Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing)) Then
                num_g_tj = num_g_tj + 1    '统计期数已开奖 
                str_q = Dgw_d.Rows(i).Cells(0).Value '期数
                str_d = Dgw_d.Rows(i).Cells(1).Value '号码
                str_bz = KFunObj.F_Interval_ssq(str_d)
                ' If the returned string matches no pattern, nw stays 0 and the issue is counted
                ' under "0-0-6".
                For j = 0 To str_zs.Length - 1
                    If str_bz = str_zs(j) Then
                        nw = j
                        Exit For
                    End If
                Next
                ' The maximum is taken before the reset, so the run that ends with this issue is
                ' recorded in full.
                If lh_zd(nw) >= lh_zr(nw) Then '当前出现次数 
                    lh_zr(nw) = lh_zd(nw) '最大遗漏
                End If
                ' Only this issue's pattern is set to KM, which becomes 0 below; every other
                ' pattern's miss grows by one.
                lh_zd(nw) = KM
                For j = 0 To lh_zd.Length - 1
                    If lh_zd(j) <> KM Then
                        lh_zd(j) += 1
                    Else
                        lh_zd(j) = 0
                    End If
                Next
                ' The window test uses num_tj, the count of drawn issues. With num_tj 300 and nr
                ' 50, issues 251 to 300 are listed.
                If num_g_tj > num_tj - nr Then
                    nrow += 1
                    Dgw_v.Rows.Add(str_q, str_d, str_zs(nw))
                    For j = 0 To lh_zd.Length - 1
                        If lh_zd(j) = 0 Then
                            lh_cs(j) = lh_cs(j) + 1
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Value = "●"
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Style.ForeColor = Color.Red
                        ElseIf lh_zd(j) > 154 Then
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Value = "○"
                        Else
                            Dgw_v.Rows(nrow - 1).Cells(j + 3).Value = lh_zd(j)
                        End If
                    Next
                End If
            End If
            If num_tj_z Mod 100 = 0 Then
                bar_num = bar_num + 1
                Bar.Value = bar_num
            End If
        Next
        For j = 0 To lh_zd.Length - 1 '最后仍在遗漏的也计入历史最大遗漏
            If lh_zd(j) >= lh_zr(j) Then lh_zr(j) = lh_zd(j)
        Next
        For i = 0 To lh_zr.Length - 1
            ' Maxima above 154 are reported as 0, matching the "○" cut-off in the rows.
            If lh_zr(i) > 154 Then lh_zr(i) = 0
        Next
        Bar.Value = 0 : Bar.Visible = False
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' This blank row receives the pattern labels in columns 3 and up, placed above the count
        ' rows.
        Dgw_v.Rows.Add()
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = str_zs(i - 3).Replace("-", "")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("统计期", nrow, "次数")
        ' The hit counts lh_cs go to S_setDgwData with starting column 3 and the PaleGreen/Black
        ' colours; the historical maxima follow in the same way in Khaki.
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, lh_cs) '调用函数-设置dataGridView 
        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, lh_zr) '调用函数-设置 
        If (Dgw_v.RowCount) > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub


End Class
