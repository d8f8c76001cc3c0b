' Builds three red-ball charts in the Dgw_v grid from rows of drawn numbers, each a string of
' two-digit numbers separated by one character. S_zs_jb marks the numbers in rows already held by
' Dgw_v with dots and adds a frequency row. S_zs_yl and S_zs_wei012yl clear Dgw_v and read each
' non-empty row of Dgw_d. For each number, or for each draw position and remainder mod 3, they
' track how many rows have passed since it was last drawn, and they add to the grid only the last
' rows chosen in Cmb_d_q. Both gap methods share the KM marker, and Bar advances once per 100 rows
' read; Option Compare Text makes string = and <> compare as text rather than binary.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marker written into a gap counter when its number or remainder is drawn in the current row.
    ''' The pass that follows turns every counter equal to KM into 0 and adds one to all others. KM
    ''' is -1, which no count reaches, so only the drawn counter is read as a hit.
    ''' </summary>
    Dim KM As Integer = -1

    ''' <summary>
    ''' Progress bar shown while a chart is built: each method sets Maximum to Int(rows / 100) + 1
    ''' and raises Value by one per 100 rows, so 250 rows give Maximum 3 and a final Value of 2,
    ''' then zeroes and hides it.
    ''' </summary>
    Friend WithEvents Bar As System.Windows.Forms.ToolStripProgressBar

    ''' <summary>
    ''' Turns the rows already in Dgw_v into a dot chart: it numbers columns 2 onward 01, 02, ...,
    ''' parses cell 1 of each existing row, puts a dot under each drawn number and counts
    ''' appearances; the summary rows are appended after the loop, so they are never parsed.
    ''' </summary>
    Private Sub S_zs_jb()
        S_addcolumn_zs(34)

        Dim i, j As Integer
        Dim t As Integer = 0
        Dim m As Integer = 0
        ' hmY(n) counts appearances of number n across all rows; valid numbers are 1 to 33, and a
        ' parsed value above 33 falls outside the array.
        Dim hmY(33) As Integer

        '加各种格式

        For i = 2 To Dgw_v.ColumnCount - 1
            ' Column i holds number i - 1, so column 2 is 01; because the count row reads hmY(i -
            ' 1), the grid can have at most 35 columns here.
            Dgw_v.Columns(i).HeaderText = (i - 1).ToString("#00")
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
        Next

        ' Dividers after columns 1, 12 and 23 split the numbers into 01-11, 12-22 and 23-33, and
        ' the middle band (columns 13-23) is shaded light blue.
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(12).DividerWidth = 1
        Dgw_v.Columns(23).DividerWidth = 1

        For i = 13 To 23
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        Me.Update()

        '加载数据
        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1
        Dim h As Integer
        Dim hm As String = ""

        For h = 0 To Dgw_v.RowCount - 1
            '进度条
            t = t + 1
            ' Cell 1 holds the drawn numbers; a row whose cell 1 value is Nothing makes ToString
            ' throw.
            hm = Dgw_v.Rows(h).Cells(1).Value.ToString

            ' Created again on each row, so numbers from the previous row do not carry over; slots
            ' 1 to 6 hold up to six numbers, and a seventh would exceed the array.
            Dim bhm(6) As Integer '为号码数列（0号不用，1-6进数组）
            '变浮点
            Dim ind As Integer = 0
            ' Numbers start at every third character: for "03 11 17", j takes 1, 4 and 7, Mid
            ' returns "03", "11" and "17", and Val turns them into 3, 11 and 17.
            For j = 1 To Len(hm) Step 3
                Dim hmErYWei As Integer = Val(Mid(hm, j, 2))
                ind = ind + 1
                bhm(ind) = hmErYWei
                hmY(hmErYWei) = hmY(hmErYWei) + 1
            Next
            '变码改为打勾号
            For j = 1 To 33
                ' A number gets a dot if any of the six slots equals it; unused slots stay 0 and
                ' match no number from 1 to 33.
                For k As Integer = 1 To 6
                    If bhm(k) = j Then
                        Dgw_v.Rows(h).Cells(j + 1).Value = "●"
                    End If
                Next
            Next
            '前台显示进度条
            If t Mod 100 = 0 Then
                m = m + 1
                Bar.Value = m
            End If
        Next
        '加分析
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期", t)

        '加开奖号序列及统计数字
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 1).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "次数")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = hmY(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        ' Selecting a cell in the last row scrolls the grid down to the summary rows.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        Bar.Value = 0 : Bar.Visible = False
    End Sub


    ''' <summary>
    ''' Rebuilds Dgw_v as a gap chart for numbers 01-33 from Dgw_d. A shown cell holds the rows
    ''' since that number was last drawn, a red dot when it is drawn in that row, or a hollow circle
    ''' when the gap exceeds 154. Gaps run over the whole history, but only the last DqSjMax
    ''' non-empty rows reach the grid, so appearance counts cover just those rows while the maximum
    ''' gap covers all of them.
    ''' </summary>
    Private Sub S_zs_yl()
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j As Integer
        ' 35 columns: column 0 takes Dgw_d cell 0, column 1 the drawn-number string, and columns
        ' 2-34 the numbers 01-33.
        Dim Dgw_c(34) As DataGridViewTextBoxColumn

        For i = 0 To Dgw_c.Length - 1 '加列
            Dgw_c(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dgw_c(i))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Me.Update()

        For i = 2 To Dgw_v.ColumnCount - 1 '加号头
            Dgw_v.Columns(i).HeaderText = (i - 1).ToString("#00")
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(12).DividerWidth = 1
        Dgw_v.Columns(23).DividerWidth = 1

        For i = 13 To 23
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        '－－－－－－－－－－－以下开始跟上部分的加号头不一样－－－－－－－－－－－－－
        Dim hmY(33) As Integer
        ' hmYMax keeps the longest gap seen per number; hmYYL is the current gap, or KM for a
        ' number drawn in the row being processed.
        Dim hmYMax(33) As Integer
        Dim hmYYL(33) As Integer

        ' Current gaps start from these preset values rather than zero, so early displayed gaps
        ' and the maxima include them; number 02 starts at 13 and shows 14 after a first row that
        ' misses it.
        hmYYL(1) = 0
        hmYYL(2) = 13
        hmYYL(3) = 2
        hmYYL(4) = 2
        hmYYL(5) = 9
        hmYYL(6) = 1
        hmYYL(7) = 0
        hmYYL(8) = 1
        hmYYL(9) = 8
        hmYYL(10) = 3
        hmYYL(11) = 9
        hmYYL(12) = 0
        hmYYL(13) = 13
        hmYYL(14) = 0
        hmYYL(15) = 6
        hmYYL(16) = 3
        hmYYL(17) = 0
        hmYYL(18) = 0
        hmYYL(19) = 2
        hmYYL(20) = 1
        hmYYL(21) = 1
        hmYYL(22) = 5
        hmYYL(23) = 11
        hmYYL(24) = 12
        hmYYL(25) = 0
        hmYYL(26) = 9
        hmYYL(27) = 0
        hmYYL(28) = 2
        hmYYL(29) = 0
        hmYYL(30) = 3
        hmYYL(31) = 13
        hmYYL(32) = 0
        hmYYL(33) = 8
        '－－－－－－－－－－－以上是因为测试恩乘上时，后台数据会降

        i = 0
        Dim DqSjMax As Integer
        Dim SjMax As Integer = 0
        Dim m As Integer = 0
        '确定存档期（后部分）
        For j = 0 To Dgw_d.RowCount - 1
            ' Counts non-empty rows of Dgw_d into i; under VB string rules an empty string equals
            ' Nothing, so blank cells are not counted, and i is the total the display window is
            ' measured against.
            If Dgw_d.Rows(j).Cells(1).Value.ToString <> Nothing Then i = i + 1
        Next
        ' Window size: a blank or dashed selection gives 50 rows and the all option gives every
        ' counted row; anything else goes through Val, which returns 0 for non-numeric text and so
        ' shows no rows.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            DqSjMax = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            DqSjMax = i
        Else
            DqSjMax = Val(Cmb_d_q.Text)
        End If


        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim h, k, t As Integer
        Dim hm As String = ""
        Dim xrq As String = ""
        For h = 0 To Dgw_d.RowCount - 1
            '循环接行
            hm = "" : xrq = ""
            t = t + 1
            ' Only non-empty rows advance k and the gaps; t counts every row and drives only the
            ' progress bar.
            If Dgw_d.Rows(h).Cells(1).Value.ToString <> Nothing Then '网在存档后加载是要行空（不用而已）
                k = k + 1
                hm = Dgw_d.Rows(h).Cells(0).Value
                xrq = Dgw_d.Rows(h).Cells(1).Value
                '变浮点
                Dim hmErYWei As Integer = 0
                For j = 1 To Len(xrq) Step 3
                    hmErYWei = Val(Mid(xrq, j, 2))
                    ' The finished gap is checked before KM overwrites it. A gap still open after
                    ' the last row is taken after the loop.
                    If hmYYL(hmErYWei) >= hmYMax(hmErYWei) Then hmYMax(hmErYWei) = hmYYL(hmErYWei)
                    ' A number repeated within one row finds KM (-1) on its second pass, which
                    ' never beats a maximum of 0 or more.
                    hmYYL(hmErYWei) = KM
                Next
                '开关判断（计习）
                For j = 1 To 33
                    ' Drawn counters go from KM to 0, and all others grow by one: number 05 at 9
                    ' becomes 10 after a row without it, and if the next row draws it, 10 enters
                    ' hmYMax and the counter becomes 0.
                    If hmYYL(j) <> KM Then hmYYL(j) = hmYYL(j) + 1 Else hmYYL(j) = 0
                Next
                '只加DqSjMax期并前台赋颜色(3)
                '开奖:前台显示

                If k > (i - DqSjMax) Then
                    ' Only the last DqSjMax non-empty rows are shown: with i = 300 and DqSjMax =
                    ' 50, rows with k from 251 to 300 pass, and a window of i or more shows them
                    ' all.
                    SjMax = SjMax + 1

                    ' SjMax - 1 is the index of the row just added, because Dgw_v was emptied at
                    ' the start and rows are only appended here until the sort.
                    Dgw_v.Rows.Add(hm, xrq)

                    For j = 1 To 33 '赋值予单无色
                        ' A gap of 0 after the update pass means a draw in this row, so hmY counts
                        ' hits in shown rows only.
                        If hmYYL(j) = 0 Then '开奖 ?
                            hmY(j) = hmY(j) + 1
                            Dgw_v.Rows(SjMax - 1).Cells(j + 1).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(j + 1).Style.ForeColor = Color.Red
                        ElseIf hmYYL(j) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(j + 1).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(j + 1).Value = hmYYL(j)
                        End If

                    Next
                End If

            End If

            '进度条
            If t Mod 100 = 0 Then
                m = m + 1
                Bar.Value = m
            End If
        Next

        For j = 1 To 33 '最后仍在遗漏的也计入历史最大遗漏
            If hmYYL(j) >= hmYMax(j) Then hmYMax(j) = hmYYL(j)
        Next
        For j = 0 To hmYMax.Length - 1 '删0
            ' A maximum above 154 is shown as 0, using the same cutoff as the hollow-circle cells;
            ' the loop also covers the unused index 0.
            If hmYMax(j) > 154 Then hmYMax(j) = 0
        Next

        '加分析
        For j = 0 To Dgw_v.ColumnCount - 1
            ' NotSortable only stops header-click sorting; the Sort call below still orders the
            ' data rows by column 0 before any summary row exists, so the summary rows stay at the
            ' bottom.
            Dgw_v.Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending) '升序排列

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' This row carries the number of shown rows and, in columns 2-34, the labels 01-33.
        Dgw_v.Rows.Add("统计期", SjMax)
        '加开奖号
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 1).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add(" ", "次数→")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = hmY(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 2 To Dgw_v.ColumnCount - 1
            ' hmYMax covers the full Dgw_d history, not just the shown window.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = hmYMax(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Bar.Value = 0 : Bar.Visible = False
        ' Selecting a cell in the last row scrolls the grid down to the summary rows.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub

    ''' <summary>
    ''' Rebuilds Dgw_v as a gap chart by draw position and remainder mod 3. Each of up to six
    ''' numbers in a row is reduced with Mod 3, and position p (0-5) has three counters for
    ''' remainders 0, 1 and 2, shown in columns 2 + 3p to 4 + 3p. Gap tracking, the Cmb_d_q window
    ''' and the summary rows match S_zs_yl, but counters start at zero and maxima are shown without
    ''' the 154 cutoff.
    ''' </summary>
    Private Sub S_zs_wei012yl()
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j As Integer
        ' 20 columns: columns 0 and 1 as in S_zs_yl, then six groups of three for positions 1 to
        ' 6.
        Dim Dgw_c(19) As DataGridViewTextBoxColumn

        For i = 0 To Dgw_c.Length - 1 '加列
            Dgw_c(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dgw_c(i))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        For i = 2 To 4 '加号头
            ' Each group's three columns are headed 0, 1 and 2 for the remainder; adding 3 to the
            ' column index moves to the next position's group.
            Dgw_v.Columns(i).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 3).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 6).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 9).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 12).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 15).HeaderText = (i - 2).ToString
        Next

        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        ' Shades the second, fourth and sixth groups (columns 5-7, 11-13 and 17-19).
        For i = 5 To 7
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 6).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 12).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        ' Dividers at columns 1, 4, 7, 10, 13, 16 and 19 close off each group.
        For i = 1 To Dgw_v.ColumnCount - 1 Step 3
            Dgw_v.Columns(i).DividerWidth = 1
        Next

        '－－－－－－－－－－－以下开始跟上部分的加号头不一样－－－－－－－－－－－－－
        Dim hmYWei0Qu0(2) As Integer '遗漏中
        ' hmYWei0Qu0 through hmYWei1Qu2 serve positions 1 to 6 in that order, each indexed by
        ' remainder 0-2; the YL and CS sets below follow the same order.
        Dim hmYWei0Qu1(2) As Integer
        Dim hmYWei0Qu2(2) As Integer
        Dim hmYWei1Qu0(2) As Integer
        Dim hmYWei1Qu1(2) As Integer
        Dim hmYWei1Qu2(2) As Integer

        Dim hmYWei0Qu0YL(2) As Integer '历史最大遗漏
        Dim hmYWei0Qu1YL(2) As Integer
        Dim hmYWei0Qu2YL(2) As Integer
        Dim hmYWei1Qu0YL(2) As Integer
        Dim hmYWei1Qu1YL(2) As Integer
        Dim hmYWei1Qu2YL(2) As Integer

        Dim hmYWei0Qu0CS(2) As Integer '开奖次数
        Dim hmYWei0Qu1CS(2) As Integer
        Dim hmYWei0Qu2CS(2) As Integer
        Dim hmYWei1Qu0CS(2) As Integer
        Dim hmYWei1Qu1CS(2) As Integer
        Dim hmYWei1Qu2CS(2) As Integer

        '－－－－－－－－－－－以上是因为测试恩乘上时，后台数据会降


        '确定存档期（后部分）
        i = 0
        ' Here t counts only non-empty rows and sets the display window, while m counts every row
        ' for the progress bar.
        Dim t As Integer = 0
        Dim SjMax As Integer = 0
        Dim k As Integer = 0
        For j = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(j).Cells(1).Value.ToString <> Nothing Then i = i + 1
        Next
        Dim DqSjMax As Integer

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            DqSjMax = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            DqSjMax = i
        Else
            DqSjMax = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim h, m, z As Integer
        Dim hm As String = ""
        Dim xrq As String = ""

        Dim hmErYWeiArray() As Integer

        For h = 0 To Dgw_d.RowCount - 1
            '循环接行
            hm = "" : xrq = ""
            m = m + 1 '为进度条赋值
            ' ReDim gives a zero-filled array for each row, so in a row with fewer than six
            ' numbers the remaining positions record remainder 0.
            ReDim hmErYWeiArray(5) '为每个号码定位数组（0-5）
            k = 0 '+1赋值（1-6）
            If Dgw_d.Rows(h).Cells(1).Value.ToString <> Nothing Then '网在存档后加载是要行空（不用而已）
                t = t + 1
                hm = Dgw_d.Rows(h).Cells(0).Value
                xrq = Dgw_d.Rows(h).Cells(1).Value
                '变浮点
                For j = 1 To Len(xrq) Step 3
                    k = k + 1 '为定位数组赋值
                    ' For "04 17 ...", position 0 gets 4 Mod 3 = 1 and position 1 gets 17 Mod 3 =
                    ' 2; a seventh number would exceed the array.
                    hmErYWeiArray(k - 1) = Val(Mid(xrq, j, 2)) Mod 3 '取余0,1,2，赋值给定位数组0-5
                Next
                'hmYWei0Qu0YL "为号码的历史余数－－－

                If hmYWei0Qu0(hmErYWeiArray(0)) >= hmYWei0Qu0YL(hmErYWeiArray(0)) Then hmYWei0Qu0YL(hmErYWeiArray(0)) = hmYWei0Qu0(hmErYWeiArray(0))
                If hmYWei0Qu1(hmErYWeiArray(1)) >= hmYWei0Qu1YL(hmErYWeiArray(1)) Then hmYWei0Qu1YL(hmErYWeiArray(1)) = hmYWei0Qu1(hmErYWeiArray(1))
                If hmYWei0Qu2(hmErYWeiArray(2)) >= hmYWei0Qu2YL(hmErYWeiArray(2)) Then hmYWei0Qu2YL(hmErYWeiArray(2)) = hmYWei0Qu2(hmErYWeiArray(2))
                If hmYWei1Qu0(hmErYWeiArray(3)) >= hmYWei1Qu0YL(hmErYWeiArray(3)) Then hmYWei1Qu0YL(hmErYWeiArray(3)) = hmYWei1Qu0(hmErYWeiArray(3))
                If hmYWei1Qu1(hmErYWeiArray(4)) >= hmYWei1Qu1YL(hmErYWeiArray(4)) Then hmYWei1Qu1YL(hmErYWeiArray(4)) = hmYWei1Qu1(hmErYWeiArray(4))
                If hmYWei1Qu2(hmErYWeiArray(5)) >= hmYWei1Qu2YL(hmErYWeiArray(5)) Then hmYWei1Qu2YL(hmErYWeiArray(5)) = hmYWei1Qu2(hmErYWeiArray(5))

                ' Each position has its own arrays, so exactly one counter per position is marked
                ' in each row; the maximum checks above must run first because KM overwrites the
                ' finished gap.
                hmYWei0Qu0(hmErYWeiArray(0)) = KM : hmYWei0Qu1(hmErYWeiArray(1)) = KM : hmYWei0Qu2(hmErYWeiArray(2)) = KM
                hmYWei1Qu0(hmErYWeiArray(3)) = KM : hmYWei1Qu1(hmErYWeiArray(4)) = KM : hmYWei1Qu2(hmErYWeiArray(5)) = KM

                '(全部单独另开)
                For k = 0 To 2 'k为起，记录完归0重遗漏

                    ' k is reused here as the remainder after serving as the parse counter, and it
                    ' is reset to 0 at the next row.
                    If hmYWei0Qu0(k) <> KM Then hmYWei0Qu0(k) = hmYWei0Qu0(k) + 1 Else hmYWei0Qu0(k) = 0
                    If hmYWei0Qu1(k) <> KM Then hmYWei0Qu1(k) = hmYWei0Qu1(k) + 1 Else hmYWei0Qu1(k) = 0
                    If hmYWei0Qu2(k) <> KM Then hmYWei0Qu2(k) = hmYWei0Qu2(k) + 1 Else hmYWei0Qu2(k) = 0

                    If hmYWei1Qu0(k) <> KM Then hmYWei1Qu0(k) = hmYWei1Qu0(k) + 1 Else hmYWei1Qu0(k) = 0
                    If hmYWei1Qu1(k) <> KM Then hmYWei1Qu1(k) = hmYWei1Qu1(k) + 1 Else hmYWei1Qu1(k) = 0
                    If hmYWei1Qu2(k) <> KM Then hmYWei1Qu2(k) = hmYWei1Qu2(k) + 1 Else hmYWei1Qu2(k) = 0


                Next
                '开奖:前台显示
                If t > (i - DqSjMax) Then
                    ' Same window as S_zs_yl, measured with t, the count of non-empty rows read so
                    ' far.
                    SjMax = SjMax + 1

                    Dgw_v.Rows.Add(hm, xrq)

                    For k = 0 To 2 '赋值予单无色

                        '以下时第一个

                        If hmYWei0Qu0(k) = 0 Then
                            '开奖 ?
                            hmYWei0Qu0CS(k) = hmYWei0Qu0CS(k) + 1
                            ' Remainder k of position 1 goes to column k + 2; each later position
                            ' adds 3 (k + 5 through k + 17), and each position's dot has its own
                            ' colour.
                            Dgw_v.Rows(SjMax - 1).Cells(k + 2).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(k + 2).Style.ForeColor = Color.SeaGreen
                        ElseIf hmYWei0Qu0(k) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(k + 2).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(k + 2).Value = hmYWei0Qu0(k)
                        End If
                        '以下时第二个
                        If hmYWei0Qu1(k) = 0 Then
                            '开奖 ?
                            hmYWei0Qu1CS(k) = hmYWei0Qu1CS(k) + 1
                            Dgw_v.Rows(SjMax - 1).Cells(k + 5).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(k + 5).Style.ForeColor = Color.Red
                        ElseIf hmYWei0Qu1(k) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(k + 5).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(k + 5).Value = hmYWei0Qu1(k)
                        End If

                        '以下时第三~~~个

                        If hmYWei0Qu2(k) = 0 Then
                            '开奖 ?
                            hmYWei0Qu2CS(k) = hmYWei0Qu2CS(k) + 1
                            Dgw_v.Rows(SjMax - 1).Cells(k + 8).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(k + 8).Style.ForeColor = Color.Blue
                        ElseIf hmYWei0Qu2(k) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(k + 8).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(k + 8).Value = hmYWei0Qu2(k)
                        End If

                        '以下时第四~~~个

                        If hmYWei1Qu0(k) = 0 Then
                            '开奖 ?
                            hmYWei1Qu0CS(k) = hmYWei1Qu0CS(k) + 1
                            Dgw_v.Rows(SjMax - 1).Cells(k + 11).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(k + 11).Style.ForeColor = Color.DarkGoldenrod
                        ElseIf hmYWei1Qu0(k) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(k + 11).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(k + 11).Value = hmYWei1Qu0(k)
                        End If

                        '以下时第五个

                        If hmYWei1Qu1(k) = 0 Then
                            '开奖 ?
                            hmYWei1Qu1CS(k) = hmYWei1Qu1CS(k) + 1
                            Dgw_v.Rows(SjMax - 1).Cells(k + 14).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(k + 14).Style.ForeColor = Color.Black
                        ElseIf hmYWei1Qu1(k) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(k + 14).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(k + 14).Value = hmYWei1Qu1(k)
                        End If

                        '以下时第六个

                        If hmYWei1Qu2(k) = 0 Then
                            '开奖 ?
                            hmYWei1Qu2CS(k) = hmYWei1Qu2CS(k) + 1
                            Dgw_v.Rows(SjMax - 1).Cells(k + 17).Value = "●"
                            Dgw_v.Rows(SjMax - 1).Cells(k + 17).Style.ForeColor = Color.BlueViolet
                        ElseIf hmYWei1Qu2(k) > 154 Then
                            Dgw_v.Rows(SjMax - 1).Cells(k + 17).Value = "○"
                        Else
                            Dgw_v.Rows(SjMax - 1).Cells(k + 17).Value = hmYWei1Qu2(k)
                        End If

                    Next
                End If

            End If
            ' m counts every row, so the bar moves once per 100 rows of Dgw_d, empty or not.
            If m Mod 100 = 0 Then
                z = z + 1
                Bar.Value = z
            End If

        Next
        For k = 0 To 2 '最后仍在遗漏的也计入历史最大遗漏
            If hmYWei0Qu0(k) >= hmYWei0Qu0YL(k) Then hmYWei0Qu0YL(k) = hmYWei0Qu0(k)
            If hmYWei0Qu1(k) >= hmYWei0Qu1YL(k) Then hmYWei0Qu1YL(k) = hmYWei0Qu1(k)
            If hmYWei0Qu2(k) >= hmYWei0Qu2YL(k) Then hmYWei0Qu2YL(k) = hmYWei0Qu2(k)
            If hmYWei1Qu0(k) >= hmYWei1Qu0YL(k) Then hmYWei1Qu0YL(k) = hmYWei1Qu0(k)
            If hmYWei1Qu1(k) >= hmYWei1Qu1YL(k) Then hmYWei1Qu1YL(k) = hmYWei1Qu1(k)
            If hmYWei1Qu2(k) >= hmYWei1Qu2YL(k) Then hmYWei1Qu2YL(k) = hmYWei1Qu2(k)
        Next

        For i = 0 To Dgw_v.ColumnCount - 1 '加分析
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorts only the data rows by column 0 before the summary rows are appended, so the
        ' summary rows stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending) '升序排列

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期", SjMax)
        '加开奖号
        For i = 2 To 4
            ' The label row repeats 0, 1 and 2 in each position group.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = (i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 6).Value = (i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 9).Value = (i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 12).Value = (i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 15).Value = (i - 2).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add(" ", "次数→")
        For i = 2 To 4
            ' Appearance counts cover shown rows only and are written as strings.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = hmYWei0Qu0CS(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = hmYWei0Qu1CS(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 6).Value = hmYWei0Qu2CS(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 9).Value = hmYWei1Qu0CS(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 12).Value = hmYWei1Qu1CS(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 15).Value = hmYWei1Qu2CS(i - 2).ToString
        Next


        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        For i = 2 To 4 '遗漏日
            ' Maxima cover the whole Dgw_d history, open gaps included, with no cutoff.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = hmYWei0Qu0YL(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = hmYWei0Qu1YL(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 6).Value = hmYWei0Qu2YL(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 9).Value = hmYWei1Qu0YL(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 12).Value = hmYWei1Qu1YL(i - 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 15).Value = hmYWei1Qu2YL(i - 2).ToString
        Next


        Bar.Value = 0 : Bar.Visible = False
        ' Selecting a cell in the last row scrolls the grid down to the summary rows.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub


End Class
