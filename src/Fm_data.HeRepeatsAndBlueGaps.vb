' Fills the Dgw_V grid with statistics on draw data, one routine per view. Each routine sets up
' columns, walks the draw rows from top to bottom, writes per-row values, then appends footer
' rows. The two sum views read the red-ball string in column 1 of Dgw_V and compare each draw with
' the row above it. The blue-ball views read the blue number, either from Dgw_V column 2 or from
' Fm_main.Dgw_d. Every routine drives the progress bar Bar one step per 100 rows, and the views
' that sort do so by column 0 before adding footers, so the footers stay last.
Option Compare Text
Option Strict Off
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    Private Sub S_TJ_fiveHe()
        '对五项和值数据进行统计
        Dim I, J, YM, WS, QS, KS, BV, KM As Integer
        Dim AH_s, bAH_s As String
        Dim A1(), A2(), A3(), A4(), A5() As Integer
        Dim TJ_HZM(), TJ_FP() As Integer
        Dim SA() As Integer

        ' Col_name holds six names for columns 2 onward and Cells(7) is written below, so the grid
        ' left by S_addcolumn_zs(7) must have exactly eight columns.
        S_addcolumn_zs(7)

        Dim Col_name(5) As String
        Col_name(0) = "开奖合"
        Col_name(1) = "首尾合"
        Col_name(2) = "前3位合"
        Col_name(3) = "中4位合"
        Col_name(4) = "后3位合"
        Col_name(5) = "与上期重合数"

        For I = 2 To Dgw_V.ColumnCount - 1
            Dgw_V.Columns(I).HeaderText = Col_name(I - 2)
        Next
        Dgw_V.Columns(Dgw_V.ColumnCount - 2).DividerWidth = 1
        Dgw_V.Columns(Dgw_V.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue

        KS = 0
        QS = 0

        Bar.Value = 0
        Bar.Visible = True
        ' The bar gets one step per 100 rows plus one spare: 1,250 rows gives Maximum 13, and it
        ' reaches 12 at row 1,200.
        Bar.Maximum = Int(Dgw_V.RowCount / 100) + 1

        AH_s = "" : bAH_s = ""
        ' A1 to A5 count how often each last digit 0-9 comes up for each of the five sums, and
        ' TJ_HZM counts how many rows had 0 to 5 sums equal to the row above.
        ReDim A1(9), A2(9), A3(9), A4(9), A5(9), TJ_HZM(5)

        For I = 0 To Dgw_V.RowCount - 1
            AH_s = ""
            bAH_s = ""

            QS = QS + 1
            ' Comparing with Nothing treats it as an empty string, so rows with no draw string are
            ' skipped by every tally. They still count in QS for the bar, while KS counts only
            ' rows used and is the divisor for the percentages below.
            If Dgw_V.Rows(I).Cells(1).Value.ToString <> Nothing Then
                KS = KS + 1

                AH_s = Dgw_V.Rows(I).Cells(1).Value
                ReDim SA(4), TJ_FP(4)

                J = 0 : YM = 0
                ' The first row has no row above, so TJ_FP stays all zero and its sums are
                ' compared against zeros.
                If I > 0 Then
                    bAH_s = Dgw_V.Rows(I - 1).Cells(1).Value

                    ' Each ball is two characters followed by a separator, and J numbers balls
                    ' from 1. The five tests sort ball J into the same groups as the SA loop
                    ' below, so both arrays line up index by index.
                    For WS = 1 To bAH_s.Length Step 3
                        J = J + 1
                        KM = Int(Mid(bAH_s, WS, 2))
                        TJ_FP(0) = TJ_FP(0) + KM
                        If J < 4 Then TJ_FP(2) = TJ_FP(2) + KM
                        If J > 3 Then TJ_FP(4) = TJ_FP(4) + KM
                        If J > 1 And J < 6 Then TJ_FP(3) = TJ_FP(3) + KM
                        If J = 1 Or J = 6 Then TJ_FP(1) = TJ_FP(1) + KM
                    Next

                    ' Keeping only the last digit makes the previous draw's sums directly
                    ' comparable with SA.
                    TJ_FP(0) = TJ_FP(0) Mod 10
                    TJ_FP(1) = TJ_FP(1) Mod 10
                    TJ_FP(2) = TJ_FP(2) Mod 10
                    TJ_FP(3) = TJ_FP(3) Mod 10
                    TJ_FP(4) = TJ_FP(4) Mod 10
                End If

                ' Example draw 01 05 12 20 28 33 gives: all six 99→9, first+sixth 34→4, first
                ' three 18→8, positions 2-5 65→5, positions 4-6 81→1.
                J = 0
                For WS = 1 To AH_s.Length Step 3
                    J = J + 1
                    KM = Int(Mid(AH_s, WS, 2))
                    SA(0) = SA(0) + KM
                    If J < 4 Then SA(2) = SA(2) + KM
                    If J > 3 Then SA(4) = SA(4) + KM
                    If J > 1 And J < 6 Then SA(3) = SA(3) + KM
                    If J = 1 Or J = 6 Then SA(1) = SA(1) + KM
                Next

                ' After Mod 10 each sum is 0-9, which is what lets it index the ten-slot tallies
                ' A1 to A5.
                SA(0) = SA(0) Mod 10
                SA(1) = SA(1) Mod 10
                SA(2) = SA(2) Mod 10
                SA(3) = SA(3) Mod 10
                SA(4) = SA(4) Mod 10

                A1(SA(0)) = A1(SA(0)) + 1
                A2(SA(1)) = A2(SA(1)) + 1
                A3(SA(2)) = A3(SA(2)) + 1
                A4(SA(3)) = A4(SA(3)) + 1
                A5(SA(4)) = A5(SA(4)) + 1

                YM = 0
                ' YM counts sums that repeat from the row above. If only the all-balls and
                ' first-three digits repeat, YM is 2 and TJ_HZM(2) grows by one.
                For WS = 0 To 4
                    If SA(WS) = TJ_FP(WS) Then
                        YM = YM + 1
                    End If
                Next
                TJ_HZM(YM) = TJ_HZM(YM) + 1
                ' Cells 2-6 take SA(0)-SA(4), and a digit repeated from the row above is drawn red
                ' and bold.
                For WS = 2 To 6
                    Dgw_V.Rows(I).Cells(WS).Value = SA(WS - 2)
                    If SA(WS - 2) = TJ_FP(WS - 2) Then
                        Dgw_V.Rows(I).Cells(WS).Style.ForeColor = Color.Red
                        Dgw_V.Rows(I).Cells(WS).Style.Font = New Font("宋体", 9, Drawing.FontStyle.Bold)
                    End If
                Next

                Dgw_V.Rows(I).Cells(7).Value = YM
                ' Only a count of exactly one is bolded, and the cell keeps the column's blue
                ' default colour.
                If YM = 1 Then Dgw_V.Rows(I).Cells(7).Style.Font = New Font("宋体", 9, Drawing.FontStyle.Bold)
            End If

            If QS Mod 100 = 0 Then
                BV = BV + 1
                Bar.Value = BV
            End If
        Next

        For I = 0 To Dgw_V.ColumnCount - 1
            Dgw_V.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_V.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting happens before the footer rows are added, so those rows stay at the bottom.
        Dgw_V.Sort(Dgw_V.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' Footer: a label row with green cells, a row repeating the column names, then a tall
        ' summary row.
        Dgw_V.Rows.Add("开奖期")
        For WS = 2 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Style.BackColor = Color.PaleGreen
        Next
        Dgw_V.Rows.Add()
        For WS = 2 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Value = Col_name(WS - 2)
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Style.ForeColor = Color.Black
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Style.BackColor = Color.Gainsboro
        Next

        Dim TJ_ST(4) As String
        For J = 0 To 9
            ' Each line shows the digit, its count padded to three, and its share of KS rounded to
            ' a whole percent. With KS = 120 and A1(3) = 12, the 【3】 line shows 12 and 10%.
            TJ_ST(0) = TJ_ST(0) & "【" & J.ToString & "】" & A1(J).ToString.PadLeft(3) & Format(A1(J) / KS * 100, "0").PadLeft(4) & "%" + vbCrLf
            TJ_ST(1) = TJ_ST(1) & "【" & J.ToString & "】" & A2(J).ToString.PadLeft(3) & Format(A2(J) / KS * 100, "0").PadLeft(4) & "%" + vbCrLf
            TJ_ST(2) = TJ_ST(2) & "【" & J.ToString & "】" & A3(J).ToString.PadLeft(3) & Format(A3(J) / KS * 100, "0").PadLeft(4) & "%" + vbCrLf
            TJ_ST(3) = TJ_ST(3) & "【" & J.ToString & "】" & A4(J).ToString.PadLeft(3) & Format(A4(J) / KS * 100, "0").PadLeft(4) & "%" + vbCrLf
            TJ_ST(4) = TJ_ST(4) & "【" & J.ToString & "】" & A5(J).ToString.PadLeft(3) & Format(A5(J) / KS * 100, "0").PadLeft(4) & "%" + vbCrLf
        Next

        Dim TJ_HM1 As String = ""
        For J = 0 To 5
            ' Same layout, one line per repeat count 0 to 5.
            TJ_HM1 = TJ_HM1 & "【" & J.ToString & "】" & TJ_HZM(J).ToString.PadLeft(3) & Format(TJ_HZM(J) / KS * 100, "0").PadLeft(4) & "%" + vbCrLf
        Next

        Dgw_V.Rows.Add("统计期数", KS, TJ_ST(0), TJ_ST(1), TJ_ST(2), TJ_ST(3), TJ_ST(4), TJ_HM1)
        Bar.Value = 0
        Bar.Visible = False

        For I = 0 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
        Next
        ' Height 130 leaves room for the ten lines in each summary cell.
        Dgw_V.Rows(Dgw_V.RowCount - 1).Height = 130

        If Dgw_V.RowCount > 0 Then
            Dgw_V.CurrentCell = Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Like the five-sum view, but with sixteen values per draw, each from Fm_main.F_spec_allhe
    ''' with the column name as its second argument, so editing a Col_name entry changes what is
    ''' passed. The count of values equal to the row above, 0 to 16, goes in the last column.
    ''' </summary>
    Private Sub S_TJ_SixteenHe()
        Dim I, J, YM, WS, QS, KS, BV As Integer
        Dim AH_s, bAH_s As String
        Dim TJ_HZM() As Integer
        Dim SA(), bSA() As Integer

        ' Col_name has 17 names for columns 2 onward and SA fills columns 2 to ColumnCount-2, so
        ' the grid must end up with 19 columns.
        S_addcolumn_zs(18)

        Dim Col_name(16) As String
        Col_name(0) = "投注合"
        Col_name(1) = "大码合"
        Col_name(2) = "小码合"
        Col_name(3) = "奇码合"
        Col_name(4) = "偶码合"
        Col_name(5) = "质码合"
        Col_name(6) = "合码合"
        Col_name(7) = "大尾合"
        Col_name(8) = "小尾合"
        Col_name(9) = "奇尾合"
        Col_name(10) = "偶尾合"
        Col_name(11) = "合尾合"
        Col_name(12) = "质尾合"
        Col_name(13) = "跨度合"
        Col_name(14) = "间距合"
        Col_name(15) = "尾位积合"
        Col_name(16) = "重合数"

        For I = 2 To Dgw_V.ColumnCount - 1
            Dgw_V.Columns(I).HeaderText = Col_name(I - 2)
        Next
        Dgw_V.Columns(Dgw_V.ColumnCount - 2).DividerWidth = 1
        Dgw_V.Columns(Dgw_V.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue

        KS = 0
        QS = 0

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_V.RowCount / 100) + 1

        AH_s = "" : bAH_s = ""
        ' TJ_HZM has one slot for each possible match count, 0 to 16.
        ReDim TJ_HZM(16)

        For I = 0 To Dgw_V.RowCount - 1
            AH_s = ""
            bAH_s = ""

            QS = QS + 1
            If Dgw_V.Rows(I).Cells(1).Value.ToString <> Nothing Then
                KS = KS + 1

                AH_s = Dgw_V.Rows(I).Cells(1).Value
                ' bSA holds the previous draw's sums and SA holds the current draw's sums, as
                ' bAH_s and AH_s hold the two draws.
                ReDim SA(15), bSA(15)

                ' On the first row bAH_s stays empty and is still passed to F_spec_allhe for bSA.
                If I > 0 Then
                    bAH_s = Dgw_V.Rows(I - 1).Cells(1).Value
                End If

                ' Col_name.Length - 2 is 15, so J runs 0-15 and leaves out the last name, which
                ' labels the match-count column.
                For J = 0 To Col_name.Length - 2
                    bSA(J) = Fm_main.F_spec_allhe(bAH_s, Col_name(J))
                    SA(J) = Fm_main.F_spec_allhe(AH_s, Col_name(J))
                Next

                YM = 0
                For WS = 0 To 15
                    If SA(WS) = bSA(WS) Then
                        YM = YM + 1
                    End If
                Next
                TJ_HZM(YM) = TJ_HZM(YM) + 1
                ' With 19 columns this writes cells 2-17 from SA(0)-SA(15), marking repeats red
                ' and bold.
                For WS = 2 To Dgw_V.ColumnCount - 2
                    Dgw_V.Rows(I).Cells(WS).Value = SA(WS - 2)
                    If SA(WS - 2) = bSA(WS - 2) Then
                        Dgw_V.Rows(I).Cells(WS).Style.ForeColor = Color.Red
                        Dgw_V.Rows(I).Cells(WS).Style.Font = New Font("宋体", 9, Drawing.FontStyle.Bold)
                    End If
                Next

                Dgw_V.Rows(I).Cells(Dgw_V.ColumnCount - 1).Value = YM
                ' Here a count of zero is bold and any repeat turns the count red, the reverse
                ' emphasis of the five-sum view.
                If YM = 0 Then
                    Dgw_V.Rows(I).Cells(Dgw_V.ColumnCount - 1).Style.Font = New Font("宋体", 9, Drawing.FontStyle.Bold)
                Else
                    Dgw_V.Rows(I).Cells(Dgw_V.ColumnCount - 1).Style.ForeColor = Color.Red
                End If
            End If

            If QS Mod 100 = 0 Then
                BV = BV + 1
                Bar.Value = BV
            End If
        Next

        For I = 0 To Dgw_V.ColumnCount - 1
            Dgw_V.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_V.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_V.Sort(Dgw_V.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_V.Rows.Add("开奖期")
        For WS = 2 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Style.BackColor = Color.PaleGreen
        Next
        ' This names row becomes the last row, so the Khaki background and height 50 set below
        ' land on it and replace its Gainsboro background.
        Dgw_V.Rows.Add()
        For WS = 2 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Value = Col_name(WS - 2)
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Style.ForeColor = Color.Blue
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(WS).Style.BackColor = Color.Gainsboro
        Next

        Bar.Value = 0
        Bar.Visible = False

        For I = 0 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
        Next
        Dgw_V.Rows(Dgw_V.RowCount - 1).Height = 50

        If Dgw_V.RowCount > 0 Then
            Dgw_V.CurrentCell = Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Marks each row's blue ball, read from cell 2 with Val, with "●" in the column for that ball
    ''' and counts hits per ball in A1. No sort is applied, so rows keep their order.
    ''' </summary>
    Private Sub S_zs_jb_h()
        S_addcolumn_zs_h(18)

        Dim I, J, QS, YM, KM As Integer
        Dim A1(16) As Integer

        For I = 3 To Dgw_V.ColumnCount - 1
            ' Columns 3-18 stand for balls 01-16, the header being the column index minus 2.
            Dgw_V.Columns(I).HeaderText = (I - 2).ToString("#00")
            Dgw_V.Columns(I).DefaultCellStyle.ForeColor = Color.Blue
        Next
        ' Columns 7-10 and 15-18, balls 05-08 and 13-16, get a light blue band.
        For I = 7 To 10
            Dgw_V.Columns(I).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_V.Columns(I + 8).DefaultCellStyle.BackColor = Color.LightBlue
        Next
        ' Dividers after columns 6, 10, 14 and 18 split the balls into groups of four.
        For I = 6 To Dgw_V.ColumnCount - 1 Step 4
            Dgw_V.Columns(I).DividerWidth = 1
        Next
        ' Repaints the new headers before the long row loop.
        Me.Update()

        YM = 0
        QS = 0
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_V.RowCount / 100) + 1

        For I = 0 To Dgw_V.RowCount - 1
            QS = QS + 1
            ' Val gives 0 for an empty or non-numeric cell, which is counted in A1(0) and marks
            ' nothing. A1 has slots 0-16, so the value must stay in that range.
            KM = Val(Dgw_V.Rows(I).Cells(2).Value.ToString)
            A1(KM) = A1(KM) + 1

            For J = 1 To 16
                If KM = J Then
                    Dgw_V.Rows(I).Cells(J + 2).Value = "●"
                End If
            Next

            If QS Mod 100 = 0 Then
                YM = YM + 1
                Bar.Value = YM
            End If
        Next
        Dgw_V.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_V.Rows.Add()
        For I = 3 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Value = (I - 2).ToString("00")
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
        Next
        ' QS here counts every row, including those whose blue cell gave 0.
        Dgw_V.Rows.Add("统计期", QS, "次数")
        For I = 3 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Value = A1(I - 2)
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
        Next

        Bar.Value = 0
        Bar.Visible = False

        If Dgw_V.RowCount > 0 Then
            Dgw_V.CurrentCell = Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(0)

        End If

    End Sub
    ''' <summary>
    ''' Builds a blue-ball gap table from Fm_main.Dgw_d after emptying Dgw_V and creating 19
    ''' columns: period, red balls, blue ball, then balls 01-16. Every source draw updates a running
    ''' gap per ball in SX and a longest gap in A3, but rows are added only for the last QS draws. A
    ''' cell shows "●" when its ball was drawn and otherwise the number of draws since it last came
    ''' up.
    ''' </summary>
    Private Sub S_zs_yl_h()
        Dgw_V.RowCount = 0
        Dgw_V.ColumnCount = 0

        Dim TestColumn(18) As DataGridViewTextBoxColumn
        Dim I, J, KMS, QS, KS, JS, CS, YM As Integer
        Dim A1(16), A3(16) As Integer

        For I = 0 To TestColumn.Length - 1
            TestColumn(I) = New DataGridViewTextBoxColumn()
            Dgw_V.Columns.Add(TestColumn(I))
        Next
        Dim SX() As Integer

        Dgw_V.Columns(0).Width = 60
        Dgw_V.Columns(1).Width = 120
        Dgw_V.Columns(2).Width = 50
        Dgw_V.Columns(0).DividerWidth = 1
        Dgw_V.Columns(2).DividerWidth = 1

        Dgw_V.Columns(0).HeaderText = "期号"
        Dgw_V.Columns(1).HeaderText = "开奖红球"
        Dgw_V.Columns(2).HeaderText = "蓝球"

        Dgw_V.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_V.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_V.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_V.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_V.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        For I = 3 To Dgw_V.ColumnCount - 1
            Dgw_V.Columns(I).HeaderText = (I - 2).ToString("#00")
            Dgw_V.Columns(I).DefaultCellStyle.ForeColor = Color.Gray
        Next
        For I = 7 To 10
            Dgw_V.Columns(I).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_V.Columns(I + 8).DefaultCellStyle.BackColor = Color.LightBlue
        Next
        For I = 6 To Dgw_V.ColumnCount - 1 Step 4
            Dgw_V.Columns(I).DividerWidth = 1
        Next
        Me.Update()

        ReDim SX(16)
        ' SX(1)-SX(16) seed each ball's gap before the first draw is read, so shown gaps and A3
        ' carry on from these values.
        SX(1) = 12 : SX(2) = 28 : SX(3) = 8 : SX(4) = 7 : SX(5) = 0
        SX(6) = 16 : SX(7) = 70 : SX(8) = 44 : SX(9) = 6 : SX(10) = 14
        SX(11) = 62 : SX(12) = 10 : SX(13) = 23 : SX(14) = 0 : SX(15) = 3 : SX(16) = 2

        JS = 0 : KMS = 0 : KS = 0 : CS = 0 : YM = 0

        ' KMS counts source rows with a red-ball string and is the total the display window is
        ' measured against.
        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            If Fm_main.Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                KMS = KMS + 1
            End If
        Next
        ' Blank or "-----" gives 50 draws and "全部" gives all KMS. Any other text goes through Val,
        ' so text without a leading number gives 0 and no rows are shown.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            QS = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            QS = KMS
        Else
            QS = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' The bar tracks source rows in Fm_main.Dgw_d, each one counted in KS, not the rows shown.
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1

        For I = 0 To Fm_main.Dgw_d.RowCount - 1
            KS = KS + 1
            Dim QH, HQ, HQ_h As String

            QH = "" : HQ = "" : HQ_h = ""

            If Fm_main.Dgw_d.Rows(I).Cells(2).Value.ToString <> Nothing Then
                JS = JS + 1

                QH = Fm_main.Dgw_d.Rows(I).Cells(0).Value
                HQ = Fm_main.Dgw_d.Rows(I).Cells(1).Value
                HQ_h = Fm_main.Dgw_d.Rows(I).Cells(2).Value

                ' Before the drawn ball's gap is reset it is the run that just ended, so A3 keeps
                ' it if it is the longest so far.
                If SX(Val(HQ_h)) >= A3(Val(HQ_h)) Then A3(Val(HQ_h)) = SX(Val(HQ_h))

                ' KM is not declared in this method. The drawn ball's gap is set to KM, then the
                ' loop zeroes every gap equal to KM and adds one to the rest. If ball 7 is drawn
                ' and ball 3 stood at 8, ball 7 becomes 0 and ball 3 becomes 9.
                SX(Val(HQ_h)) = KM
                For J = 1 To SX.Length - 1
                    If SX(J) <> KM Then
                        SX(J) = SX(J) + 1
                    Else
                        SX(J) = 0
                    End If
                Next
                ' Only the last QS counted draws are added: with KMS = 200 and QS = 50, draws
                ' 151-200 are shown. KMS counts filled red-ball cells while JS counts filled
                ' blue-ball cells.
                If JS > KMS - QS Then
                    CS = CS + 1
                    Dgw_V.Rows.Add(QH, HQ, HQ_h)
                    For J = 1 To SX.Length - 1
                        If SX(J) = 0 Then
                            A1(J) = A1(J) + 1
                            ' CS - 1 is the index of the row just added, because Dgw_V was emptied
                            ' at the start and nothing else adds rows before this.
                            Dgw_V.Rows(CS - 1).Cells(J + 2).Value = "●"
                        Else
                            Dgw_V.Rows(CS - 1).Cells(J + 2).Value = SX(J)
                        End If
                    Next
                End If
            End If

            If KS Mod 100 = 0 Then
                YM = YM + 1
                Bar.Value = YM
            End If
        Next

        ' A second pass colours every "●" blue over the gray default of the ball columns.
        For I = 0 To Dgw_V.RowCount - 1
            For J = 3 To Dgw_V.ColumnCount - 1
                If Dgw_V.Rows(I).Cells(J).Value.ToString = "●" Then
                    Dgw_V.Rows(I).Cells(J).Style.ForeColor = Color.Blue
                End If
            Next
        Next

        For I = 0 To Dgw_V.ColumnCount - 1
            Dgw_V.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_V.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_V.Sort(Dgw_V.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_V.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_V.Rows.Add()
        For I = 3 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Value = (I - 2).ToString("00")
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
        Next
        ' CS is the number of draws shown, and A1 counts hits only within those rows.
        Dgw_V.Rows.Add("统计期", CS, "次数→")
        For I = 3 To Dgw_V.ColumnCount - 1
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Value = A1(I - 2)
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
        Next
        ' A3 covers every draw read and the starting gaps, not just the rows shown, and a gap
        ' still open after the last draw is folded in here.
        Dgw_V.Rows.Add("", "历史最大遗漏")
        For I = 3 To Dgw_V.ColumnCount - 1
            If SX(I - 2) >= A3(I - 2) Then A3(I - 2) = SX(I - 2)
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Value = A3(I - 2)
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
            Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        Bar.Value = 0
        Bar.Visible = False

        If Dgw_V.RowCount > 0 Then
            Dgw_V.CurrentCell = Dgw_V.Rows(Dgw_V.RowCount - 1).Cells(0)
        End If
    End Sub
End Class
