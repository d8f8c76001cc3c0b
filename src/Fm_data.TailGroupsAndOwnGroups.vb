' Two analysis routines fill the Dgw_v grid from lottery draw strings made of two-digit red balls
' separated by single spaces, then append coloured summary rows. S_TJ_hiscwei reads the source
' grid Dgw_d and keeps the most recent draws chosen in Cmb_d_q. It reduces each draw to its set of
' last digits and counts how often that exact set appeared in earlier shown draws. S_TJ_NunZu
' works on rows already in Dgw_v after S_addcolumn_zs(7), counting how many balls of each draw
' fall in four fixed, overlapping groups and in the list KFun.F_lingHao returns for the row above,
' then reports hit rates against fixed ranges. Both routines share the Bar progress bar, stepping
' it once per 100 rows and hiding it at the end.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "挑选"
#Region "挑选==尾组重复"
    ''' <summary>
    ''' Builds a six-column tail-group table and its summary rows: draw number, red balls, set
    ''' length, digit set, repeat count and the repeating draw numbers. Setting RowCount and
    ''' ColumnCount to 0 first discards whatever Dgw_v held before.
    ''' </summary>
    Private Sub S_TJ_hiscwei()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim i, m, k, kk, klb As Integer
        k = 0
        Dim cs As Integer = 0 '本期尾组重现次数
        Dim kx As Integer
        Dim cfq As Integer = 0 '尾组重现的期数
        klb = 0 '0列表计数
        Dim h, bq As Integer
        '添加列
        Dim cWxg(5) As DataGridViewTextBoxColumn
        Dim aqh, bqh, sjwei, bwei As String
        Dim sj() As Integer

        For i = 0 To cWxg.Length - 1
            cWxg(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(cWxg(i))
        Next
        '设置列宽
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 125
        Dgw_v.Columns(2).Width = 120
        Dgw_v.Columns(3).Width = 80
        Dgw_v.Columns(4).Width = 145
        '设置开奖列前景色
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        '设置分隔符宽度
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        '设置列背景色
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        '设置列标题
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        Dgw_v.Columns(2).HeaderText = "尾组长度"
        Dgw_v.Columns(3).HeaderText = "尾组"
        '设置列背景色
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightSteelBlue
        '设置列前景色
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue
        '设置列对齐方式
        Dgw_v.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        '----------------------------------------
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                klb = klb + 1
            End If
        Next
        ' kx is how many of the latest draws to show: 50 when the combo is empty or "-----", all
        ' of them for "全部", otherwise Val of the text, so non-numeric text gives 0 and no draw
        ' rows.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            kx = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            kx = klb
        Else
            kx = Val(Cmb_d_q.Text)
        End If

        aqh = ""
        bqh = ""
        sjwei = ""
        bwei = ""
        Dim aCout(6) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            sjwei = ""
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                k = k + 1
                aqh = Dgw_d.Rows(i).Cells(0).Value
                bqh = Dgw_d.Rows(i).Cells(1).Value
                ' ReDim resets sj for every draw, so sj(d) = 1 only marks last digits of the
                ' current draw.
                ReDim sj(9)
                ' Mid at positions 2, 5, 8 and so on takes the units digit of each ball; e.g. "03
                ' 12 17 22 28 33" yields 3,2,7,2,8,3, and the 0 to 9 scan below turns that into
                ' the sorted, duplicate-free "2378" of length 4.
                For m = 2 To bqh.Length Step 3
                    kk = Val(Mid(bqh, m, 1))
                    sj(kk) = 1
                Next
                For m = 0 To 9
                    If sj(m) = 1 Then
                        sjwei = sjwei & m.ToString
                    End If
                Next
                ' k counts only non-empty rows, so just the last kx of them pass; with klb 300 and
                ' kx 50, rows with k from 251 to 300 are added. aCout tallies the added draws by
                ' set length.
                If k > (klb - kx) Then
                    Dgw_v.Rows.Add(aqh, bqh, sjwei.Length, sjwei.PadLeft(6))
                    aCout(sjwei.Length) = aCout(sjwei.Length) + 1
                End If
            End If
        Next
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1 '允许的最大长度
        h = 0
        bq = 0
        ' Goes from the last shown row back to the first, comparing each row with every row above
        ' it; Trim removes the PadLeft(6) spaces so sets of any length compare exactly. cs counts
        ' matches, bwei lists their draw numbers nearest first, each followed by a comma, and cfq
        ' counts rows with at least one earlier match.
        For i = Dgw_v.RowCount - 1 To 0 Step -1
            h = h + 1
            cs = 0
            bwei = ""
            If i > 0 Then
                For m = i - 1 To 0 Step -1
                    If Trim(Dgw_v.Rows(i).Cells(3).Value.ToString) = Trim(Dgw_v.Rows(m).Cells(3).Value.ToString) Then
                        cs = cs + 1
                        bwei = bwei & Dgw_v.Rows(m).Cells(0).Value & ","
                    End If
                Next
            End If
            If cs > 0 Then
                cfq = cfq + 1
            End If
            Dgw_v.Rows(i).Cells(4).Value = cs
            Dgw_v.Rows(i).Cells(5).Value = bwei
            ' Bar.Maximum is Int(RowCount / 100) + 1 and the bar steps once per 100 rows, so with
            ' 250 rows it stops at 2 of 3.
            If h Mod 100 = 0 Then
                bq = bq + 1
                Bar.Value = bq
            End If
        Next
        For i = 0 To Dgw_v.RowCount - 1
            If Dgw_v.Rows(i).Cells(4).Value > 0 Then
                Dgw_v.Rows(i).Cells(4).Style.ForeColor = Color.Red
            End If
        Next
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable   '防止在标头点击排序
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        Dgw_v.Columns(4).HeaderText = "近【" & h & "】期内" & vbCrLf & "本期尾组重现次数"
        Dgw_v.Columns(5).HeaderText = "近【" & h & "】期内" & vbCrLf & "本期尾组重现期期号"


        bqh = ""
        aqh = ""
        ' Only set lengths 3 to 6 are listed, each as a count and a percent of h; e.g. 20 of 50
        ' draws of length 4 gives "【4】:  20  40%". aqh is the share of rows whose set appeared
        ' earlier.
        For i = 3 To aCout.Length - 1
            bqh = bqh & "【" & i.ToString & "】" & ":" & aCout(i).ToString.PadLeft(4) & " " & Format(aCout(i) / CDbl(h) * 100, "0").PadLeft(3) & "%" & vbCrLf
        Next
        aqh = Format(cfq / CDbl(h) * 100, "0").PadLeft(4) & "%"
        ' Adds a label row with green cells, then a stats row and a 60-pixel description row, both
        ' painted khaki by the loop below.
        Dgw_v.Rows.Add("开奖期")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        Dgw_v.Rows.Add("统计期数", h, "长度/次数/比率", "", "重出比率", "          功能说明")
        Dgw_v.Rows.Add("", "", bqh, "", aqh, "    检验当期开出尾组,在选定的开奖历史范围内是否整体重现。")
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 60
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 2 Step -1
            For m = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(m).Style.BackColor = Color.Khaki
            Next
        Next


        Bar.Value = 0
        Bar.Visible = False
        ' Making the first cell of the last row current scrolls the summary into view.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
#End Region
#Region "挑选==分四组"
    ''' <summary>
    ''' Works on rows already in Dgw_v after S_addcolumn_zs(7): column 1 of each row must hold a
    ''' draw string. Results go to columns 2 to 7, whose headers come from sWxg at column index
    ''' minus 2.
    ''' </summary>
    Private Sub S_TJ_NunZu()
        Dim i, k As Integer
        Dim m As Integer '统计期数
        Dim bq As Integer = 0
        Dim h As Integer = 0
        S_addcolumn_zs(7)
        Dim sWxg(5) As String
        sWxg(0) = "A组出号个数"
        sWxg(1) = "B组出号个数"
        sWxg(2) = "C组出号个数"
        sWxg(3) = "D组出号个数"
        sWxg(4) = "总体正误"
        sWxg(5) = "出上期邻号个数"
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = sWxg(i - 2)
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1

        '-------------------------------------------------
        Dim buwxh, baij, bbssz, bwei As String
        Dim baza, bazb, bazc, bazd As String
        m = 0
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1
        buwxh = ""
        ' baij starts as "01 02 03 04 05 06" so the first row has a previous draw to pass to
        ' F_lingHao. After that it is the draw in the row above, read before the current row's
        ' emptiness check.
        bbssz = "01 02 03 04 05 06"
        baij = "01 02 03 04 05 06"
        ' Four fixed groups use the same two-digit, space-separated layout. They overlap, with 06
        ' in all four, so one ball can count toward several groups.
        baza = "01 04 05 06 09 12 19 20 30"
        bazb = "02 06 07 08 09 10 11 14 19 21 25"
        bazc = "02 06 10 11 19 21 25"
        bazd = "01 02 04 05 06 07 08 09 10 11 12 14 19 20 21 25 30"
        bwei = ""
        ' azq_cs(n) counts the draws whose azq is n; bzq_cs, czq_cs and dzq_cs do the same for B to D.
        ' Each index is the number of balls that fell in the group, from 0 to 6.
        Dim bCfenleiqueshu(5) As Integer, azq_cs(6) As Integer, bzq_cs(6) As Integer, czq_cs(6) As Integer, dzq_cs(6) As Integer
        ' bscqsl counts draws by how many of their balls appear in F_lingHao's list; it has 13
        ' slots, but only 0 to 6 are printed at the end.
        Dim bscqsl(12) As Integer
        For i = 0 To Dgw_v.RowCount - 1
            ' h counts every row and only drives the progress bar; m counts non-empty draws and is
            ' the denominator of every percentage.
            h = h + 1
            buwxh = ""
            If i > 0 Then
                baij = Dgw_v.Rows(i - 1).Cells(1).Value
            End If
            If Dgw_v.Rows(i).Cells(1).Value.ToString <> Nothing Then
                m = m + 1
                buwxh = Dgw_v.Rows(i).Cells(1).Value
                ' The list returned by KFun.F_lingHao is scanned with the same three-character
                ' stride as the groups below.
                bbssz = KFun.F_lingHao(baij)
                Dim azq, bzq, czq, dzq, sczqsl As Integer
                azq = 0 : bzq = 0 : czq = 0 : dzq = 0 : sczqsl = 0
                ' Each ball, at k = 1, 4, 7 and so on, is compared as two characters against every
                ' entry of each list; e.g. ball "06" adds one to azq, bzq, czq and dzq.
                For k = 1 To buwxh.Length Step 3
                    Dim ia As Integer
                    For ia = 1 To baza.Length Step 3
                        If Mid(buwxh, k, 2) = Mid(baza, ia, 2) Then azq = azq + 1
                    Next
                    For ia = 1 To bazb.Length Step 3
                        If Mid(buwxh, k, 2) = Mid(bazb, ia, 2) Then bzq = bzq + 1
                    Next
                    For ia = 1 To bazc.Length Step 3
                        If Mid(buwxh, k, 2) = Mid(bazc, ia, 2) Then czq = czq + 1
                    Next
                    For ia = 1 To bazd.Length Step 3
                        If Mid(buwxh, k, 2) = Mid(bazd, ia, 2) Then dzq = dzq + 1
                    Next
                    For ia = 1 To bbssz.Length Step 3
                        If Mid(buwxh, k, 2) = Mid(bbssz, ia, 2) Then sczqsl = sczqsl + 1
                    Next
                Next
                ' The tallies are indexed by the count itself, so a draw string with more than six
                ' balls would run past the 0 to 6 range of azq_cs.
                azq_cs(azq) = azq_cs(azq) + 1
                bzq_cs(bzq) = bzq_cs(bzq) + 1
                czq_cs(czq) = czq_cs(czq) + 1
                dzq_cs(dzq) = dzq_cs(dzq) + 1
                bscqsl(sczqsl) = bscqsl(sczqsl) + 1

                '判断总体正误
                If azq < 3 Then bCfenleiqueshu(1) = bCfenleiqueshu(1) + 1
                ' With the azq test above, slots 1 to 4 count draws whose A, B, C and D counts
                ' fall in 0-2, 1-4, 1-3 and 2-5, the ranges printed in the summary. Slot 5 counts
                ' draws meeting all four, marked √, and slot 0 is unused.
                If bzq > 0 And bzq < 5 Then bCfenleiqueshu(2) = bCfenleiqueshu(2) + 1
                If czq > 0 And czq < 4 Then bCfenleiqueshu(3) = bCfenleiqueshu(3) + 1
                If dzq > 1 And dzq < 6 Then bCfenleiqueshu(4) = bCfenleiqueshu(4) + 1

                Dgw_v.Rows(i).Cells(2).Value = azq
                Dgw_v.Rows(i).Cells(3).Value = bzq
                Dgw_v.Rows(i).Cells(4).Value = czq
                Dgw_v.Rows(i).Cells(5).Value = dzq
                Dgw_v.Rows(i).Cells(7).Value = sczqsl
                If (azq < 3) And (bzq > 0 And bzq < 5) And (czq > 0 And czq < 4) And (dzq > 1 And dzq < 6) Then
                    Dgw_v.Rows(i).Cells(6).Value = "√"
                    bCfenleiqueshu(5) = bCfenleiqueshu(5) + 1
                Else
                    Dgw_v.Rows(i).Cells(6).Value = "×"
                End If
            End If
            If h Mod 100 = 0 Then
                bq = bq + 1
                Bar.Value = bq
            End If
        Next
        ' The same ranges drive the colours: in-range counts get red text and the rest a light
        ' grey background; column 6 gets red text for √ and tan for ×.
        For i = 0 To Dgw_v.RowCount - 1
            If Dgw_v.Rows(i).Cells(2).Value < 3 Then Dgw_v.Rows(i).Cells(2).Style.ForeColor = Color.Red Else Dgw_v.Rows(i).Cells(2).Style.BackColor = Color.LightGray
            If Dgw_v.Rows(i).Cells(3).Value > 0 And Dgw_v.Rows(i).Cells(3).Value < 5 Then Dgw_v.Rows(i).Cells(3).Style.ForeColor = Color.Red Else Dgw_v.Rows(i).Cells(3).Style.BackColor = Color.LightGray
            If Dgw_v.Rows(i).Cells(4).Value > 0 And Dgw_v.Rows(i).Cells(4).Value < 4 Then Dgw_v.Rows(i).Cells(4).Style.ForeColor = Color.Red Else Dgw_v.Rows(i).Cells(4).Style.BackColor = Color.LightGray
            If Dgw_v.Rows(i).Cells(5).Value > 1 And Dgw_v.Rows(i).Cells(5).Value < 6 Then Dgw_v.Rows(i).Cells(5).Style.ForeColor = Color.Red Else Dgw_v.Rows(i).Cells(5).Style.BackColor = Color.LightGray
            If Dgw_v.Rows(i).Cells(6).Value.ToString = "√" Then
                Dgw_v.Rows(i).Cells(6).Style.ForeColor = Color.Red
            Else
                Dgw_v.Rows(i).Cells(6).Style.BackColor = Color.Tan
            End If
        Next

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable   '防止在标头点击排序
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The sort runs after the previous-row lookups used the unsorted order, and before the
        ' summary rows are appended, so those rows stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)


        Dim bzzs() As String
        ReDim bzzs(5)
        For i = 1 To 5
            ' Rates are percents of m; e.g. 37 of 100 draws gives "37%".
            bzzs(i) = Format((bCfenleiqueshu(i)) / CDbl(m) * 100, "0").PadLeft(2) & "%"
        Next
        Dgw_v.Rows.Add("开奖期")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        Dgw_v.Rows.Add("统计期数", m)
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = sWxg(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "出号个数范围", "0-2", "1-4", "1-3", "2-5", "四组同时正确")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Blue
        Next
        Dgw_v.Rows.Add("", "分类正确率", bzzs(1), bzzs(2), bzzs(3), bzzs(4), bzzs(5))
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Red
        Next

        baza = "" : bazb = "" : bazc = "" : bazd = ""
        ' For each count from 0 to 6, builds multi-line text with the count and percent of m for
        ' each group and for the neighbour tally. The last row is later made 95 pixels high to
        ' show all seven lines.
        For i = 0 To azq_cs.Length - 1
            baza = baza & "【" & i.ToString & "】" & azq_cs(i).ToString.PadLeft(4) & "  " & Format(azq_cs(i) / CDbl(m) * 100, "0").PadLeft(3) & "%" & vbCrLf
            bazb = bazb & "【" & i.ToString & "】" & bzq_cs(i).ToString.PadLeft(4) & "  " & Format(bzq_cs(i) / CDbl(m) * 100, "0").PadLeft(3) & "%" & vbCrLf
            bazc = bazc & "【" & i.ToString & "】" & czq_cs(i).ToString.PadLeft(4) & "  " & Format(czq_cs(i) / CDbl(m) * 100, "0").PadLeft(3) & "%" & vbCrLf
            bazd = bazd & "【" & i.ToString & "】" & dzq_cs(i).ToString.PadLeft(4) & "  " & Format(dzq_cs(i) / CDbl(m) * 100, "0").PadLeft(3) & "%" & vbCrLf
            bwei = bwei & "【" & i.ToString & "】" & bscqsl(i).ToString.PadLeft(4) & "  " & Format(bscqsl(i) / CDbl(m) * 100, "0").PadLeft(3) & "%" & vbCrLf

        Next
        Dgw_v.Rows.Add("", "实验项目" & vbCrLf & vbCrLf & "暂不开放", baza, bazb, bazc, bazd, "", bwei)

        Bar.Value = 0
        Bar.Visible = False
        ' Khaki marks the last three rows: the ranges row, the rates row and the distribution row.
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 3 Step -1
            For k = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(k).Style.BackColor = Color.Khaki
            Next
        Next
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 95
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

#End Region

#End Region

End Class
