' Five variants compute a statistic over the draw strings in column 1 of Fm_main.Dgw_d. Each one
' picks some of the digits, adds them and keeps the sum mod 10. For each residue 0–9 it then
' reports how often the residue occurred, its longest and current absence, its longest and current
' run of consecutive hits, and its share of the rows. Every variant rebuilds Dgw_v from scratch
' with the same columns and styling, walks the source rows in order while updating five ten-slot
' counter arrays, and writes ten result rows. Bar shows progress during the walk and is hidden
' afterwards.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '[统计运算]开奖号码结果INT累计统计-总和值(横列表格)
    Private Sub S_TJ_warhe()
        ' sx holds the current row's residue. geshu counts every source row visited, blank ones
        ' included, and becomes the divisor for the frequency column. idx counts progress steps.
        Dim i As Integer, TJ As Integer, sx As Integer = 0, idx As Integer, geshu As Integer = 0
        '先清除旧的数据行,再加入行(和值共有10个)
        Dgw_v.RowCount = 0      '先清除旧的DATAGRIDVIEW的记录
        ' Dropping the columns as well as the rows lets each variant set its own first header on
        ' the same grid.
        Dgw_v.ColumnCount = 0   '先清除旧的DATAGRIDVIEW的列
        Dim Cn_zd(7) As String
        Cn_zd(0) = "开奖合值" : Cn_zd(1) = "出现次数" : Cn_zd(2) = "最大遗漏" : Cn_zd(3) = "当前遗漏"
        Cn_zd(4) = "最大连出" : Cn_zd(5) = "当前连出" : Cn_zd(6) = "开出频率" : Cn_zd(7) = "[提醒:可点表格列头排序]"
        ' Eight columns are created, but Rows.Add later fills only the first seven, so the last
        ' column carries nothing but its header text.
        Dim Col(Cn_zd.Length - 1) As DataGridViewTextBoxColumn
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        ' ColumnCount - 2 is column 6, the frequency percentage.
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        ' Widths are set for columns 0 to 6 only, so the header-only last column keeps its default
        ' width.
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        ' The bar advances once per 100 rows against a maximum of rows/100+1, so Value never
        ' exceeds Maximum. With 1000 rows it ends at 10 of 11.
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        ' These arrays are indexed by residue and all start at zero. Cou holds total hits, Cout
        ' the current absence (rows since the last hit) and Cout_max the longest absence. Ps holds
        ' the current run of consecutive hits and Cou_max the longest run.
        Dim Cou(9), Cou_max(9), Cout(9), Cout_max(9), Ps(9) As Integer, pl As Integer, Hewei As String = ""
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            geshu = geshu + 1
            ' A string compared with Nothing is equal when it is empty. A blank cell therefore
            ' jumps to the progress check without touching any counter. It still counts in geshu,
            ' which lowers every frequency, but it neither breaks runs nor lengthens absences.
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then GoTo loop1
            Hewei = Fm_main.Dgw_d.Rows(i).Cells(1).Value
            sx = 0
            ' Reads a single character at positions 2, 5, 8 and so on, up to the string length,
            ' which is the second character of each three-character group. Example: "01 23 45 67
            ' 89 10" gives 1+3+5+7+9+0 = 25, so sx = 5. Val of a space or other non-digit
            ' character yields 0.
            For pl = 2 To Hewei.Length Step 3
                sx = sx + Val(Mid(Hewei, pl, 1))
            Next
            ' Reducing mod 10 keeps sx within 0–9, the bounds of every counter array.
            sx = sx Mod 10
            ' A bounded Dim inside the loop allocates a new zeroed array on each pass, so only the
            ' current row's residue is marked 1.
            Dim ps1(9) As Integer
            Cou(sx) = Cou(sx) + 1 : ps1(sx) = 1 '总次数统计
            ' Every residue is updated on every row: the hit one closes its absence and extends
            ' its run, and the other nine close their run and extend their absence. Example for
            ' one residue over hit, hit, miss, miss, miss, hit: Ps reaches 2, the first miss sets
            ' Cou_max to 2, Cout climbs to 3, and the last hit sets Cout_max to 3 and leaves Ps at
            ' 1.
            For pl = 0 To Cou.Length - 1
                If ps1(pl) = 1 Then
                    ' An absence enters Cout_max when the digit shows up again and ends it. One
                    ' still running at the last row is folded in when the rows are written.
                    If Cout(pl) >= Cout_max(pl) Then Cout_max(pl) = Cout(pl)
                    Cout(pl) = 0
                    Ps(pl) = Ps(pl) + 1
                ElseIf ps1(pl) = 0 Then
                    ' A run enters Cou_max when it breaks. One still going at the last row is
                    ' folded in when the rows are written.
                    If Ps(pl) >= Cou_max(pl) Then Cou_max(pl) = Ps(pl)
                    Ps(pl) = 0
                    Cout(pl) = Cout(pl) + 1
                End If
            Next
' Blank rows also land here, so the bar advances on every hundredth visited row, not every
' hundredth counted row.
loop1:      If geshu Mod 100 = 0 Then
                idx = idx + 1
                Bar.Value = idx
            End If
        Next
        For TJ = 0 To 9
            Dim pl1 As String, pd_c1 As String = ""
            If Cout(TJ) >= Cout_max(TJ) Then Cout_max(TJ) = Cout(TJ)
            If Ps(TJ) >= Cou_max(TJ) Then Cou_max(TJ) = Ps(TJ)
            ' Cou / geshu is floating division, and the "00" format rounds to a whole percent
            ' padded to two digits. Example: 7 hits in 50 rows gives "14", shown as "14%"; 3 hits
            ' in 100 rows gives "03", which Val and PadLeft turn into " 3%". Anything that rounds
            ' to zero becomes "00" and is shown as "-".
            pl1 = Format(Cou(TJ) / geshu * 100, "00")
            If pl1 = "00" Then
                pd_c1 = "-"
            Else
                pl1 = Val(pl1).ToString.PadLeft(2)
                pd_c1 = pl1 & "%"
            End If
            ' Counts are written as text padded to width 3, so sorting by clicking a header orders
            ' them numerically for values below 1000. Column 0 receives the integer residue
            ' itself.
            Dgw_v.Rows.Add(TJ, Cou(TJ).ToString.PadLeft(3), Cout_max(TJ).ToString.PadLeft(3), Cout(TJ).ToString.PadLeft(3), Cou_max(TJ).ToString.PadLeft(3), Ps(TJ).ToString.PadLeft(3), pd_c1)
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' Making a cell of the residue-9 row current moves the grid to the end of the table.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '[统计运算]开奖号码结果INT累计统计-首尾和值(横列表格)
    Private Sub S_TJ_15hew()
        '先清除旧的数据行,再加入行(和值共有10个)
        Dgw_v.RowCount = 0      '先清除旧的DATAGRIDVIEW的记录
        Dgw_v.ColumnCount = 0   '先清除旧的DATAGRIDVIEW的列
        ' Repaints the form so the emptied grid is visible before the row walk starts.
        Me.Update()
        ' idx is reused as the loop index for columns, source rows and residues, so prog counts
        ' the progress steps here.
        Dim idx As Integer, geshu As Integer = 0, i As Integer, prog As Integer
        Dim Cn_zd(7) As String
        Cn_zd(0) = "首尾合值" : Cn_zd(1) = "出现次数" : Cn_zd(2) = "最大遗漏" : Cn_zd(3) = "当前遗漏"
        Cn_zd(4) = "最大连出" : Cn_zd(5) = "当前连出" : Cn_zd(6) = "开出频率" : Cn_zd(7) = "[提醒:可点表格列头排序]"
        Dim Col(Cn_zd.Length - 1) As DataGridViewTextBoxColumn
        For idx = 0 To Col.Length - 1
            Col(idx) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(idx))
            Dgw_v.Columns(idx).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(idx).HeaderText = Cn_zd(idx)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For idx = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(idx).Width = 95
        Next
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        Dim Cou(9), Cou_max(9), Cout(9), Cout_max(9), Ps(9) As Integer
        For idx = 0 To Fm_main.Dgw_d.RowCount - 1
            geshu = geshu + 1
            If Fm_main.Dgw_d.Rows(idx).Cells(1).Value.ToString = Nothing Then GoTo loop1
            Dim Hewei As String = Fm_main.Dgw_d.Rows(idx).Cells(1).Value
            ' Adds the two-character fields starting at positions 1 and 16. Example: "01 23 45 67
            ' 89 10" gives 1 + 10 = 11, so sx = 1.
            Dim sx As Integer = Val(Mid(Hewei, 1, 2)) + Val(Mid(Hewei, 16, 2))
            sx = sx Mod 10
            Dim ps1(9) As Integer
            ' The counter update matches S_TJ_warhe; only the way sx is derived differs.
            Cou(sx) = Cou(sx) + 1 : ps1(sx) = 1 '总次数统计
            For i = 0 To Cou.Length - 1
                If ps1(i) = 1 Then
                    If Cout(i) >= Cout_max(i) Then Cout_max(i) = Cout(i)
                    Cout(i) = 0
                    Ps(i) = Ps(i) + 1
                ElseIf ps1(i) = 0 Then
                    If Ps(i) >= Cou_max(i) Then Cou_max(i) = Ps(i)
                    Ps(i) = 0
                    Cout(i) = Cout(i) + 1
                End If
            Next
loop1:      If geshu Mod 100 = 0 Then
                prog = prog + 1
                Bar.Value = prog
            End If
        Next
        For idx = 0 To 9
            Dim pl1 As String, pd_c1 As String = ""
            If Cout(idx) >= Cout_max(idx) Then Cout_max(idx) = Cout(idx)
            If Ps(idx) >= Cou_max(idx) Then Cou_max(idx) = Ps(idx)
            ' Because geshu includes blank rows, the ten percentages can sum to less than 100 even
            ' before rounding.
            pl1 = Format(Cou(idx) / geshu * 100, "00")
            If pl1 = "00" Then
                pd_c1 = "-"
            Else
                pl1 = Val(pl1).ToString.PadLeft(2)
                pd_c1 = pl1 & "%"
            End If
            Dgw_v.Rows.Add(idx, Cou(idx).ToString.PadLeft(3), Cout_max(idx).ToString.PadLeft(3), Cout(idx).ToString.PadLeft(3), Cou_max(idx).ToString.PadLeft(3), Ps(idx).ToString.PadLeft(3), pd_c1)
        Next
        Bar.Value = 0 : Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '[统计运算]开奖号码结果INT累计统计-前3位和值(横列表格)
    Private Sub S_TJ_123hew()
        '先清除旧的数据行,再加入行(和值共有10个)
        Dgw_v.RowCount = 0      '先清除旧的DATAGRIDVIEW的记录
        Dgw_v.ColumnCount = 0   '先清除旧的DATAGRIDVIEW的列
        Dim Cn_zd(7) As String
        Cn_zd(0) = "前3位合值" : Cn_zd(1) = "出现次数" : Cn_zd(2) = "最大遗漏" : Cn_zd(3) = "当前遗漏"
        Cn_zd(4) = "最大连出" : Cn_zd(5) = "当前连出" : Cn_zd(6) = "开出频率" : Cn_zd(7) = "[提醒:可点表格列头排序]"
        Dim prog As Integer = 0, geshu As Integer = 0, i As Integer
        Dim Col(Cn_zd.Length - 1) As DataGridViewTextBoxColumn
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        Dim Cou(9), Cou_max(9), Cout(9), Cout_max(9), Ps(9) As Integer
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            geshu = geshu + 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then GoTo loop1
            Dim Hewei As String = Fm_main.Dgw_d.Rows(i).Cells(1).Value
            ' Adds the two-character fields starting at positions 1, 4 and 7. Example: "01 23 45
            ' 67 89 10" gives 1+23+45 = 69, so sx = 9. Only the sum mod 10 is kept, so the tens
            ' digits of the fields never change sx.
            Dim sx As Integer = Val(Mid(Hewei, 1, 2)) + Val(Mid(Hewei, 4, 2)) + Val(Mid(Hewei, 7, 2)) : sx = sx Mod 10
            Dim pl As Integer
            Dim ps1(9) As Integer
            Cou(sx) = Cou(sx) + 1 : ps1(sx) = 1 '总次数统计
            For pl = 0 To Cou.Length - 1
                If ps1(pl) = 1 Then
                    If Cout(pl) >= Cout_max(pl) Then Cout_max(pl) = Cout(pl)
                    Cout(pl) = 0
                    Ps(pl) = Ps(pl) + 1
                ElseIf ps1(pl) = 0 Then
                    If Ps(pl) >= Cou_max(pl) Then Cou_max(pl) = Ps(pl)
                    Ps(pl) = 0
                    Cout(pl) = Cout(pl) + 1
                End If
            Next
loop1:      If geshu Mod 100 = 0 Then
                prog = prog + 1
                Bar.Value = prog
            End If
        Next
        For i = 0 To 9
            ' This pl is a String, separate from the Integer pl declared inside the row loop; each
            ' is scoped to its own loop block.
            Dim pl As String, pd_c1 As String = ""
            If Cout(i) >= Cout_max(i) Then Cout_max(i) = Cout(i)
            If Ps(i) >= Cou_max(i) Then Cou_max(i) = Ps(i)
            pl = Format(Cou(i) / geshu * 100, "00")
            If pl = "00" Then
                pd_c1 = "-"
            Else
                pl = Val(pl).ToString.PadLeft(2)
                pd_c1 = pl & "%"
            End If
            Dgw_v.Rows.Add(i, Cou(i).ToString.PadLeft(3), Cout_max(i).ToString.PadLeft(3), Cout(i).ToString.PadLeft(3), Cou_max(i).ToString.PadLeft(3), Ps(i).ToString.PadLeft(3), pd_c1)
        Next
        Bar.Value = 0 : Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '[统计运算]开奖号码结果INT累计统计-中4位和值(横列表格)
    Private Sub S_TJ_234hew()
        '先清除旧的数据行,再加入行(和值共有10个)
        Dgw_v.RowCount = 0      '先清除旧的DATAGRIDVIEW的记录
        Dgw_v.ColumnCount = 0   '先清除旧的DATAGRIDVIEW的列
        Dim Cn_zd(7) As String
        Cn_zd(0) = "中4位合值" : Cn_zd(1) = "出现次数" : Cn_zd(2) = "最大遗漏" : Cn_zd(3) = "当前遗漏"
        Cn_zd(4) = "最大连出" : Cn_zd(5) = "当前连出" : Cn_zd(6) = "开出频率" : Cn_zd(7) = "[提醒:可点表格列头排序]"
        Dim prog As Integer = 0, geshu As Integer = 0, i As Integer
        Dim Col(Cn_zd.Length - 1) As DataGridViewTextBoxColumn
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '开始统计和值中4位的出现次数次数=================================================================================================================
        Dim Cou(9), Cou_max(9), Cout(9), Cout_max(9), Ps(9) As Integer
        ' Rows are walked top to bottom, so the current absence and current run reported are the
        ' values at the bottom row of Dgw_d.
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            geshu = geshu + 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then GoTo loop1
            Dim Hewei As String = Fm_main.Dgw_d.Rows(i).Cells(1).Value
            ' Adds the two-character fields starting at positions 4, 7, 10 and 13. Example: "01 23
            ' 45 67 89 10" gives 23+45+67+89 = 224, so sx = 4.
            Dim sx As Integer = Val(Mid(Hewei, 4, 2)) + Val(Mid(Hewei, 7, 2)) + Val(Mid(Hewei, 10, 2)) + Val(Mid(Hewei, 13, 2)) : sx = sx Mod 10
            Dim pl As Integer
            Dim ps1(9) As Integer
            Cou(sx) = Cou(sx) + 1 : ps1(sx) = 1 '总次数统计
            For pl = 0 To Cou.Length - 1
                If ps1(pl) = 1 Then
                    If Cout(pl) >= Cout_max(pl) Then Cout_max(pl) = Cout(pl)
                    Cout(pl) = 0
                    Ps(pl) = Ps(pl) + 1
                ElseIf ps1(pl) = 0 Then
                    If Ps(pl) >= Cou_max(pl) Then Cou_max(pl) = Ps(pl)
                    Ps(pl) = 0
                    Cout(pl) = Cout(pl) + 1
                End If
            Next
loop1:      If geshu Mod 100 = 0 Then
                prog = prog + 1
                Bar.Value = prog
            End If
        Next
        For i = 0 To 9
            Dim pl As String, pd_c1 As String = ""
            If Cout(i) >= Cout_max(i) Then Cout_max(i) = Cout(i)
            If Ps(i) >= Cou_max(i) Then Cou_max(i) = Ps(i)
            ' With 200 rows and 19 hits the quotient is 9.5, and "00" formatting rounds this to a
            ' two-digit whole number before the "%" is appended.
            pl = Format(Cou(i) / geshu * 100, "00")
            If pl = "00" Then
                pd_c1 = "-"
            Else
                pl = Val(pl).ToString.PadLeft(2)
                pd_c1 = pl & "%"
            End If
            Dgw_v.Rows.Add(i, Cou(i).ToString.PadLeft(3), Cout_max(i).ToString.PadLeft(3), Cout(i).ToString.PadLeft(3), Cou_max(i).ToString.PadLeft(3), Ps(i).ToString.PadLeft(3), pd_c1)
        Next
        Bar.Value = 0 : Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '[统计运算]开奖号码结果INT累计统计-后3位和值(横列表格)
    Private Sub S_TJ_345hew()
        '先清除旧的数据行,再加入行(和值共有10个)
        Dgw_v.RowCount = 0      '先清除旧的DATAGRIDVIEW的记录
        Dgw_v.ColumnCount = 0   '先清除旧的DATAGRIDVIEW的列
        Dim Cn_zd(7) As String
        Cn_zd(0) = "后3位合值" : Cn_zd(1) = "出现次数" : Cn_zd(2) = "最大遗漏" : Cn_zd(3) = "当前遗漏"
        Cn_zd(4) = "最大连出" : Cn_zd(5) = "当前连出" : Cn_zd(6) = "开出频率" : Cn_zd(7) = "[提醒:可点表格列头排序]"
        Dim prog As Integer = 0, geshu As Integer = 0, i As Integer
        Dim Col(Cn_zd.Length - 1) As DataGridViewTextBoxColumn
        For i = 0 To Col.Length - 1
            Col(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(i).HeaderText = Cn_zd(i)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        '开始统计和值后3位的出现次数次数=================================================================================================================
        Dim Cou(9), Cou_max(9), Cout(9), Cout_max(9), Ps(9) As Integer
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            geshu = geshu + 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then GoTo loop1
            Dim Hewei As String = Fm_main.Dgw_d.Rows(i).Cells(1).Value
            ' Adds the two-character fields starting at positions 10, 13 and 16. Example: "01 23
            ' 45 67 89 10" gives 67+89+10 = 166, so sx = 6.
            Dim sx As Integer = Val(Mid(Hewei, 10, 2)) + Val(Mid(Hewei, 13, 2)) + Val(Mid(Hewei, 16, 2)) : sx = sx Mod 10
            Dim pl As Integer
            Dim ps1(9) As Integer
            Cou(sx) = Cou(sx) + 1 : ps1(sx) = 1 '总次数统计
            For pl = 0 To Cou.Length - 1
                If ps1(pl) = 1 Then
                    If Cout(pl) >= Cout_max(pl) Then Cout_max(pl) = Cout(pl)
                    Cout(pl) = 0
                    Ps(pl) = Ps(pl) + 1
                ElseIf ps1(pl) = 0 Then
                    If Ps(pl) >= Cou_max(pl) Then Cou_max(pl) = Ps(pl)
                    Ps(pl) = 0
                    Cout(pl) = Cout(pl) + 1
                End If
            Next
loop1:      If geshu Mod 100 = 0 Then
                prog = prog + 1
                Bar.Value = prog
            End If
        Next
        For i = 0 To 9
            Dim pl As String, pd_c1 As String = ""
            ' A residue that never appears keeps Ps at 0 and ends with Cout equal to the number of
            ' counted rows, so its longest absence equals that same count.
            If Cout(i) >= Cout_max(i) Then Cout_max(i) = Cout(i)
            If Ps(i) >= Cou_max(i) Then Cou_max(i) = Ps(i)
            pl = Format(Cou(i) / geshu * 100, "00")
            If pl = "00" Then
                pd_c1 = "-"
            Else
                pl = Val(pl).ToString.PadLeft(2)
                pd_c1 = pl & "%"
            End If
            Dgw_v.Rows.Add(i, Cou(i).ToString.PadLeft(3), Cout_max(i).ToString.PadLeft(3), Cout(i).ToString.PadLeft(3), Cou_max(i).ToString.PadLeft(3), Ps(i).ToString.PadLeft(3), pd_c1)
        Next
        ' The bar is reset and hidden only after all ten rows are written.
        Bar.Value = 0 : Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
