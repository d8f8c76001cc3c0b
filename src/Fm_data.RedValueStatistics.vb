' Builds one statistics table at a time in the Dgw_v grid from the number strings in column 1 of
' Fm_main.Dgw_d. There is one procedure for each red-ball measure: AC value, scatter, slant, span,
' sum, and the gap between the third and fourth numbers. Every procedure follows the same
' sequence: it clears and rebuilds the eight grid columns, shows Bar, and scans the source rows in
' grid order while updating per-value hit counts and open miss and run streaks. It then folds the
' open streaks into the maxima and adds one row per value in a fixed range. AC, scatter and slant
' come from KFun; span, sum and gap are read directly from two-character fields at fixed
' positions. The procedures share only Dgw_v, Bar and the source grid, and each one replaces
' whatever table the previous one left.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '*************************************************************
    '统计 红球 AC值
    '*************************************************************
    Private Sub S_TJ_AC()
        ' Rows are cleared before columns so the grid is fully emptied and rebuilt on every call;
        ' nothing from an earlier table survives.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim TArray(7) As String
        TArray(0) = "红球AC值"
        TArray(1) = "出现次数"
        TArray(2) = "最大遗漏"
        TArray(3) = "当前遗漏"
        TArray(4) = "最大连出"
        TArray(5) = "当前连出"
        TArray(6) = "开出频率"
        TArray(7) = "[提醒:可点表格列头排序]"
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim M As Integer = 0
        Dim J As Integer

        ' One centered text column is created per header, and the array is sized from TArray, so
        ' adding a header here adds a column.
        Dim NewCol(TArray.Length - 1) As System.Windows.Forms.DataGridViewTextBoxColumn
        For I = 0 To NewCol.Length - 1
            NewCol(I) = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(NewCol(I))
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I).HeaderText = TArray(I)
        Next
        ' Column 0 holds the value, and columns 2 and 4 the longest miss and longest run.
        ' ColumnCount - 2 is the frequency column. The width loop stops one short of the end, so
        ' the reminder column keeps its default width.
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For I = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(I).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        ' Value steps once per 100 rows, so it ends at RowCount \ 100 and stays within this
        ' Maximum. For example, 1000 rows give Maximum 11 and Value reaches 10.
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        ' Indexed by AC value 0 to 10. CenRed counts hits, LRedTMP and LRedMax hold the open and
        ' longest miss streak, and RRedTMP and RRedMax the open and longest run. A value from
        ' KFun.F_AC outside 0 to 10 would throw on indexing.
        Dim CenRed(10) As Integer
        Dim LRedMax(10) As Integer
        Dim LRedTMP(10) As Integer
        Dim RRedMax(10) As Integer
        Dim RRedTMP(10) As Integer
        ' M counts every source row, including rows whose cell 1 is empty, and later becomes the
        ' denominator of the frequency. The "current" streaks therefore describe the last rows of
        ' Dgw_d.
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            M = M + 1
            ' An empty row neither hits nor misses any value; it only advances M and the progress
            ' count.
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                Dim Dno As String = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                Dim CenAC As Integer = KFun.F_AC(Dno, 1, 6)
                ' Recreated for each row, so exactly one entry is 1 and every other value takes
                ' the miss branch. Example: a row with AC 7 closes any miss streak of 7 and raises
                ' RRedTMP(7) by one, while the other ten values each add one to their miss streak
                ' and close any run.
                Dim RnoArray(10) As Integer
                '统计次数
                CenRed(CenAC) = CenRed(CenAC) + 1
                '遗漏
                RnoArray(CenAC) = 1
                ' For each value, a hit closes its miss streak and extends its run, and a miss
                ' closes its run and extends its miss streak. The maximums take a streak when it
                ' ends; a streak still open at the last row is folded in before the listing.
                For N = 0 To 10
                    If RnoArray(N) = 1 Then
                        If LRedTMP(N) >= LRedMax(N) Then LRedMax(N) = LRedTMP(N)
                        LRedTMP(N) = 0
                        RRedTMP(N) = RRedTMP(N) + 1
                    ElseIf RnoArray(N) = 0 Then
                        If RRedTMP(N) >= RRedMax(N) Then RRedMax(N) = RRedTMP(N)
                        RRedTMP(N) = 0
                        LRedTMP(N) = LRedTMP(N) + 1
                    End If
                Next
            End If
            '控制 Bar 步长
            If M Mod 100 = 0 Then
                ' J counts completed blocks of 100 source rows and is the only value written to
                ' Bar during the scan.
                J = J + 1
                Bar.Value = J
            End If
        Next
        ' All eleven values are listed, including ones never hit. Such a value shows a zero count
        ' and a miss streak equal to the number of non-empty rows.
        For I = 0 To 10
            Dim CenRedS As String = ""
            Dim RedR As String
            If LRedTMP(I) >= LRedMax(I) Then LRedMax(I) = LRedTMP(I) '未断的遗漏, 连出也计入最大值
            If RRedTMP(I) >= RRedMax(I) Then RRedMax(I) = RRedTMP(I)
            ' The percentage is rounded to a whole number in two digits. Example: 37 hits in 1000
            ' rows gives 3.7, formatted "04". Val then drops the leading zero and PadLeft gives "
            ' 4%". A share that rounds to 0 is shown as "-" instead.
            RedR = Format(CenRed(I) / M * 100, "00")
            If RedR = "00" Then
                CenRedS = "-"
            Else
                RedR = Val(RedR).ToString.PadLeft(2)
                CenRedS = RedR & "%"
            End If
            ' The value column receives the integer I, while the counts and streaks are strings
            ' left-padded to width 3 so they line up in the centered cells.
            Dgw_v.Rows.Add(New Object() {I, CenRed(I).ToString.PadLeft(3), _
                                LRedMax(I).ToString.PadLeft(3), LRedTMP(I).ToString.PadLeft(3), _
                                RRedMax(I).ToString.PadLeft(3), RRedTMP(I).ToString.PadLeft(3), CenRedS})
        Next

        Bar.Value = 0
        Bar.Visible = False
        ' Moves the selection to the last added row, the highest value in the range. The listing
        ' loop always adds rows, so the row exists.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '*************************************************************
    '统计 红球 散度
    '*************************************************************
    Private Sub S_TJ_Scatter()
        ' Same reset and column layout as the AC table; only the first header differs.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim TArray(7) As String
        TArray(0) = "红球散度"
        TArray(1) = "出现次数"
        TArray(2) = "最大遗漏"
        TArray(3) = "当前遗漏"
        TArray(4) = "最大连出"
        TArray(5) = "当前连出"
        TArray(6) = "开出频率"
        TArray(7) = "[提醒:可点表格列头排序]"
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim M As Integer = 0
        Dim J As Integer

        Dim NewCol(TArray.Length - 1) As System.Windows.Forms.DataGridViewTextBoxColumn
        For I = 0 To NewCol.Length - 1
            NewCol(I) = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(NewCol(I))
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I).HeaderText = TArray(I)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For I = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(I).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        ' Progress scaling matches the AC table, one step per 100 source rows.
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        ' Indexed by the value from KFun.F_scatter, 0 to 28. Only 1 to 28 get streaks and a listed
        ' row, so a result of 0 is counted in CRS(0) but never shown, and a result above 28 would
        ' throw.
        Dim CRS(28) As Integer
        Dim LRS(28) As Integer
        Dim LRT(28) As Integer
        Dim RRS(28) As Integer
        Dim RRT(28) As Integer
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            M = M + 1
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                Dim Dno As String = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                Dim CL As Integer = KFun.F_scatter(Dno, 1)
                Dim RnoArray(28) As Integer
                '统计次数
                CRS(CL) = CRS(CL) + 1
                '遗漏
                RnoArray(CL) = 1
                ' Starting at 1 leaves index 0 without streak tracking, matching the listing range
                ' below.
                For N = 1 To 28
                    If RnoArray(N) = 1 Then
                        If LRT(N) >= LRS(N) Then LRS(N) = LRT(N)
                        LRT(N) = 0
                        RRT(N) = RRT(N) + 1
                    ElseIf RnoArray(N) = 0 Then
                        If RRT(N) >= RRS(N) Then RRS(N) = RRT(N)
                        RRT(N) = 0
                        LRT(N) = LRT(N) + 1
                    End If
                Next
            End If
            '控制 Bar 步长
            If M Mod 100 = 0 Then
                J = J + 1
                Bar.Value = J
            End If
        Next
        ' Listing covers 1 to 28, so a table always has 28 rows whatever the data.
        For I = 1 To 28
            Dim CenRedS As String = ""
            Dim RedR As String
            If LRT(I) >= LRS(I) Then LRS(I) = LRT(I) '未断的遗漏, 连出也计入最大值
            If RRT(I) >= RRS(I) Then RRS(I) = RRT(I)
            ' The division uses M, which includes empty source rows, so empty rows lower every
            ' percentage.
            RedR = Format(CRS(I) / M * 100, "00")
            If RedR = "00" Then
                CenRedS = "-"
            Else
                RedR = Val(RedR).ToString.PadLeft(2)
                CenRedS = RedR & "%"
            End If
            Dgw_v.Rows.Add(New Object() {I, CRS(I).ToString.PadLeft(3), _
                                LRS(I).ToString.PadLeft(3), LRT(I).ToString.PadLeft(3), _
                                RRS(I).ToString.PadLeft(3), RRT(I).ToString.PadLeft(3), CenRedS})
        Next

        Bar.Value = 0
        Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '*************************************************************
    '统计 红球 偏度
    '*************************************************************
    Private Sub S_TJ_Slant()
        ' Same reset and layout again, with the slant header in column 0.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim TArray(7) As String
        TArray(0) = "红球偏度"
        TArray(1) = "出现次数"
        TArray(2) = "最大遗漏"
        TArray(3) = "当前遗漏"
        TArray(4) = "最大连出"
        TArray(5) = "当前连出"
        TArray(6) = "开出频率"
        TArray(7) = "[提醒:可点表格列头排序]"
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim M As Integer = 0
        Dim J As Integer

        Dim NewCol(TArray.Length - 1) As System.Windows.Forms.DataGridViewTextBoxColumn
        For I = 0 To NewCol.Length - 1
            NewCol(I) = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(NewCol(I))
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I).HeaderText = TArray(I)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For I = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(I).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        ' Indexed by the value from KFun.F_slant, 0 to 27, with only 1 to 27 tracked and listed. A
        ' result above 27 would throw.
        Dim CRS(27) As Integer
        Dim LRS(27) As Integer
        Dim LRT(27) As Integer
        Dim RRS(27) As Integer
        Dim RRT(27) As Integer
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            M = M + 1
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                Dim Dno As String = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                ' Fallback comparison string for the first row, or when the previous row's cell is
                ' empty. Otherwise the previous row in grid order supplies it.
                Dim LNo As String = "01 02 03 04 05 06"
                ' The I > 0 check guards Rows(I - 1), which would be out of range on the first
                ' row.
                If I > 0 Then
                    If Fm_main.Dgw_d.Rows(I - 1).Cells(1).Value.ToString <> vbNullString Then
                        LNo = Fm_main.Dgw_d.Rows(I - 1).Cells(1).Value
                    End If
                End If
                ' Unlike the other measures, this one depends on two rows. Reordering or filtering
                ' Dgw_d therefore changes every slant value, not just the streaks.
                Dim Cslant As Integer = KFun.F_slant(Dno, LNo, 1)
                Dim RnoArray(27) As Integer
                '统计次数
                CRS(Cslant) = CRS(Cslant) + 1
                '遗漏
                RnoArray(Cslant) = 1
                ' Tracks 1 to 27; a slant of 0 is counted in CRS(0) but gets no streak or row.
                For N = 1 To 27
                    If RnoArray(N) = 1 Then
                        If LRT(N) >= LRS(N) Then LRS(N) = LRT(N)
                        LRT(N) = 0
                        RRT(N) = RRT(N) + 1
                    ElseIf RnoArray(N) = 0 Then
                        If RRT(N) >= RRS(N) Then RRS(N) = RRT(N)
                        RRT(N) = 0
                        LRT(N) = LRT(N) + 1
                    End If
                Next
            End If
            '控制 Bar 步长
            If M Mod 100 = 0 Then
                J = J + 1
                Bar.Value = J
            End If
        Next
        ' Lists 1 to 27 with the same fold of open streaks into the maxima as the other tables.
        For I = 1 To 27
            Dim CenRedS As String = ""
            Dim RedR As String
            If LRT(I) >= LRS(I) Then LRS(I) = LRT(I) '未断的遗漏, 连出也计入最大值
            If RRT(I) >= RRS(I) Then RRS(I) = RRT(I)
            RedR = Format(CRS(I) / M * 100, "00")
            If RedR = "00" Then
                CenRedS = "-"
            Else
                RedR = Val(RedR).ToString.PadLeft(2)
                CenRedS = RedR & "%"
            End If
            Dgw_v.Rows.Add(New Object() {I, CRS(I).ToString.PadLeft(3), _
                                LRS(I).ToString.PadLeft(3), LRT(I).ToString.PadLeft(3), _
                                RRS(I).ToString.PadLeft(3), RRT(I).ToString.PadLeft(3), CenRedS})
        Next

        Bar.Value = 0
        Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '*************************************************************
    '统计 红球 跨度
    '*************************************************************
    Private Sub S_TJ_kuadu()
        ' Same reset and layout, with the span header in column 0.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim TArray(7) As String
        TArray(0) = "红球跨度"
        TArray(1) = "出现次数"
        TArray(2) = "最大遗漏"
        TArray(3) = "当前遗漏"
        TArray(4) = "最大连出"
        TArray(5) = "当前连出"
        TArray(6) = "开出频率"
        TArray(7) = "[提醒:可点表格列头排序]"
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim M As Integer = 0
        Dim J As Integer

        Dim NewCol(TArray.Length - 1) As System.Windows.Forms.DataGridViewTextBoxColumn
        For I = 0 To NewCol.Length - 1
            NewCol(I) = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(NewCol(I))
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I).HeaderText = TArray(I)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For I = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(I).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        ' Indexed directly by span, 0 to 32. A negative span or one above 32 would throw on
        ' indexing.
        Dim CenRed(32) As Integer
        Dim LRedMax(32) As Integer
        Dim LRedTMP(32) As Integer
        Dim RRedMax(32) As Integer
        Dim RRedTMP(32) As Integer
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            M = M + 1
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                Dim Dno As String = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                ' Fields are two characters at every third position, so Mid at 1 reads the first
                ' number and Mid at 16 the sixth. Example: "03 08 12 19 25 31" gives 31 - 3 = 28.
                ' The result is used as read and is not wrapped with Abs.
                Dim CenKd As Integer = Val(Mid(Dno, 16, 2)) - Val(Mid(Dno, 1, 2))
                Dim RnoArray(32) As Integer
                '统计次数
                CenRed(CenKd) = CenRed(CenKd) + 1
                '遗漏
                RnoArray(CenKd) = 1
                ' Only spans 5 to 32 are tracked and listed. A span below 5 is still counted in
                ' CenRed but has no streaks and no row.
                For N = 5 To 32
                    If RnoArray(N) = 1 Then
                        If LRedTMP(N) >= LRedMax(N) Then LRedMax(N) = LRedTMP(N)
                        LRedTMP(N) = 0
                        RRedTMP(N) = RRedTMP(N) + 1
                    ElseIf RnoArray(N) = 0 Then
                        If RRedTMP(N) >= RRedMax(N) Then RRedMax(N) = RRedTMP(N)
                        RRedTMP(N) = 0
                        LRedTMP(N) = LRedTMP(N) + 1
                    End If
                Next
            End If
            '控制 Bar 步长
            If M Mod 100 = 0 Then
                J = J + 1
                Bar.Value = J
            End If
        Next
        ' The listing starts at 5 to match the tracked range, so the table has 28 rows.
        For I = 5 To 32
            Dim CenRedS As String = ""
            Dim RedR As String
            If LRedTMP(I) >= LRedMax(I) Then LRedMax(I) = LRedTMP(I) '未断的遗漏, 连出也计入最大值
            If RRedTMP(I) >= RRedMax(I) Then RRedMax(I) = RRedTMP(I)
            RedR = Format(CenRed(I) / M * 100, "00")
            If RedR = "00" Then
                CenRedS = "-"
            Else
                RedR = Val(RedR).ToString.PadLeft(2)
                CenRedS = RedR & "%"
            End If
            Dgw_v.Rows.Add(New Object() {I, CenRed(I).ToString.PadLeft(3), _
                                LRedMax(I).ToString.PadLeft(3), LRedTMP(I).ToString.PadLeft(3), _
                                RRedMax(I).ToString.PadLeft(3), RRedTMP(I).ToString.PadLeft(3), CenRedS})
        Next

        Bar.Value = 0
        Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '*************************************************************
    '统计 红球 和值
    '*************************************************************
    Private Sub S_TJ_he()
        ' Same reset and layout, with the sum header in column 0.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim TArray(7) As String
        TArray(0) = "红球和值"
        TArray(1) = "出现次数"
        TArray(2) = "最大遗漏"
        TArray(3) = "当前遗漏"
        TArray(4) = "最大连出"
        TArray(5) = "当前连出"
        TArray(6) = "开出频率"
        TArray(7) = "[提醒:可点表格列头排序]"
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim M As Integer = 0
        Dim J As Integer

        Dim NewCol(TArray.Length - 1) As System.Windows.Forms.DataGridViewTextBoxColumn
        For I = 0 To NewCol.Length - 1
            NewCol(I) = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(NewCol(I))
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I).HeaderText = TArray(I)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For I = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(I).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        ' Indexed directly by sum, 0 to 183. A sum above 183 would throw on indexing.
        Dim CenRed(183) As Integer
        Dim LRedMax(183) As Integer
        Dim LRedTMP(183) As Integer
        Dim RRedMax(183) As Integer
        Dim RRedTMP(183) As Integer
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            M = M + 1
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                Dim Dno As String = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                ' Reset for each row so sums never carry over between rows.
                Dim CenHe As Integer = 0
                Dim To1 As Integer
                ' Step 3 visits the start of each two-character field. Example: "01 02 03 04 05
                ' 06" (length 17) reads at 1, 4, 7, 10, 13 and 16 and sums to 21. Every field in
                ' the string is added, so the sum grows with the number of fields in the cell.
                For To1 = 1 To Dno.Length Step 3
                    Dim ToS As Integer = Val(Mid(Dno, To1, 2))
                    CenHe = CenHe + ToS
                Next
                Dim RnoArray(183) As Integer
                '统计次数
                CenRed(CenHe) = CenRed(CenHe) + 1
                '遗漏
                RnoArray(CenHe) = 1
                ' Only sums 21 to 183 are tracked and listed. A smaller sum is counted in CenRed
                ' but gets no streaks and no row.
                For N = 21 To 183
                    If RnoArray(N) = 1 Then
                        If LRedTMP(N) >= LRedMax(N) Then LRedMax(N) = LRedTMP(N)
                        LRedTMP(N) = 0
                        RRedTMP(N) = RRedTMP(N) + 1
                    ElseIf RnoArray(N) = 0 Then
                        If RRedTMP(N) >= RRedMax(N) Then RRedMax(N) = RRedTMP(N)
                        RRedTMP(N) = 0
                        LRedTMP(N) = LRedTMP(N) + 1
                    End If
                Next
            End If
            '控制 Bar 步长
            If M Mod 100 = 0 Then
                J = J + 1
                Bar.Value = J
            End If
        Next
        ' Listing covers 21 to 183, giving 163 rows whether or not each sum ever occurred.
        For I = 21 To 183
            Dim CenRedS As String = ""
            Dim RedR As String
            If LRedTMP(I) >= LRedMax(I) Then LRedMax(I) = LRedTMP(I) '未断的遗漏, 连出也计入最大值
            If RRedTMP(I) >= RRedMax(I) Then RRedMax(I) = RRedTMP(I)
            ' Frequency uses the same rounding as the other tables. With many possible sums, most
            ' shares round to 0 and show "-".
            RedR = Format(CenRed(I) / M * 100, "00")
            If RedR = "00" Then
                CenRedS = "-"
            Else
                RedR = Val(RedR).ToString.PadLeft(2)
                CenRedS = RedR & "%"
            End If
            Dgw_v.Rows.Add(New Object() {I, CenRed(I).ToString.PadLeft(3), _
                                LRedMax(I).ToString.PadLeft(3), LRedTMP(I).ToString.PadLeft(3), _
                                RRedMax(I).ToString.PadLeft(3), RRedTMP(I).ToString.PadLeft(3), CenRedS})
        Next

        Bar.Value = 0
        Bar.Visible = False
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    '*************************************************************
    '统计 红球 第3,4位置 的共同 差值
    '*************************************************************
    Private Sub S_TJ_24ca()
        ' Same reset, but the columns are created before the headers are filled.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Sized as a fixed eight columns here rather than from TArray, so the header array and
        ' this array must be kept the same length by hand.
        Dim NewCol(7) As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim M As Integer = 0
        Dim J As Integer

        Dim TArray(7) As String
        TArray(0) = "3/4位差值"
        TArray(1) = "出现次数"
        TArray(2) = "最大遗漏"
        TArray(3) = "当前遗漏"
        TArray(4) = "最大连出"
        TArray(5) = "当前连出"
        TArray(6) = "开出频率"
        TArray(7) = "[提醒:可点表格列头排序]"

        For I = 0 To NewCol.Length - 1
            NewCol(I) = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(NewCol(I))
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I).HeaderText = TArray(I)
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DefaultCellStyle.ForeColor = Color.Red
        For I = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(I).Width = 95
        Next

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        ' Indexed by the gap, 0 to 28, with only 1 to 28 tracked and listed. A gap above 28 would
        ' throw.
        Dim CRS(28) As Integer
        Dim LRS(28) As Integer
        Dim LRT(28) As Integer
        Dim RRS(28) As Integer
        Dim RRT(28) As Integer
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            M = M + 1
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                Dim Dno As String = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                ' Positions 7 and 10 start the third and fourth fields. Abs makes their order
                ' irrelevant. Example: 12 and 19 give a gap of 7. Equal numbers give 0, which is
                ' counted in CRS(0) but not tracked or listed.
                Dim T3 As Integer = Val(Mid(Dno, 7, 2))
                Dim T4 As Integer = Val(Mid(Dno, 10, 2))
                Dim RC As Integer = Math.Abs(T4 - T3)
                Dim RnoArray(28) As Integer
                '统计次数
                CRS(RC) = CRS(RC) + 1
                '遗漏
                RnoArray(RC) = 1
                ' Tracks 1 to 28 in the same way as the scatter table.
                For N = 1 To 28
                    If RnoArray(N) = 1 Then
                        If LRT(N) >= LRS(N) Then LRS(N) = LRT(N)
                        LRT(N) = 0
                        RRT(N) = RRT(N) + 1
                    ElseIf RnoArray(N) = 0 Then
                        If RRT(N) >= RRS(N) Then RRS(N) = RRT(N)
                        RRT(N) = 0
                        LRT(N) = LRT(N) + 1
                    End If
                Next
            End If
            '控制 Bar 步长
            If M Mod 100 = 0 Then
                J = J + 1
                Bar.Value = J
            End If
        Next
        ' Lists gaps 1 to 28, so the table always has 28 rows.
        For I = 1 To 28
            Dim CenRedS As String = ""
            Dim RedR As String
            If LRT(I) >= LRS(I) Then LRS(I) = LRT(I) '未断的遗漏, 连出也计入最大值
            If RRT(I) >= RRS(I) Then RRS(I) = RRT(I)
            RedR = Format(CRS(I) / M * 100, "00")
            If RedR = "00" Then
                CenRedS = "-"
            Else
                RedR = Val(RedR).ToString.PadLeft(2)
                CenRedS = RedR & "%"
            End If
            Dgw_v.Rows.Add(New Object() {I, CRS(I).ToString.PadLeft(3), _
                                LRS(I).ToString.PadLeft(3), LRT(I).ToString.PadLeft(3), _
                                RRS(I).ToString.PadLeft(3), RRT(I).ToString.PadLeft(3), CenRedS})
        Next

        ' Resetting Value before hiding leaves Bar at zero for the next table, which sets a new
        ' Maximum before stepping.
        Bar.Value = 0
        Bar.Visible = False
        ' The selection lands on gap 28, the last row of the range.
        Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
