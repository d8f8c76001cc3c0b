' Builds one of two statistics views in the Dgw_v grid from the draw rows in Dgw_d, where column 0
' holds the period and column 1 holds the red-ball numbers as two-digit text fields. S_TJ_weiHe
' sums the numbers at every combination of w positions, optionally keeping only the last digit,
' and counts how many of a row's sums equal the row above. S_TJ_cguiNum counts odd, prime, big and
' multiple-of-three numbers per draw, and adds two values computed by KFun from the current and
' earlier draws. Both take their row limit from Cmb_d_q and show progress on Bar. Both finish the
' same way: sort by period, append a placeholder row for the next draw and a row repeating the
' labels, then select the bottom row.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "  后区 "


#Region "大小个数"

#Region "位号"
    ''' <summary>
    ''' Fills Dgw_v with one column per combination of w of the six draw positions, for w from 2 to
    ''' 5, each holding the sum of the numbers at those positions; with hw = 1 only the last digit
    ''' of each sum is kept.
    ''' </summary>
    Private Sub S_TJ_weiHe(ByVal w As Integer, ByVal hw As Integer)
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim dx1 As Integer = 0
        Dim dx2 As Integer = 0
        Dim zh As Integer = 0
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer
        Dim p As Integer
        Dim Jo As Integer
        Dim Zqiu As Integer = 0  '号码个数
        Dim Gq As Integer = 0

        ' Zqiu is one less than C(6,w), which is 15, 20, 15 or 6, because VB array bounds are
        ' inclusive. col(Zqiu + 3) therefore gives C(6,w) + 3 columns: period, draw, the sums,
        ' then the repeat count. For example, w = 3 gives 19 + 4 = 23 columns, 20 of them sums.
        If w = 2 Or w = 4 Then
            Zqiu = 14
        ElseIf w = 3 Then
            Zqiu = 19
        ElseIf w = 5 Then
            Zqiu = 5
        End If
        Dim col(Zqiu + 3) As DataGridViewTextBoxColumn
        Dim hq_k As String
        Dim tx_k As String


        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(col(i))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1

        '---------------字体和底色
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue


        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dim Red_str(Zqiu) As String


        ' Labels list position indices 1..6 in ascending lexicographic order, for w = 2: 1+2, 1+3
        ' … 1+6, 2+3 … 5+6. The per-draw loops further down walk indices 0..5 in the same order,
        ' so column j always holds the sum labelled Red_str(j - 2).
        If w = 2 Then
            '-------
            For m = 1 To 5
                For n = 2 To 6
                    If n > m Then
                        Gq = Gq + 1
                        Red_str(Gq - 1) = m.ToString() & "+" & n.ToString()

                    End If
                Next
            Next
        ElseIf w = 3 Then
            For i = 1 To 6
                For j = 1 To 6
                    For k = 1 To 6
                        If j > i And k > j Then

                            Gq = Gq + 1
                            Red_str(Gq - 1) = i.ToString() & "+" & j.ToString() & "+" & k.ToString()

                        End If
                    Next
                Next
            Next
        ElseIf w = 4 Then
            For i = 1 To 6
                For j = 1 To 6
                    For k = 1 To 6
                        For m = 1 To 6
                            If j > i And k > j And m > k Then

                                Gq = Gq + 1
                                Red_str(Gq - 1) = i.ToString() & "+" & j.ToString() & "+" & k.ToString() & "+" & m.ToString()
                            End If
                        Next
                    Next
                Next
            Next
        ElseIf w = 5 Then
            For i = 1 To 6
                For j = 1 To 6
                    For k = 1 To 6
                        For m = 1 To 6
                            For n = 1 To 6

                                If j > i And k > j And m > k And n > m Then
                                    '------'添加号码
                                    Gq = Gq + 1
                                    Red_str(Gq - 1) = i.ToString() & "+" & j.ToString() & "+" & k.ToString() & "+" & m.ToString() & "+" & n.ToString()
                                End If
                            Next
                        Next
                    Next
                Next
            Next
        End If
        For i = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).HeaderText = Red_str(i - 2)
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "重出"

        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        ' dx1 counts rows whose draw text is non-empty; Nothing compares equal to an empty string,
        ' so blank rows are skipped here and in the main loop.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then '---数据行--
                dx1 = dx1 + 1
            End If
        Next

        Dim dxcs As Integer
        ' dxcs limits the view to the last dxcs data rows. For example, with dx1 = 300 and "100"
        ' selected, only rows whose running count dx2 exceeds 200 are shown; text that Val cannot
        ' read gives 0 and shows none.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            dxcs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            dxcs = dx1
        Else
            dxcs = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' Bar advances one step per 100 input rows, so 250 rows give a maximum of 3, and the value
        ' reaches 2.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        hq_k = ""
        tx_k = ""
        zh = 0

        For i = 0 To Dgw_d.RowCount - 1
            hq_k = ""
            tx_k = ""
            p = p + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then '---数据行--
                dx2 = dx2 + 1

                hq_k = Dgw_d.Rows(i).Cells(0).Value
                tx_k = Dgw_d.Rows(i).Cells(1).Value
                Dim r(5) As Integer
                Dim k1 As Integer
                Dim Rqiu As Integer = 0
                ' Offsets 1, 4, 7, 10, 13 and 16 read six two-character numbers separated by one
                ' character each, as in "03 07 12 19 25 31"; a missing field reads as 0.
                For j = 1 To 17 Step 3
                    k1 = Val(Mid(tx_k, j, 2))
                    Rqiu = Rqiu + 1
                    r(Rqiu - 1) = k1
                Next
                ' Rows are appended in input order, so zh - 1 is always the index of the row just
                ' added.
                If dx2 > dx1 - dxcs Then
                    zh = zh + 1
                    Dgw_v.Rows.Add(hq_k, tx_k)
                    m = 0
                    Rqiu = 0
                    ' Rqiu restarts at 0 for each draw, so the first sum lands in column 2. For
                    ' "03 07 12 19 25 31" with w = 2, column "1+2" gets 3 + 7 = 10, and "5+6" gets
                    ' 25 + 31 = 56.
                    If w = 2 Then
                        For i1 = 0 To 5
                            m = 0
                            For j1 = 0 To 5

                                If j1 > i1 Then
                                    Rqiu = Rqiu + 1
                                    m = r(i1) + r(j1)
                                    ' With hw = 1, the sum 10 becomes 0 and 56 becomes 6.
                                    If hw = 1 Then
                                        m = m Mod 10
                                    End If
                                    Dgw_v.Rows(zh - 1).Cells(Rqiu + 1).Value = m
                                End If
                            Next
                        Next
                        '---------

                    ElseIf w = 3 Then
                        For i1 = 0 To 5
                            m = 0
                            For j1 = 0 To 5
                                For k1 = 0 To 5
                                    If j1 > i1 And k1 > j1 Then
                                        Rqiu = Rqiu + 1
                                        m = r(i1) + r(j1) + r(k1)
                                        If hw = 1 Then
                                            m = m Mod 10
                                        End If
                                        Dgw_v.Rows(zh - 1).Cells(Rqiu + 1).Value = m
                                    End If
                                Next
                            Next
                        Next
                    End If

                    '------------------
                    If w = 4 Then
                        '-------
                        For i1 = 0 To 5
                            m = 0
                            For j1 = 0 To 5
                                For k1 = 0 To 5
                                    For m1 = 0 To 5
                                        If j1 > i1 And k1 > j1 And m1 > k1 Then
                                            Rqiu = Rqiu + 1
                                            m = r(i1) + r(j1) + r(k1) + r(m1)
                                            If hw = 1 Then
                                                m = m Mod 10
                                            End If
                                            Dgw_v.Rows(zh - 1).Cells(Rqiu + 1).Value = m
                                        End If
                                    Next
                                Next
                            Next
                        Next
                    End If
                    ' Uses the same scheme as the smaller cases; the five nested index conditions
                    ' yield the six 5-position sums in label order.
                    If w = 5 Then
                        '-------
                        For i1 = 0 To 5
                            m = 0
                            For j1 = 0 To 5
                                For k1 = 0 To 5
                                    For m1 = 0 To 5
                                        For n1 = 0 To 5
                                            If j1 > i1 And k1 > j1 And m1 > k1 And n1 > m1 Then
                                                Rqiu = Rqiu + 1
                                                m = r(i1) + r(j1) + r(k1) + r(m1) + r(n1)
                                                If hw = 1 Then
                                                    m = m Mod 10
                                                End If
                                                Dgw_v.Rows(zh - 1).Cells(Rqiu + 1).Value = m
                                            End If
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    End If
                End If
            End If
            If p Mod 100 = 0 Then
                Jo = Jo + 1
                Bar.Value = Jo
            End If
        Next
        ' Second pass, run in the Dgw_d row order before sorting. A sum equal to the one directly
        ' above turns red, and the number of such matches goes into the last column. The first row
        ' has no predecessor, so its count stays empty.
        Dim xz As Integer = 0
        If Dgw_v.RowCount > 0 Then
            For i = 1 To Dgw_v.RowCount - 1
                xz = 0
                For j = 2 To Dgw_v.ColumnCount - 2
                    ' Cell values are Objects, so = compares them by late binding on their stored
                    ' Integer values.
                    If Dgw_v.Rows(i).Cells(j).Value = Dgw_v.Rows(i - 1).Cells(j).Value Then
                        xz = xz + 1
                        Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                    End If
                Next
                Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value = xz
                If xz > 0 Then
                    Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
                    Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Style.Font = New System.Drawing.Font("宋体", 9, System.Drawing.FontStyle.Bold)
                End If
            Next
        End If



        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' Sorting by column 0 orders rows by the period text; the placeholder and label rows are
        ' added afterwards so they stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' Placeholder row for the upcoming draw, with its statistic cells shaded.
        Dgw_v.Rows.Add("开奖期", "?")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        ' The label row repeats the combination headers at the bottom; it stops at ColumnCount -
        ' 2, so the 重出 cell stays blank.
        Dgw_v.Rows.Add()
        For j = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = Red_str(j - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Blue
        Next
        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            ' Making the last row current scrolls the grid to the bottom.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
#End Region
#Region "重号"
    ''' <summary>
    ''' Fills Dgw_v with per-draw counts of odd numbers, prime numbers, numbers above 16 and
    ''' multiples of 3, plus two values from KFun, and marks values that match the row above.
    ''' </summary>
    Private Sub S_TJ_cguiNum()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim dx1 As Integer = 0
        Dim dx2 As Integer = 0
        Dim i As Integer
        Dim j As Integer
        Dim p As Integer

        Dim cguiNum As Integer = 0
        Dim Jo As Integer '序号
        Dim qm0 As String
        Dim qm1 As String
        Dim qh1 As Integer = 0

        ' Creates eight columns: period, draw, five counts from qzh, and the 重出 value.
        Dim col(7) As DataGridViewTextBoxColumn
        Dim qh As String
        Dim qh_k As String
        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(col(i))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1

        '---------------字体和底色
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dim colh(5) As String
        colh(0) = "奇号个数"
        colh(1) = "质号个数"
        colh(2) = "大号个数"
        colh(3) = "传号个数"
        colh(4) = "余0个数"
        colh(5) = "重出"
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = colh(i - 2)
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then '---数据行--
                dx1 = dx1 + 1
            End If
        Next

        Dim dxcs As Integer

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            dxcs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            dxcs = dx1
        Else
            dxcs = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        qm0 = ""
        qm1 = ""

        ' These seed strings stand in as the previous and second-previous draws for the first two
        ' input rows.
        qh_k = "01 02 03 04 05 06"

        qh = "01 02 03 04 05 06"

        qh1 = 0

        For i = 0 To Dgw_d.RowCount - 1
            qm0 = ""
            qm1 = ""
            p = p + 1
            cguiNum = 0

            If i > 0 Then

                ' qh_k is always the previous Dgw_d row and qh the one two back. Both are read
                ' before the data-row check and before the range check, so the first displayed row
                ' still compares against its real predecessors.
                qh_k = Dgw_d.Rows(i - 1).Cells(1).Value.ToString

            End If
            If i > 1 Then
                qh = Dgw_d.Rows(i - 2).Cells(1).Value.ToString
            End If

            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then '---数据行--
                dx2 = dx2 + 1
                qm0 = Dgw_d.Rows(i).Cells(0).Value
                qm1 = Dgw_d.Rows(i).Cells(1).Value

                '-----------------
                Dim qzh(4) As Integer
                Dim hm As Integer
                ' Stepping by 3 over the whole text reads every two-digit number, however many
                ' there are. A number counts as odd if Mod 2 = 1, prime if KFun.F_zh_int returns
                ' 1, big if above 16, and goes into qzh(4) if Mod 3 = 0. For example, 03 counts as
                ' odd and Mod 3 = 0.
                For j = 1 To qm1.Length Step 3
                    hm = Val(Mid(qm1, j, 2))
                    If hm Mod 2 = 1 Then
                        qzh(0) = qzh(0) + 1
                    End If
                    If KFun.F_zh_int(hm) = 1 Then
                        qzh(1) = qzh(1) + 1
                    End If
                    If hm > 16 Then
                        qzh(2) = qzh(2) + 1
                    End If
                    If hm Mod 3 = 0 Then
                        qzh(4) = qzh(4) + 1
                    End If
                Next
                ' qzh(3), shown under 传号个数, comes from KFun.F_TSameSSQ given the previous draw and
                ' the current one.
                qzh(3) = KFun.F_TSameSSQ(qh_k, qm1)
                If dx2 > dx1 - dxcs Then
                    qh1 = qh1 + 1
                    Dgw_v.Rows.Add(qm0, qm1)
                    ' The 重出 column takes KFun.F_cguiNum of the current, previous and
                    ' second-previous draws.
                    cguiNum = KFun.F_cguiNum(qm1, qh_k, qh)

                    For k1 = 0 To qzh.Length - 1
                        Dgw_v.Rows(qh1 - 1).Cells(k1 + 2).Value = qzh(k1)
                    Next
                    Dgw_v.Rows(qh1 - 1).Cells(Dgw_v.ColumnCount - 1).Value = cguiNum

                    ' Any non-zero 重出 value is shown in bold red.
                    If Dgw_v.Rows(qh1 - 1).Cells(Dgw_v.ColumnCount - 1).Value <> 0 Then
                        Dgw_v.Rows(qh1 - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
                        Dgw_v.Rows(qh1 - 1).Cells(Dgw_v.ColumnCount - 1).Style.Font = New System.Drawing.Font("宋体", 9, System.Drawing.FontStyle.Bold)
                    End If
                End If
            End If
            If p Mod 100 = 0 Then
                Jo = Jo + 1
                Bar.Value = Jo
            End If
        Next
        ' Only the five count columns are compared with the row above; unlike S_TJ_weiHe, no match
        ' count is stored.
        If Dgw_v.RowCount > 0 Then
            For i = 1 To Dgw_v.RowCount - 1
                For j = 2 To Dgw_v.ColumnCount - 2
                    If Dgw_v.Rows(i).Cells(j).Value = Dgw_v.Rows(i - 1).Cells(j).Value Then
                        Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                    End If
                Next
            Next
        End If



        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "?")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        Dgw_v.Rows.Add()
        ' Here the label row runs to the last column, so 重出 is labelled too, because colh holds
        ' six names for the six statistic columns.
        For j = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = colh(j - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Blue
        Next
        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
#End Region
#End Region

#End Region
End Class
