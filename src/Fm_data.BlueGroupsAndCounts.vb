' Builds four statistics views of the blue-ball column of Fm_main.Dgw_d in this form's Dgw_v grid.
' Each sub first clears Dgw_v's rows and columns, so any of them can replace the view shown
' before. Source rows are read top to bottom: cell 0 is the issue number, cell 1 the red balls and
' cell 2 the blue ball, and rows with an empty blue cell add nothing to the statistics.
' S_zs_fenzuYl draws an issue-by-issue gap chart for the four remainder-by-4 groups, while
' S_zs_nc_h, S_zs_ncw_h and S_TJ_fzu_h each list one summary row per blue number, last digit or
' group. All four show the shared Bar progress bar during the scan and hide it at the end.
Option Compare Text
'数据窗口部分
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '---------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub S_zs_fenzuYl()          '遗漏分组
        ' Rows are cleared before columns, so the eight columns built below are the only ones in
        ' the grid.
        Dgw_v.RowCount = 0        '显示的行数
        Dgw_v.ColumnCount = 0     'datadridview 的列数
        Dim i, j, x, y, z, c, s, q As Integer
        Dim kl(7) As DataGridViewTextBoxColumn
        Dim Cn_zd() As String
        Dim cl() As Integer, yl() As Integer, whu() As Integer
        Dim fz_th() As String
        ' The eight columns are issue, red balls, blue ball, group letter, then one gap column for
        ' each of groups A to D.
        For i = 0 To kl.Length - 1
            kl(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(kl(i)) 'datagridview 添加新的列
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 50
        Dgw_v.Columns(3).Width = 55
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖红球"
        Dgw_v.Columns(2).HeaderText = "蓝球"
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = System.Drawing.Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = System.Drawing.Color.Red
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = System.Drawing.Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = System.Drawing.Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = System.Drawing.Color.Pink
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = System.Drawing.Color.LightBlue
        ' Gap numbers in columns 4 to 7 are grey; the hit marks are recoloured blue after the rows
        ' are filled.
        For i = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
        Next
        '设行列对应 ------------------------
        Cn_zd = {"分组", "A 组 [04 08 12 16]", "B 组 [01 05 09 13]", "C 组 [02 06 10 14]", "D 组 [03 07 11 15]"}
        ' Column i takes Cn_zd(i - 3), so column 3 holds the group label and columns 4 to 7 hold
        ' groups A to D, matching the index k + 4 below.
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = Cn_zd(i - 3)
        Next
        Me.Update()
        '----------------------[ i I指向城市 j 控制行效果 ]------------
        ReDim cl(4)     '各组出现次数
        ReDim yl(4)    '历史最大遗漏
        ReDim whu(3)
        ' The gaps start from these seeded values instead of zero, so the seeds count toward each
        ' group's first gap and toward yl.
        whu(0) = 2 : whu(1) = 0 : whu(2) = 1 : whu(3) = 3
        fz_th = {"A", "B", "C", "D"}
        x = 0
        y = 0 '存放一共已开的期数
        z = 0 '即当前表格显示行数
        c = 0 '存放 progressBar 的分次值
        q = 0 '存放要显示的次数
        s = 0
        ' y is the number of rows with a red-ball entry; together with q it sets where the listed
        ' window starts.
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then y += 1 '有号码才记次
        Next
        ' An empty combo or the '-----' placeholder lists the last 50 issues, '全部' lists all y
        ' issues, and any other text goes through Val, so non-numeric text gives 0.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            q = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            q = y
        Else
            q = Val(Cmb_d_q.Text)     '要显示的期数
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances once per 100 rows against a maximum of rows / 100, so Value stays under
        ' Maximum.
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100)
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            s += 1
            Dim No As String = "", kj As String = "", Bu As String = ""
            If Fm_main.Dgw_d.Rows(i).Cells(2).Value.ToString <> vbNullString Then
                '若有蓝才记 ('点击数据时可以注入空行作同步动画)
                x += 1      '记录总的间隔
                No = Fm_main.Dgw_d.Rows(i).Cells(0).Value
                kj = Fm_main.Dgw_d.Rows(i).Cells(1).Value
                Bu = Fm_main.Dgw_d.Rows(i).Cells(2).Value
                ' The remainder picks the group: blue 04, 08, 12 and 16 give 0 (A), 01, 05, 09 and
                ' 13 give 1 (B), and so on, matching the column headers and fz_th.
                j = Val(Bu) Mod 4
                ' The longest gap is stored when the group comes up again, and after the loop
                ' for a gap still running at the end.
                If whu(j) >= yl(j) Then yl(j) = whu(j)
                ' Marking the drawn group with KM lets the loop below reset it to 0 while every
                ' other gap grows by one. For example, whu = 2,0,1,3 and blue 06 (j = 2) gives
                ' 3,1,0,4.
                whu(j) = KM
                For m As Integer = 0 To whu.Length - 1
                    If whu(m) <> KM Then
                        whu(m) += 1
                    Else
                        whu(m) = 0
                    End If
                Next
                '上面的更新遗漏 
                '再确定什么时候才显示
                If x > (y - q) Then
                    z += 1
                    Dgw_v.Rows.Add(No, kj, Bu, fz_th(j))
                    For k As Integer = 0 To whu.Length - 1
                        ' A gap of 0 means the group was drawn in this issue, so its cell gets the
                        ' mark and its hit is counted. The other cells show their running gap.
                        If whu(k) = 0 Then
                            cl(k) += 1
                            Dgw_v.Rows(z - 1).Cells(k + 4).Value = "●"
                        Else
                            Dgw_v.Rows(z - 1).Cells(k + 4).Value = whu(k)
                        End If
                    Next
                End If
            End If
            If s Mod 100 = 0 Then
                c += 1
                Bar.Value = c
            End If
        Next
        ' Gaps still open after the last issue are folded into the longest gaps here.
        For j = 0 To whu.Length - 1
            If whu(j) >= yl(j) Then yl(j) = whu(j)
        Next
        ' This runs before the footer rows exist, so only data rows are scanned for marks.
        For i = 0 To Dgw_v.RowCount - 1
            For k As Integer = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(k).Value.ToString = "●" Then Dgw_v.Rows(i).Cells(k).Style.ForeColor = System.Drawing.Color.Blue
            Next
        Next
        ' Header clicks cannot re-sort this chart; the single sort below orders the data rows.
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Next
        ' The sort runs before the footer rows are added, so those rows stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending) '按期号排序
        ' The footer is a prompt row, a row of group letters over columns 4 to 7, then the count
        ' row and the longest-gap row.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        For i = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = fz_th(i - 4)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = System.Drawing.Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = System.Drawing.Color.Gainsboro
        Next
        ' z is the number of issues listed, and the per-group hit counts cl go to S_setDgwData
        ' with green styling.
        Dgw_v.Rows.Add("统计期", z, "", "次数→")
        S_setDgwData(Dgw_v, 4, 0, System.Drawing.Color.PaleGreen, System.Drawing.Color.Black, cl)
        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 4, 0, System.Drawing.Color.Khaki, System.Drawing.Color.Black, yl)
        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the last row scrolls the grid to the footer.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub S_zs_nc_h()
        Dgw_v.RowCount = 0        '显示的行数
        Dgw_v.ColumnCount = 0     'datadridview 的列数
        ' The header order must match the value order in Rows.Add below. Seven values are added
        ' per row, so the eighth column only carries the hint text in its header.
        Dim Cn_zd As String() = {"蓝球号码", "出现次数", "最大遗漏", "当前遗漏", "最大连出", _
                               "当前连出", "开出频率", "[提醒:可点表格列头排序]"}
        Dim i, j As Integer
        Dim z As Integer = 0
        Dim qi As Integer = 0
        Dim kl(7) As DataGridViewTextBoxColumn
        Dim cl() As Integer, yl() As Integer, scl() As Integer
        Dim syl() As Integer, scx() As Integer
        For i = 0 To kl.Length - 1
            kl(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(kl(i)) 'datagridview 添加新的列
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)      '频率列标头
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = System.Drawing.Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = System.Drawing.Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
        ' ColumnCount - 2 is the frequency column, shown in red.
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = System.Drawing.Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Bar.Value = 0
        Bar.Visible = True
        ' The + 1 keeps Maximum above zero and at least as large as the highest value z reaches,
        ' which is rows / 100 rounded down.
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '--------------------------------------------------------------------------------------------------------------
        ReDim cl(16) : ReDim yl(16) : ReDim scl(16) : ReDim syl(16) : ReDim scx(16)
        '相应的记录 出现次数 最大遗漏 当前遗漏 最大连出 当前连出
        '--------------------------------------------------------------------------------------------------------------
        For i = 0 To Fm_main.Dgw_d.RowCount - 1       '0--------控制 记录数
            ' qi counts every source row, including rows with an empty blue cell, and is the
            ' divisor of the frequency.
            qi += 1
            If Fm_main.Dgw_d.Rows(i).Cells(2).Value.ToString <> vbNullString Then
                ' tb flags the one number drawn in this issue; it is fresh for each row, so every
                ' other number counts as a miss.
                Dim tb(16) As Integer
                ' Val turns the blue cell into the number used directly as the array index.
                j = Val(Fm_main.Dgw_d.Rows(i).Cells(2).Value.ToString)    '有数据
                cl(j) += 1
                tb(j) = 1
                j = 1
                Do
                    If tb(j) = 1 Then ' 值为有记录时
                        ' A hit closes the running gap into the longest gap and grows the streak.
                        ' A miss closes the streak into the longest streak and grows the gap. A
                        ' gap or streak still running at the end is folded in after the loop.
                        If scl(j) >= yl(j) Then yl(j) = scl(j)
                        scl(j) = 0
                        syl(j) += 1
                    ElseIf tb(j) = 0 Then
                        If syl(j) >= scx(j) Then scx(j) = syl(j)
                        syl(j) = 0
                        scl(j) += 1
                    End If
                    j += 1
                Loop Until j = 17
            End If
            If qi Mod 100 = 0 Then
                z += 1
                Bar.Value = z
            End If
        Next          '0-----------控制记录数
        ' A gap or streak still open after the last row is folded into its maximum here.
        For j = 1 To 16
            If scl(j) >= yl(j) Then yl(j) = scl(j)
            If syl(j) >= scx(j) Then scx(j) = syl(j)
        Next
        '------------------------------------------------------------------------
        For i = 1 To 16
            Dim vr As String '显示值暂存
            Dim cw As String = ""
            ' Format with "00" rounds to a whole percent. For example, cl = 7 and qi = 120 gives
            ' 5.83, then "06", then " 6%"; anything under 0.5% gives "00" and is shown as "-".
            vr = Format((cl(i) / qi) * 100, "00")
            If vr = "00" Then
                cw = "-"
            Else
                ' Val drops the leading zero and PadLeft(2) puts a space back, so one-digit and
                ' two-digit percents line up.
                vr = Val(vr).ToString.PadLeft(2)
                cw = vr & "%"
            End If
            '整数部要 2位填充--“00”----注------.ToString("00#")----值<0.5 时会取为0(补足两位)
            '用上面的方法时是无法显示 "0.0%"的
            Dgw_v.Rows.Add(i.ToString("#00"), cl(i), yl(i), scl(i), scx(i), syl(i), cw)
        Next
        '-----------------------------------------------------------	
        Bar.Value = 0
        Bar.Visible = False
        ' Sixteen rows were just added, so the last row always exists here.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)  '定位到最底行处
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub S_zs_ncw_h()
        Dgw_v.RowCount = 0        '显示的行数
        Dgw_v.ColumnCount = 0     'datadridview 的列数
        ' The layout matches the blue-number view, but the rows are the last digits 0 to 9.
        Dim Cn_zd As String() = {"蓝球号尾", "出现次数", "最大遗漏", "当前遗漏", "最大连出", _
                               "当前连出", "开出频率", "[提醒:可点表格列头排序]"}
        Dim i, j, x, y As Integer
        Dim z As Integer = 0
        Dim qi As Integer = 0
        Dim kl(7) As DataGridViewTextBoxColumn
        Dim cl() As Integer, yl() As Integer, scl() As Integer
        Dim syl() As Integer, scx() As Integer
        For i = 0 To kl.Length - 1
            kl(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(kl(i)) 'datagridview 添加新的列
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)      '频率列标头
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = System.Drawing.Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = System.Drawing.Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = System.Drawing.Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '--------------------------------------------------------------------------------------------------------------
        ReDim cl(9) : ReDim yl(9) : ReDim scl(9) : ReDim syl(9) : ReDim scx(9)
        '相应的记录 出现次数 最大遗漏 当前遗漏 最大连出 当前连出
        '--------------------------------------------------------------------------------------------------------------
        For i = 0 To Fm_main.Dgw_d.RowCount - 1       '0--------控制 记录数
            qi += 1
            If Fm_main.Dgw_d.Rows(i).Cells(2).Value.ToString <> vbNullString Then
                Dim sB As String
                sB = Fm_main.Dgw_d.Rows(i).Cells(2).Value
                Dim tb(9) As Integer
                ' Mid reads the characters at positions 2, 5, 8 and so on, the second digit of
                ' each three-character slot. For "07" that is 7, and for "07 12" it is 7 and 2.
                x = sB.Length
                j = 2
                Do While j <= x
                    y = Val(Mid(sB, j, 1))
                    tb(y) = 1
                    j += 3
                Loop
                ' A digit that appears twice in one issue is still counted once, because tb holds
                ' only flags.
                For j = 0 To 9
                    If tb(j) = 1 Then cl(j) += 1
                Next
                j = 0
                Do
                    If tb(j) = 1 Then ' 值为有记录时
                        If scl(j) >= yl(j) Then yl(j) = scl(j)
                        scl(j) = 0
                        syl(j) += 1
                    ElseIf tb(j) = 0 Then
                        If syl(j) >= scx(j) Then scx(j) = syl(j)
                        syl(j) = 0
                        scl(j) += 1
                    End If
                    j += 1
                Loop Until j = 10
            End If
            If qi Mod 100 = 0 Then
                z += 1
                Bar.Value = z
            End If
        Next          '0-----------控制记录数
        For j = 0 To 9
            If scl(j) >= yl(j) Then yl(j) = scl(j)
            If syl(j) >= scx(j) Then scx(j) = syl(j)
        Next
        '------------------------------------------------------------------------
        For i = 0 To 9
            Dim vr As String '显示值暂存
            Dim cw As String = ""
            ' The frequency is counted and formatted as in the blue-number view; the digit itself
            ' is shown as a plain integer.
            vr = Format((cl(i) / qi) * 100, "00")
            If vr = "00" Then
                cw = "-"
            Else
                vr = Val(vr).ToString.PadLeft(2)
                cw = vr & "%"
            End If
            '整数部要 2位填充--“00”----注------.ToString("00#")----值<0.5 时会取为0(补足两位)
            '上面的方法时是无法显示 "0.0%"的
            Dgw_v.Rows.Add(i, cl(i), yl(i), scl(i), scx(i), syl(i), cw)
        Next
        '-----------------------------------------------------------	
        Bar.Value = 0
        Bar.Visible = False
        ' Ten rows were just added, so the last row always exists here.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)  '定位到最底行处
    End Sub
    '-----------------------------------------------------------------------------
    Private Sub S_TJ_fzu_h()
        Dgw_v.RowCount = 0        '显示的行数
        Dgw_v.ColumnCount = 0     'datadridview 的列数
        ' The layout matches the other summaries, with one row per remainder group.
        Dim Cn_zd As String() = {"蓝球分组", "出现次数", "最大遗漏", "当前遗漏", "最大连出", _
                               "当前连出", "开出频率", "[提醒:可点表格列头排序]"}
        Dim i, j, x As Integer
        Dim kl(7) As DataGridViewTextBoxColumn
        Dim cl() As Integer, yl() As Integer, scl() As Integer
        Dim syl() As Integer, scx() As Integer
        Dim z As Integer = 0
        Dim qi As Integer = 0
        For i = 0 To kl.Length - 1
            kl(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(kl(i)) 'datagridview 添加新的列
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)      '频率列标头
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = System.Drawing.Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = System.Drawing.Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = System.Drawing.Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        '--------------------------------------------------------
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '---------------------[ 针对赋值 ]-------------------------------------------------------------
        ReDim cl(3) : ReDim yl(3) : ReDim scl(3) : ReDim syl(3) : ReDim scx(3)
        '----------------------------------------------------------------------------------------------
        For i = 0 To Fm_main.Dgw_d.RowCount - 1       '0--------控制 记录数
            qi += 1
            If Fm_main.Dgw_d.Rows(i).Cells(2).Value.ToString <> vbNullString Then
                ' The group is the blue number's remainder by 4. For example, 14 gives 2, which is
                ' group C.
                x = Val(Fm_main.Dgw_d.Rows(i).Cells(2).Value.ToString) Mod 4
                Dim tb(3) As Integer
                tb(x) = 1    '有数据
                ' Exactly one group is flagged per issue, so each drawn issue adds one to a single
                ' cl entry and is a miss for the other three.
                For j = 0 To tb.Length - 1
                    If tb(j) = 1 Then cl(j) += 1
                Next
                j = 0
                Do
                    If tb(j) = 1 Then ' 值为有记录时
                        If scl(j) >= yl(j) Then yl(j) = scl(j)
                        scl(j) = 0
                        syl(j) += 1
                    ElseIf tb(j) = 0 Then
                        If syl(j) >= scx(j) Then scx(j) = syl(j)
                        syl(j) = 0
                        scl(j) += 1
                    End If
                    j += 1
                Loop Until j = 4
            End If
            If qi Mod 100 = 0 Then
                z += 1
                Bar.Value = z
            End If
        Next          '0-----------控制记录数
        For j = 0 To 3
            If scl(j) >= yl(j) Then yl(j) = scl(j)
            If syl(j) >= scx(j) Then scx(j) = syl(j)
        Next
        '------------------------------------------------------------------------
        Dim fz(3) As String
        ' Each label names the remainder its group stands for, in the same order as the array
        ' indexes.
        fz(0) = "A 组[/4=0]"
        fz(1) = "B 组[/4=1]"
        fz(2) = "C 组[/4=2]"
        fz(3) = "D 组[/4=3]"
        For i = 0 To 3
            Dim vr As String '显示值暂存
            Dim cw As String = ""
            ' The frequency is over all qi source rows, rounded to a whole percent; under 0.5% it
            ' is shown as "-".
            vr = Format((cl(i) / qi) * 100, "00")
            If vr = "00" Then
                cw = "-"
            Else
                vr = Val(vr).ToString.PadLeft(2)
                cw = vr & "%"
            End If
            '整数部要 2位填充--“00”----注------.ToString("00#")----值<0.5 时会取为0(补足两位)
            Dgw_v.Rows.Add(fz(i), cl(i), yl(i), scl(i), scx(i), syl(i), cw)
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' Four rows were just added, so the last row always exists here.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)  '定位到最底行处
    End Sub
    '----------------------------------------------------------------------------
End Class
