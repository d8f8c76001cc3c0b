' Builds trend tables in the Dgw_v grid from the draws listed in a source grid, one table per
' measure returned by KFun.F_slant, KFun.F_Kuadu or KFun.F_heDuan. Each routine first counts the
' non-empty draws and reads Cmb_d_q to decide how many recent draws get rows. It then walks every
' draw in order, keeping one gap counter per possible value and the largest gap each value has
' had. Finally it sorts the shown rows by period, appends footer rows with labels, hit counts and
' maximum gaps, and selects the last row. The Bar progress bar advances once per 100 source rows.
' With Option Compare Text, the checks against "-----" and "全部" are text comparisons.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The cell in column 1 of every Dgw_d row must hold a value, and an empty string marks a row
    ''' with no draw. KFun.F_slant must return 0 to 27, because that result indexes the 28 counters
    ''' and is shown in columns 3 to 30.
    ''' </summary>
    Private Sub S_zs_slant()
        '斜率统计

        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        ' Dgw_vC(30) creates 31 columns: period, draw, the slant value, and one column for each
        ' slant value 0 to 27.
        Dim Dgw_vC(30) As DataGridViewTextBoxColumn
        Dim i, j As Integer

        For i = 0 To Dgw_vC.Length - 1
            Dgw_vC(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dgw_vC(i))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 45

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dgw_v.Columns(2).HeaderText = "偏度"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For i = 3 To Dgw_v.ColumnCount - 1
            '重置前3行列的供遍历的标题
            Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dim DgwLength, nQi, nStart, nHangO, nHao_L, nHao_C, nBar_L, nW_xiangling As Integer


        nQi = 0
        nHangO = 0
        nW_xiangling = 0
        nHao_L = 0
        nBar_L = 0
        nHao_C = 0
        DgwLength = Dgw_d.RowCount - 1

        ' nQi counts only rows with a draw, so the window set below is measured in draws, not in
        ' grid rows.
        For i = 0 To DgwLength
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                nQi = nQi + 1
            End If
        Next

        ' An empty or "-----" choice shows the last 50 draws, and "全部" shows every draw. Any other
        ' text goes through Val, so text that is not a number gives 0, which means no rows.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            nStart = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            nStart = nQi
        Else
            nStart = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0 : Bar.Visible = True
        ' The maximum is one step per 100 source rows plus one, so the per-100 increments below
        ' stay within range. For example, 250 rows give a maximum of 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Each counter starts from its own fixed value rather than zero, so the first hits and the
        ' maximum gaps include these starting values. nNums holds the hit count for each value
        ' over the shown rows only.
        Dim nJG(27), nNums(27) As Integer
        nJG(0) = 99 : nJG(1) = 99 : nJG(2) = 25 : nJG(3) = 6 : nJG(4) = 1
        nJG(5) = 5 : nJG(6) = 0 : nJG(7) = 0 : nJG(8) = 38 : nJG(9) = 34
        nJG(10) = 3 : nJG(11) = 75 : nJG(12) = 16 : nJG(13) = 99 : nJG(14) = 99
        nJG(15) = 65 : nJG(16) = 26 : nJG(17) = 99 : nJG(18) = 49 : nJG(19) = 99
        nJG(20) = 99 : nJG(21) = 99 : nJG(22) = 99 : nJG(23) = 99 : nJG(24) = 99
        nJG(25) = 58 : nJG(26) = 99 : nJG(27) = 99

        Dim nXl(27) As Integer
        Dim nNum_s As String = ""
        Dim Kaijiang_s As String = ""
        ' This is the previous draw that F_slant compares against. The first draw, or a draw that
        ' follows a row with no draw, uses this default or the last non-empty previous row.
        Dim HongLast As String = "01 02 03 04 05 06"

        For i = 0 To Dgw_d.RowCount - 1
            nW_xiangling = 0
            nHao_C = nHao_C + 1

            If i > 0 Then
                If Dgw_d.Rows(i - 1).Cells(1).Value.ToString <> vbNullString Then HongLast = Dgw_d.Rows(i - 1).Cells(1).Value
            End If

            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                nHao_L = nHao_L + 1
                nNum_s = Dgw_d.Rows(i).Cells(0).Value
                Kaijiang_s = Dgw_d.Rows(i).Cells(1).Value

                ' F_slant gets the current and the previous draw, and its result is both the
                ' column index and the counter index.
                nW_xiangling = KFun.F_slant(Kaijiang_s, HongLast, 1) '偏度确定属于第几

                ' The old gap is saved as the maximum before it is reset, when this value hits;
                ' gaps still open after the last draw are taken after the loop. Example: gap 12
                ' with nXl 9 makes nXl 12.
                If nJG(nW_xiangling) >= nXl(nW_xiangling) Then nXl(nW_xiangling) = nJG(nW_xiangling)
                ' KM marks the value that was just hit, and the loop below turns it into 0 while
                ' every other counter goes up by one. For example, if value 3 had gap 4 and value
                ' 7 had gap 0, a hit on 3 leaves 3 at 0 and 7 at 1.
                nJG(nW_xiangling) = KM

                For j = 0 To nJG.Length - 1
                    If nJG(j) <> KM Then
                        nJG(j) = nJG(j) + 1
                    Else
                        nJG(j) = 0
                    End If
                Next

                ' A draw is shown only if its ordinal is above nQi - nStart. For example, with nQi
                ' 200 and nStart 50, draws 151 to 200 are shown. The counters still run over every
                ' draw, so the gaps shown include all of the history.
                If nHao_L > (nQi - nStart) Then
                    nHangO = nHangO + 1
                    Dgw_v.Rows.Add(nNum_s, Kaijiang_s, nW_xiangling)
                    For j = 0 To 27
                        ' A gap of 0 means a hit this draw, so a red "●" is shown and the hit is
                        ' counted. Gaps above 154 show as "○" instead of the number.
                        If nJG(j) = 0 Then
                            nNums(j) = nNums(j) + 1 '统计次数
                            Dgw_v.Rows(nHangO - 1).Cells(j + 3).Value = "●"
                            Dgw_v.Rows(nHangO - 1).Cells(j + 3).Style.ForeColor = Color.Red
                        ElseIf nJG(j) > 154 Then
                            Dgw_v.Rows(nHangO - 1).Cells(j + 3).Value = "○"
                        Else
                            Dgw_v.Rows(nHangO - 1).Cells(j + 3).Value = nJG(j)
                        End If
                    Next
                End If
            End If

            ' nHao_C counts every source row, including rows with no draw, which matches how
            ' Bar.Maximum was derived.
            If nHao_C Mod 100 = 0 Then
                nBar_L = nBar_L + 1
                Bar.Value = nBar_L
            End If
        Next
        ' Gaps still open after the last draw can exceed the recorded maxima, so they are compared
        ' here. Any maximum above 154 is then shown as 0.
        For j = 0 To nJG.Length - 1 '未断的遗漏
            If nJG(j) >= nXl(j) Then nXl(j) = nJG(j)
        Next

        '-----------------------------
        For i = 0 To nXl.Length - 1
            If nXl(i) > 154 Then nXl(i) = 0
        Next

        '-----------------------------
        Bar.Value = 0 : Bar.Visible = False
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' The columns are set to NotSortable so users cannot reorder them, but the code can still
        ' sort by period. The footer rows are added after the sort so they stay at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' The blank row is passed to S_setDgwData from column 3 with no data array and gray
        ' styling. The next two rows receive the hit counts and the maximum gaps.
        Dgw_v.Rows.Add() : S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("统计期", nHangO, "次数→")
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, nNums)
        Dgw_v.Rows.Add("", "历史最大遗漏") : S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, nXl)

        ' Selecting column 0 of the last row brings the footer into view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' This routine works like S_zs_slant but uses the span from KFun.F_Kuadu with no previous
    ''' draw. Span values 5 to 32 map to columns 3 to 30, so column = value - 2. For example, span
    ''' 20 goes in column 18.
    ''' </summary>
    Private Sub S_zs_kuadu()

        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim Dgw_vC(30) As DataGridViewTextBoxColumn
        Dim i, j As Integer

        For i = 0 To Dgw_vC.Length - 1
            Dgw_vC(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dgw_vC(i))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 45

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dgw_v.Columns(2).HeaderText = "跨度"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For i = 3 To Dgw_v.ColumnCount - 1
            '重置前3行列的供遍历的标题
            Dgw_v.Columns(i).HeaderText = (i + 2).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dim DgwLength, nQi, nStart, nHangO, nHao_L, nHao_C, nBar_L, nW_xiangling As Integer


        nQi = 0
        nHangO = 0
        nW_xiangling = 0
        nHao_L = 0
        nBar_L = 0
        nHao_C = 0
        DgwLength = Dgw_d.RowCount - 1

        For i = 0 To DgwLength
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                nQi = nQi + 1
            End If
        Next

        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            nStart = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            nStart = nQi
        Else
            nStart = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' The arrays cover indexes 0 to 32 so the span can index them directly. Only 5 to 32 are
        ' seeded and shown, and 0 to 4 just count upward.
        Dim nJG(32), nXl(32) As Integer
        nJG(5) = 99 : nJG(6) = 99 : nJG(7) = 99 : nJG(8) = 99 : nJG(9) = 99
        nJG(10) = 99 : nJG(11) = 99 : nJG(12) = 50 : nJG(13) = 17 : nJG(14) = 27
        nJG(15) = 35 : nJG(16) = 4 : nJG(17) = 12 : nJG(18) = 51 : nJG(19) = 1
        nJG(20) = 28 : nJG(21) = 29 : nJG(22) = 39 : nJG(23) = 11 : nJG(24) = 0
        nJG(25) = 0 : nJG(26) = 6 : nJG(27) = 21 : nJG(28) = 5 : nJG(29) = 13
        nJG(30) = 8 : nJG(31) = 54 : nJG(32) = 18

        Dim nNums(32) As Integer
        Dim nNum_s As String = ""
        Dim Kaijiang_s As String = ""

        For i = 0 To Dgw_d.RowCount - 1
            nW_xiangling = 0
            nHao_C = nHao_C + 1

            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                nHao_L = nHao_L + 1
                nNum_s = Dgw_d.Rows(i).Cells(0).Value
                Kaijiang_s = Dgw_d.Rows(i).Cells(1).Value
                nW_xiangling = KFun.F_Kuadu(Kaijiang_s, 1) '跨度

                If nJG(nW_xiangling) >= nXl(nW_xiangling) Then nXl(nW_xiangling) = nJG(nW_xiangling)
                nJG(nW_xiangling) = KM

                For j = 0 To nJG.Length - 1
                    If nJG(j) <> KM Then
                        nJG(j) = nJG(j) + 1
                    Else
                        nJG(j) = 0
                    End If
                Next


                If nHao_L > (nQi - nStart) Then
                    nHangO = nHangO + 1
                    Dgw_v.Rows.Add(nNum_s, Kaijiang_s, nW_xiangling)
                    ' Only spans 5 to 32 are written, and j - 2 maps them onto grid columns 3 to
                    ' 30.
                    For j = 5 To 32
                        If nJG(j) = 0 Then
                            nNums(j) = nNums(j) + 1 '统计次数
                            Dgw_v.Rows(nHangO - 1).Cells(j - 2).Value = "●"
                            Dgw_v.Rows(nHangO - 1).Cells(j - 2).Style.ForeColor = Color.Red
                        ElseIf nJG(j) > 154 Then
                            Dgw_v.Rows(nHangO - 1).Cells(j - 2).Value = "○"
                        Else
                            Dgw_v.Rows(nHangO - 1).Cells(j - 2).Value = nJG(j)
                        End If
                    Next
                End If
            End If

            If nHao_C Mod 100 = 0 Then
                nBar_L = nBar_L + 1
                Bar.Value = nBar_L
            End If

        Next
        For j = 0 To nJG.Length - 1 '未断的遗漏
            If nJG(j) >= nXl(j) Then nXl(j) = nJG(j)
        Next


        '-----------------------------
        For i = 0 To Dgw_v.RowCount - 1
            For j = 3 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then
                End If
            Next
        Next


        '-----------------------------
        For i = 0 To nXl.Length - 1
            If nXl(i) > 154 Then nXl(i) = 0
        Next

        '-----------------------------
        Bar.Value = 0 : Bar.Visible = False
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        ' This writes the label row by hand: column i shows span i + 2, matching the headers set
        ' above.
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i + 2).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("统计期", nHangO, "次数→")
        ' nNums(i + 2) and nXl(i + 2) undo the column offset. Column 3 shows span 5, and column 30
        ' shows span 32.
        For i = 3 To (Dgw_v.ColumnCount - 1) '列
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = nNums(i + 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 3 To (Dgw_v.ColumnCount - 1) '列
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = nXl(i + 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' This routine groups each draw's red-ball sum into five bands A to E using KFun.F_heDuan,
    ''' which must return 0 to 4. Column 3 shows the group letter and columns 4 to 8 show the gaps
    ''' for A to E. It reads Fm_main.Dgw_d, not this form's Dgw_d.
    ''' </summary>
    Private Sub S_zs_heFenzu()
        '和值分组统计
        '和值分组统计

        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i, j, nStart As Integer
        Dim Dgw_vC(8) As DataGridViewTextBoxColumn
        Dim nFenzu As Integer

        For i = 0 To Dgw_vC.Length - 1
            Dgw_vC(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dgw_vC(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 50
        Dgw_v.Columns(3).Width = 55

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖红球"
        Dgw_v.Columns(2).HeaderText = "和值"
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue

        For i = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        ' aTitle(0) labels the group-letter column 3, and aTitle(1) to aTitle(5) label columns 4
        ' to 8. That is why both header loops index aTitle(i - 3).
        Dim aTitle As String() = {"分组", "A 组 [<51,>135]", "B 组 [51-90]", "C 组 [91-105]", "D 组 [106-120]", "E 组 [121-135]"}

        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = aTitle(i - 3)
        Next
        ' This repaints the form with its new columns before the long pass over the draws begins.
        Me.Update()

        ' nFenzu_YL holds the five running gaps, which start from fixed values. nNums_ssq and
        ' nJG_max_ssq have six slots, but only indexes 0 to 4 are filled.
        Dim nNums_ssq(5), nJG_max_ssq(5), nFenzu_YL(4) As Integer
        '                 A  B  C  D  E
        nFenzu_YL(0) = 23 : nFenzu_YL(1) = 0 : nFenzu_YL(2) = 2 : nFenzu_YL(3) = 6 : nFenzu_YL(4) = 0

        Dim sFenzu_s As String() = {"A", "B", "C", "D", "E"}

        Dim nHeZhi, nQi_l, nHangO_L, nHangO_C, nHaoma_L, nHaoma_C As Integer
        nHeZhi = 0 : nQi_l = 0 : nFenzu = 0 : nHangO_L = 0 : nHangO_C = 0 : nHaoma_L = 0 : nHaoma_C = 0

        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then nQi_l = nQi_l + 1
        Next

        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            nStart = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            nStart = nQi_l
        Else
            nStart = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        '全部期数
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            nHaoma_C = nHaoma_C + 1
            Dim NumStr, Kaijiang_s As String
            NumStr = "" : Kaijiang_s = "" : nHeZhi = 0
            If Fm_main.Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                nHangO_L = nHangO_L + 1 : nHeZhi = 0

                NumStr = Fm_main.Dgw_d.Rows(i).Cells(0).Value
                Kaijiang_s = Fm_main.Dgw_d.Rows(i).Cells(1).Value

                ' The draw text must be two-digit numbers, each followed by one separator. For
                ' example, "01 02 03 04 05 06" reads positions 1, 4, 7, 10, 13 and 16, which gives
                ' a sum of 21. This sum is only displayed, because the group comes from F_heDuan.
                For j = 1 To Kaijiang_s.Length() Step 3
                    nHeZhi = nHeZhi + Val(Mid(Kaijiang_s, j, 2))
                Next

                nFenzu = KFun.F_heDuan(Kaijiang_s)
                If nFenzu_YL(nFenzu) >= nJG_max_ssq(nFenzu) Then nJG_max_ssq(nFenzu) = nFenzu_YL(nFenzu)
                nFenzu_YL(nFenzu) = KM

                For j = 0 To nFenzu_YL.Length - 1
                    If nFenzu_YL(j) <> KM Then
                        nFenzu_YL(j) = nFenzu_YL(j) + 1
                    Else
                        nFenzu_YL(j) = 0
                    End If
                Next

                ' This window works the same way as in the other two routines. Here a gap of 0
                ' shows "●" and every other gap shows its number, with no "○" limit.
                If nHangO_L > (nQi_l - nStart) Then
                    nHangO_C = nHangO_C + 1
                    Dgw_v.Rows.Add(NumStr, Kaijiang_s, nHeZhi, sFenzu_s(nFenzu)) '写入开奖号码
                    For j = 0 To (nFenzu_YL.Length - 1)
                        If nFenzu_YL(j) = 0 Then
                            nNums_ssq(j) = nNums_ssq(j) + 1 '统计次数
                            Dgw_v.Rows(nHangO_C - 1).Cells(j + 4).Value = "●"
                        Else
                            Dgw_v.Rows(nHangO_C - 1).Cells(j + 4).Value = nFenzu_YL(j)
                        End If
                    Next
                End If

            End If

            If nHaoma_C Mod 100 = 0 Then
                nHaoma_L = nHaoma_L + 1
                Bar.Value = nHaoma_L
            End If

        Next
        For j = 0 To nFenzu_YL.Length - 1 '未断的遗漏
            If nFenzu_YL(j) >= nJG_max_ssq(j) Then nJG_max_ssq(j) = nFenzu_YL(j)
        Next

        '-----------------------------
        For i = 0 To Dgw_v.RowCount - 1
            ' This loop runs before the footer rows exist, so only data rows get red hit marks.
            For j = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                End If

            Next
        Next

        For i = 0 To nJG_max_ssq.Length - 1
            If nJG_max_ssq(i) > 154 Then nJG_max_ssq(i) = 0
        Next

        '-----------------------------
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' The footer is added after sorting so it stays at the bottom. The label row uses columns
        ' 4 to 8 with titles A to E.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】") : Dgw_v.Rows.Add()

        For i = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = aTitle(i - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期", nHangO_C, "", "次数→")
        For i = 4 To (Dgw_v.ColumnCount - 1) '列
            ' Each cell shows the count, three spaces, and the rounded share of shown draws. For
            ' example, 12 hits in 50 rows gives "12   24%". When no rows are shown, the share is
            ' forced to 0.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = nNums_ssq(i - 4).ToString + Space(3) + Format(IIf(nHangO_C = 0, 0, nNums_ssq(i - 4) / nHangO_C * 100), "0") + "%"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        ' S_setDgwData starts at column 4 here to match the five group columns. Bar is hidden only
        ' after the footer has been filled.
        S_setDgwData(Dgw_v, 4, 0, Color.Khaki, Color.Black, nJG_max_ssq)

        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
