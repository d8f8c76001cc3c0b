' Builds three trend tables in the shared grid Dgw_v, one each for the AC value (AC值), the 边距
' value and the 散度 value of each draw's red-ball string read from Dgw_d, with each value computed
' by a KFun function. Every method follows the same path: rebuild the columns, size the display
' window from Cmb_d_q, walk every draw in Dgw_d order while updating a per-value gap counter and
' longest-gap record, add a row for each draw inside the window, then sort and append footer rows
' with hit counts and longest gaps. Gap state lives in local arrays created anew on each call, so
' the methods share only Dgw_v and the progress bar Bar. Option Compare Text makes the string
' tests against the combo text and against empty cells use text comparison.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    Private Sub S_zs_ac()
        '统计连续AC次数
        Dim i, j As Integer
        ' Fourteen columns: period, draw string, AC value, then one column for each AC slot 0 to
        ' 10 at column slot+3, matching the eleven-slot arrays below.
        Dim Col(13) As DataGridViewTextBoxColumn

        ' All three methods rebuild Dgw_v from nothing, so rows and columns are cleared first and
        ' nothing from an earlier table's layout remains.
        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(Col(i))
        Next
        ''调整列宽
        Me.Dgw_v.Columns(0).Width = 55
        Me.Dgw_v.Columns(1).Width = 120
        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        '设置单元格样式和格线间隔
        Me.Dgw_v.Columns(0).DividerWidth = 1
        Me.Dgw_v.Columns(1).DividerWidth = 1
        ''开奖号背景色
        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "红球开奖"
        ' Repaints the form so the new headers appear before the long loop below runs.
        Me.Update()

        Me.Dgw_v.Columns(2).DividerWidth = 1
        Me.Dgw_v.Columns(2).HeaderText = "AC值"
        Me.Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Me.Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For i = 3 To Me.Dgw_v.ColumnCount - 1
            ' Column 3 is headed 0, so column k shows slot k-3; the per-draw loop writes slot j to
            ' cell j+3.
            Me.Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Me.Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        '生成临时数组
        Dim zq_count As Integer = 0   '全部期数
        Dim Td_count As Integer = 0   '实际统计期数
        Dim ks_wei, tend_n As Integer '计算统计值变量
        Dim QiHaoCount As Integer = 0  '期号计数
        Dim Bar_x As Integer = 0
        Dim Ac As Integer

        ' Counts draws whose red-ball cell is non-empty; comparing a string with Nothing treats
        ' Nothing as the empty string, so blank rows are skipped here and in the main loop. Cell 1
        ' must hold a value, because ToString is called on it.
        For i = 0 To Me.Dgw_d.RowCount - 1
            If Not Me.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then zq_count += 1
        Next
        '确定实际统计期数
        If Me.Cmb_d_q.Text = Nothing Or Me.Cmb_d_q.Text = "-----" Then
            ks_wei = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            ks_wei = zq_count
        Else : ks_wei = Val(Me.Cmb_d_q.Text)
        End If

        Me.Bar.Value = 0
        Me.Bar.Visible = True
        ' The bar advances once per 100 rows, so this maximum is never exceeded; for example, 250
        ' rows give a maximum of 3 and the bar reaches 2.
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1

        ' Eleven zeroed slots each: tend_x0 holds the longest gap seen, tend_i the current gap
        ' since the value last appeared, and tend_c the hits inside the display window.
        Dim tend_x0(10), tend_i(10), tend_c(10) As Integer


        '遗漏赋初始值
        tend_i(0) = 99
        tend_i(1) = 99
        tend_i(2) = 99
        tend_i(3) = 12
        tend_i(4) = 17
        tend_i(5) = 0
        tend_i(6) = 1
        tend_i(7) = 5
        tend_i(8) = 0
        tend_i(9) = 3
        tend_i(10) = 9

        For i = 0 To Me.Dgw_d.RowCount - 1
            Ac = 0
            QiHaoCount += 1
            If Not Me.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                Td_count += 1
                Dim sh_qihao As String = CStr(Me.Dgw_d.Rows(i).Cells(0).Value)
                Dim Sh_str As String = CStr(Me.Dgw_d.Rows(i).Cells(1).Value)
                ' Ac indexes the eleven-slot arrays, so F_AC must return 0 to 10 here, or the
                ' indexing throws.
                Ac = KFun.F_AC(Sh_str, 1, 6)


                ' The running gap is saved as a record before it is overwritten. Records cover
                ' every draw, not just the shown window, and a gap still open after the last draw
                ' is recorded after the loop.
                If tend_i(Ac) >= tend_x0(Ac) Then
                    tend_x0(Ac) = tend_i(Ac)
                End If
                ' Marking the hit slot with KM lets the next loop reset it to 0 while every other
                ' slot grows by one. Example: on a first draw with Ac 4, the seed 17 becomes slot
                ' 4's record, slot 4 drops to 0, and slot 3 goes from 12 to 13.
                tend_i(Ac) = KM

                For j = 0 To tend_i.Length - 1
                    If tend_i(j) <> KM Then tend_i(j) = tend_i(j) + 1 Else tend_i(j) = 0
                Next
                ' Only the last ks_wei non-empty draws are shown: with 200 draws and a window of
                ' 50, rows appear for Td_count 151 to 200. A window larger than the draw count
                ' shows every draw.
                If Td_count > (zq_count - ks_wei) Then
                    tend_n += 1
                    Me.Dgw_v.Rows.Add(New Object() {sh_qihao, Sh_str, Ac})
                    For j = 0 To tend_i.Length - 1
                        ' A hit shows a red "●" and counts toward tend_c; a gap above 154 shows
                        ' "○"; any other gap shows its number.
                        If tend_i(j) = 0 Then
                            tend_c(j) = tend_c(j) + 1
                            ' tend_n - 1 is the row just added, because rows were cleared at the
                            ' start and footer rows are added only after the loop.
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Value = "●"
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Style.ForeColor = Color.Red
                        ElseIf tend_i(j) > 154 Then
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Value = "○"
                        Else
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Value = tend_i(j)
                        End If
                    Next
                    '加入数值
                End If
            End If
            ' QiHaoCount counts blank rows too, so the bar tracks rows scanned, not draws.
            If QiHaoCount Mod 100 = 0 Then
                Bar_x += 1
                Me.Bar.Value = Bar_x
            End If
        Next
        For j = 0 To tend_i.Length - 1 '未断的遗漏
            If tend_i(j) >= tend_x0(j) Then tend_x0(j) = tend_i(j)
        Next
        '修改遗漏数据

        For i = 0 To tend_x0.Length - 1
            ' Records above 154 appear as 0 in the footer, just as the grid shows "○" instead of
            ' gaps past that bound.
            If tend_x0(i) > 154 Then
                tend_x0(i) = 0
            End If
        Next
        Me.Bar.Value = 0
        Me.Bar.Visible = False
        '禁用列排序
        For i = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            ' Only this table centers its cells; the other two methods keep the default alignment.
            Me.Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorts the draw rows by period text before the footer rows are added, so the four footer
        ' rows stay at the bottom; the order compares strings, not numbers.
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' Four footer rows follow: a label row, a blank row, the window size with hit counts, and
        ' the longest gaps. S_setDgwData is called after each Rows.Add with column 3, a colour
        ' pair and that row's array: none, tend_c or tend_x0.
        Me.Dgw_v.Rows.Add(New Object() {"开奖期", "【点击可模拟】"})
        Me.Dgw_v.Rows.Add()
        S_setDgwData(Me.Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)
        Me.Dgw_v.Rows.Add(New Object() {"统计期", tend_n, "次数→"})
        S_setDgwData(Me.Dgw_v, 3, 0, Color.PaleGreen, Color.Black, tend_c)
        Me.Dgw_v.Rows.Add(New Object() {"", "历史最大遗漏"})
        S_setDgwData(Me.Dgw_v, 3, 0, Color.Khaki, Color.Black, tend_x0)
        ' Leaves the current cell on the last footer row.
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub
    Private Sub S_zs_bju()
        '统计边距数
        Dim i, j As Integer
        ' Thirty-one columns: period, draw string, 边距 value, then 28 columns for slots 0 to 27 at
        ' column slot+3.
        Dim Col(30) As DataGridViewTextBoxColumn

        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(Col(i))
        Next

        ''调整列宽
        Me.Dgw_v.Columns(0).Width = 55
        Me.Dgw_v.Columns(1).Width = 120
        Me.Dgw_v.Columns(2).Width = 45
        '设置单元格样式和格线间隔
        Me.Dgw_v.Columns(0).DividerWidth = 1
        Me.Dgw_v.Columns(1).DividerWidth = 1
        Me.Dgw_v.Columns(2).DividerWidth = 1
        ''开奖号背景色
        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "红球开奖"
        Me.Dgw_v.Columns(2).HeaderText = "边距"
        Me.Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Me.Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For i = 3 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Me.Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        '生成临时数组
        Dim zq_count As Integer = 0   '全部期数
        Dim Td_count As Integer = 0   '实际统计期数
        Dim ks_wei, tend_n As Integer '计算统计值变量
        Dim QiHaoCount As Integer = 0  '期号计数
        Dim Bar_x As Integer = 0
        Dim bj As Integer
        For i = 0 To Me.Dgw_d.RowCount - 1
            If Not Me.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then zq_count += 1
        Next
        '确定实际统计期数
        If Me.Cmb_d_q.Text = Nothing Or Me.Cmb_d_q.Text = "-----" Then
            ks_wei = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            ks_wei = zq_count
        Else : ks_wei = Val(Me.Cmb_d_q.Text)
        End If

        Me.Bar.Value = 0
        Me.Bar.Visible = True
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1

        ' Twenty-eight slots, indexed 0 to 27, with the same roles as in the AC table: longest
        ' gap, current gap and hits in the window.
        Dim tend_x0(27), tend_i(27), tend_c(27) As Integer


        '遗漏赋初始值
        tend_i(0) = 18 : tend_i(1) = 54 : tend_i(2) = 8 : tend_i(3) = 13 : tend_i(4) = 5 : tend_i(5) = 21 : tend_i(6) = 6 : tend_i(7) = 0 '0-7
        tend_i(8) = 0 : tend_i(9) = 11 : tend_i(10) = 39 : tend_i(11) = 29 : tend_i(12) = 28 : tend_i(13) = 1 : tend_i(14) = 51 : tend_i(15) = 12 '8-15
        tend_i(16) = 4 : tend_i(17) = 35 : tend_i(18) = 27 : tend_i(19) = 17 : tend_i(20) = 50 '16-20
        tend_i(21) = 99 : tend_i(22) = 99 : tend_i(23) = 99 : tend_i(24) = 99 : tend_i(25) = 99 : tend_i(26) = 99 : tend_i(27) = 99

        For i = 0 To Me.Dgw_d.RowCount - 1
            bj = 0
            QiHaoCount += 1
            If Not Me.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                Td_count += 1
                Dim sh_qihao As String = CStr(Me.Dgw_d.Rows(i).Cells(0).Value)
                Dim Sh_str As String = CStr(Me.Dgw_d.Rows(i).Cells(1).Value)
                ' bj indexes the 28-slot arrays, so F_bju must return 0 to 27.
                bj = KFun.F_bju(Sh_str, 2)
                If tend_i(bj) >= tend_x0(bj) Then
                    tend_x0(bj) = tend_i(bj)
                End If
                ' Same marking as in the AC table: the hit slot resets to 0 in the loop below and
                ' every other slot ages by one.
                tend_i(bj) = KM

                For j = 0 To tend_i.Length - 1
                    If tend_i(j) <> KM Then tend_i(j) = tend_i(j) + 1 Else tend_i(j) = 0
                Next
                ' The window test matches the AC table: only the last ks_wei non-empty draws get a
                ' row, and tend_n tracks their row index.
                If Td_count > (zq_count - ks_wei) Then
                    tend_n += 1
                    Me.Dgw_v.Rows.Add(New Object() {sh_qihao, Sh_str, bj})
                    For j = 0 To tend_i.Length - 1
                        If tend_i(j) = 0 Then
                            tend_c(j) = tend_c(j) + 1
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Value = "●"
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Style.ForeColor = Color.Red
                        ElseIf tend_i(j) > 154 Then
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Value = "○"
                        Else
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 3).Value = tend_i(j)
                        End If
                    Next
                End If
                '加入数值
            End If
            If QiHaoCount Mod 100 = 0 Then
                Bar_x += 1
                Me.Bar.Value = Bar_x
            End If
        Next
        For j = 0 To tend_i.Length - 1 '未断的遗漏
            If tend_i(j) >= tend_x0(j) Then tend_x0(j) = tend_i(j)
        Next
        '修改遗漏数据

        For i = 0 To tend_x0.Length - 1
            If tend_x0(i) > 154 Then
                tend_x0(i) = 0
            End If
        Next
        Me.Bar.Value = 0
        Me.Bar.Visible = False
        '禁用列排序
        For i = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Programmatic sorting still works after SortMode is set to NotSortable; only header-click
        ' sorting is turned off.
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Me.Dgw_v.Rows.Add(New Object() {"开奖期", "【点击可模拟】"})
        Me.Dgw_v.Rows.Add()
        ' The footer layout and S_setDgwData calls match the AC table, with the 28-slot tend_c and
        ' tend_x0.
        S_setDgwData(Me.Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)
        Me.Dgw_v.Rows.Add(New Object() {"统计期", tend_n, "次数→"})
        S_setDgwData(Me.Dgw_v, 3, 0, Color.PaleGreen, Color.Black, tend_c)
        Me.Dgw_v.Rows.Add(New Object() {"", "历史最大遗漏"})
        S_setDgwData(Me.Dgw_v, 3, 0, Color.Khaki, Color.Black, tend_x0)
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub
    Private Sub S_zs_scatter()
        '统计散度
        Dim i, j As Integer
        ' Columns 3 to 30 show slots 1 to 28, an offset one less than in the other tables, so
        ' headers use i-2 and cells use j+2.
        Dim Col(30) As DataGridViewTextBoxColumn

        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(Col(i))
        Next

        ''调整列宽
        Me.Dgw_v.Columns(0).Width = 55
        Me.Dgw_v.Columns(1).Width = 120
        Me.Dgw_v.Columns(2).Width = 45
        '设置单元格样式和格线间隔
        Me.Dgw_v.Columns(0).DividerWidth = 1
        Me.Dgw_v.Columns(1).DividerWidth = 1
        Me.Dgw_v.Columns(2).DividerWidth = 1
        ''开奖号背景色
        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "红球开奖"
        Me.Dgw_v.Columns(2).HeaderText = "散度"
        Me.Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Me.Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For i = 3 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).HeaderText = (i - 2).ToString
            Me.Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        '生成临时数组
        Dim zq_count As Integer = 0   '全部期数
        Dim Td_count As Integer = 0   '实际统计期数
        Dim ks_wei, tend_n As Integer '计算统计值变量
        Dim QiHaoCount As Integer = 0  '期号计数
        Dim Bar_x As Integer = 0
        Dim sd As Integer

        For i = 0 To Me.Dgw_d.RowCount - 1
            If Not Me.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then zq_count += 1
        Next
        '确定实际统计期数
        If Me.Cmb_d_q.Text = Nothing Or Me.Cmb_d_q.Text = "-----" Then
            ks_wei = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            ks_wei = zq_count
        Else : ks_wei = Val(Me.Cmb_d_q.Text)
        End If

        Me.Bar.Value = 0
        Me.Bar.Visible = True
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1

        ' Twenty-nine slots, 0 to 28; slot 0 has no seed and no column, yet it still ages and
        ' enters the longest-gap record.
        Dim tend_x0(28), tend_i(28), tend_c(28) As Integer

        '遗漏赋初始值
        tend_i(1) = 25
        tend_i(2) = 2
        tend_i(3) = 4
        tend_i(4) = 1
        tend_i(5) = 19
        tend_i(6) = 3
        tend_i(7) = 0
        tend_i(8) = 18
        tend_i(9) = 27
        tend_i(10) = 0
        tend_i(11) = 8
        tend_i(12) = 21
        tend_i(13) = 60
        tend_i(14) = 34
        tend_i(15) = 99
        tend_i(16) = 99
        tend_i(17) = 24
        tend_i(18) = 99
        tend_i(19) = 99
        tend_i(20) = 99
        tend_i(21) = 99
        tend_i(22) = 99
        tend_i(23) = 99
        tend_i(24) = 99
        tend_i(25) = 58
        tend_i(26) = 99
        tend_i(27) = 99
        tend_i(28) = 99

        For i = 0 To Me.Dgw_d.RowCount - 1
            sd = 0
            QiHaoCount += 1
            If Not Me.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                Td_count += 1
                Dim sh_qihao As String = CStr(Me.Dgw_d.Rows(i).Cells(0).Value)
                Dim Sh_str As String = CStr(Me.Dgw_d.Rows(i).Cells(1).Value)
                ' sd must be 0 to 28 to index the arrays; a result of 0 is tracked but never
                ' displayed.
                sd = KFun.F_scatter(Sh_str, 1)
                If tend_i(sd) >= tend_x0(sd) Then
                    tend_x0(sd) = tend_i(sd)
                End If
                tend_i(sd) = KM
                For j = 0 To tend_i.Length - 1
                    If tend_i(j) <> KM Then tend_i(j) = tend_i(j) + 1 Else tend_i(j) = 0
                Next
                If Td_count > (zq_count - ks_wei) Then
                    tend_n += 1
                    Me.Dgw_v.Rows.Add(New Object() {sh_qihao, Sh_str, sd})
                    ' Starts at slot 1 because slot 0 has no column; a hit on slot 0 is therefore
                    ' never counted in tend_c.
                    For j = 1 To tend_i.Length - 1
                        If tend_i(j) = 0 Then
                            tend_c(j) = tend_c(j) + 1
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 2).Value = "●"
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 2).Style.ForeColor = Color.Red
                        ElseIf tend_i(j) > 154 Then
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 2).Value = "○"
                        Else
                            Me.Dgw_v.Rows(tend_n - 1).Cells(j + 2).Value = tend_i(j)
                        End If
                    Next
                End If
                '加入数值
            End If
            If QiHaoCount Mod 100 = 0 Then
                Bar_x += 1
                Me.Bar.Value = Bar_x
            End If
        Next
        For j = 0 To tend_i.Length - 1 '未断的遗漏
            If tend_i(j) >= tend_x0(j) Then tend_x0(j) = tend_i(j)
        Next
        '修改遗漏数据

        For i = 0 To tend_x0.Length - 1
            If tend_x0(i) > 154 Then
                tend_x0(i) = 0
            End If
        Next
        Me.Bar.Value = 0
        Me.Bar.Visible = False
        '禁用列排序
        For i = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Me.Dgw_v.Rows.Add(New Object() {"开奖期", "【点击可模拟】"})
        Me.Dgw_v.Rows.Add()
        ' The footer rows are written directly with the same offset of 2: column i shows the
        ' label, hit count and longest gap for slot i-2, so index 0 of tend_c and tend_x0 is left
        ' out.
        For i = 3 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = (i - 2).ToString
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Me.Dgw_v.Rows.Add(New Object() {"统计期", tend_n, "次数→"})
        For i = 3 To Me.Dgw_v.ColumnCount - 1
            ' Example: column 3 receives tend_c(1) and column 30 receives tend_c(28), the last
            ' slot.
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = tend_c(i - 2)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Me.Dgw_v.Rows.Add(New Object() {"", "历史最大遗漏"})
        For i = 3 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = tend_x0(i - 2)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)

    End Sub
End Class
