' Builds a pattern-statistics grid in Dgw_v from the draw rows in Dgw_d. S_zs_numsB classifies
' each row that has a result in five ways: units digits below 5, units digits for which
' KFun.F_zh_int gives 0, positions repeating the previous draw, adjacent pairs rising by 1, and
' the KFun.F_SpecLink value. For each classification it advances a per-value absence counter and
' keeps the longest absence seen. Only the last cx non-empty rows are written out, followed by
' summary rows with hit counts and longest absences. Under Option Compare Text, string tests such
' as the Cmb_d_q checks compare as text rather than binary.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "形态统计表"
    Private Sub S_zs_numsB()
        Dim i As Integer, j As Integer
        ' qc counts non-empty rows processed so far, dqc counts rows written to Dgw_v, b is the
        ' total of non-empty rows and cx is how many of the last ones to display; Bar_c and qc2
        ' drive the progress bar.
        Dim qc As Integer = 0, cx As Integer = 0, dqc As Integer = 0, b As Integer = 0
        Dim qc2 As Integer = 0, Bar_c As Integer = 0
        Dim zd_qh As String = "", zd_kjjg As String = ""
        ' Serves as the previous draw when the first row is processed; later it takes the prior
        ' row's result. Results are read as two-character numbers every third character, so "01 02
        ' 03 04 05 06" gives 1, 2, 3, 4, 5, 6.
        Dim kjjg_1 As String = "01 02 03 04 05 06"
        ' Absence counts carried into the first processed row, one slot per category value 0 to 6;
        ' they enter the longest-absence totals once that category is hit, or after the last row.
        Dim lcm_all() As Integer = {0, 0, 1, 0, 8, 19, 18}
        ' Starting counts of the same kind for the other four classifications, in the order kjx(1)
        ' to kjx(4).
        Dim qm_gw() As Integer = {38, 9, 0, 1, 7, 3, 99}
        Dim lfl_hz() As Integer = {0, 3, 0, 99, 16, 99, 99}
        Dim lzs_pp() As Integer = {0, 0, 2, 1, 99, 99, 99}
        Dim lzs_xw() As Integer = {0, 0, 0, 0, 0, 0, 0}
        ' The *_pp arrays count hits per value but only on displayed rows, while the lzs_* arrays
        ' hold the longest absence per value over all rows.
        Dim lcm_pp(6) As Integer, qm_pp(6) As Integer, lfl_pp(6) As Integer, lh_pp(6) As Integer, dl_pp(6) As Integer
        Dim lzs_all(6) As Integer, lzs_gw(6) As Integer, lzs_hz(6) As Integer, lzs_js_pp(6) As Integer, lzs_js_xw(6) As Integer

        '-------------------------
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0

        ' 35 columns: 0 is the period, 1 the result, then blocks 2-8, 9-15 and 16-22 for values
        ' 0-6 of the first three classifications, and 23-28 and 29-34 for values 0-5 of the last
        ' two; DividerWidth marks the block borders.
        Dim tab_columns(34) As DataGridViewTextBoxColumn

        For i = 0 To tab_columns.Length - 1
            tab_columns(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(tab_columns(i))
        Next

        Dgw_v.Columns(0).Width = 55 : Dgw_v.Columns(1).Width = 120

        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖结果"
        Dgw_v.Columns(8).DividerWidth = 1
        Dgw_v.Columns(15).DividerWidth = 1
        Dgw_v.Columns(22).DividerWidth = 1
        Dgw_v.Columns(28).DividerWidth = 1

        For i = 2 To 8
            Dgw_v.Columns(i).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 7).HeaderText = (i - 2).ToString
            Dgw_v.Columns(i + 14).HeaderText = (i - 2).ToString
        Next

        For i = 23 To 28
            Dgw_v.Columns(i).HeaderText = (i - 23).ToString
            Dgw_v.Columns(i + 6).HeaderText = (i - 23).ToString
        Next

        Dgw_v.Columns(2).HeaderText = "小尾" & vbCrLf & Dgw_v.Columns(2).HeaderText
        Dgw_v.Columns(9).HeaderText = "合尾" & vbCrLf & Dgw_v.Columns(9).HeaderText
        Dgw_v.Columns(16).HeaderText = "匹配" & vbCrLf & Dgw_v.Columns(16).HeaderText
        Dgw_v.Columns(23).HeaderText = "连号" & vbCrLf & Dgw_v.Columns(23).HeaderText
        Dgw_v.Columns(29).HeaderText = "对连" & vbCrLf & Dgw_v.Columns(29).HeaderText

        For i = 2 To Dgw_v.Columns.Count - 1
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        For i = 9 To 15
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        For i = 23 To 28
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        '-------------------------------
        For i = 0 To Dgw_d.RowCount - 1
            ' Blank results are skipped here and again in the main loop, so they neither advance
            ' any counter nor appear in the grid.
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then b = b + 1
        Next

        ' Empty or "-----" shows the last 50 rows and "全部" all of them. Any other text goes
        ' through Val, so non-numeric text gives 0 and no rows, and a number above b shows
        ' everything because b - cx goes negative.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            cx = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            cx = b
        Else
            cx = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0 : Bar.Visible = True
        ' One bar step per 100 rows: 250 rows give Maximum 3, and the value reaches 2 at the 200th
        ' row.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        For i = 0 To Dgw_d.RowCount - 1
            Bar_c += 1
            zd_qh = "" : zd_kjjg = ""
            ' A blank previous row leaves kjjg_1 unchanged, so the comparison falls back to the
            ' last non-empty result before it.
            If i > 0 Then If Not Dgw_d.Rows(i - 1).Cells(1).Value.ToString = Nothing Then kjjg_1 = Dgw_d.Rows(i - 1).Cells(1).Value

            Dim kj0(5) As Integer
            For j = 1 To kjjg_1.Length Step 3
                ' (j + 2) / 3 - 1 maps character positions 1, 4, 7, 10, 13, 16 to slots 0 to 5.
                kj0((j + 2) / 3 - 1) = Val(Mid(kjjg_1, j, 2))
            Next
            '--------------------------
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                qc += 1
                zd_qh = Dgw_d.Rows(i).Cells(0).Value
                zd_kjjg = Dgw_d.Rows(i).Cells(1).Value
                Dim kj(5) As Integer
                For j = 1 To zd_kjjg.Length Step 3
                    kj((j + 2) / 3 - 1) = Val(Mid(zd_kjjg, j, 2))
                Next
                Dim kjx(4) As Integer
                ' Starting at 2 in steps of 3 reads the second digit of each number, its units
                ' digit; kjx(0) counts units digits 0 to 4.
                For j = 2 To zd_kjjg.Length Step 3
                    Dim kj_w As Integer = Val(Mid(zd_kjjg, j, 1))
                    If kj_w < 5 Then kjx(0) += 1
                    ' kjx(1) counts units digits for which KFun.F_zh_int returns 0.
                    If KFun.F_zh_int(kj_w) = 0 Then kjx(1) += 1
                Next
                ' kjx(2) counts slots equal to the same slot of the previous draw, so it ranges
                ' from 0 to 6.
                For j = 0 To kj.Length - 1
                    If kj(j) = kj0(j) Then kjx(2) += 1
                Next
                ' Counts adjacent slots that rise by exactly 1, so "03 04 05 10 20 30" gives 2;
                ' the range is 0 to 5.
                For j = 0 To 4
                    If kj(j + 1) - kj(j) = 1 Then kjx(3) += 1
                Next

                kjx(4) = KFun.F_SpecLink(zd_kjjg) '特殊连关系（1：小尾-小尾；2：小尾-大尾；3：大尾-大尾）

                '最大遗漏数---------------------------
                If lcm_all(kjx(0)) >= lzs_all(kjx(0)) Then lzs_all(kjx(0)) = lcm_all(kjx(0))
                ' Each hit value's running absence is compared with its stored maximum before the
                ' counter is reset, so every completed gap enters the totals once.
                If qm_gw(kjx(1)) >= lzs_gw(kjx(1)) Then lzs_gw(kjx(1)) = qm_gw(kjx(1))
                If lfl_hz(kjx(2)) >= lzs_hz(kjx(2)) Then lzs_hz(kjx(2)) = lfl_hz(kjx(2))
                If lzs_pp(kjx(3)) >= lzs_js_pp(kjx(3)) Then lzs_js_pp(kjx(3)) = lzs_pp(kjx(3))
                If lzs_xw(kjx(4)) >= lzs_js_xw(kjx(4)) Then lzs_js_xw(kjx(4)) = lzs_xw(kjx(4))
                '----------------------------------------
                lcm_all(kjx(0)) = KM : qm_gw(kjx(1)) = KM : lfl_hz(kjx(2)) = KM : lzs_pp(kjx(3)) = KM : lzs_xw(kjx(4)) = KM
                '----------------------------------------
                For j = 0 To 6
                    ' Slots just marked with KM drop to 0 while every other slot grows by 1. With
                    ' lcm_all = {0,0,1,0,8,19,18} and kjx(0) = 4, lzs_all(4) takes 8 and lcm_all
                    ' becomes {1,1,2,1,0,20,19}.
                    If lcm_all(j) <> KM Then lcm_all(j) += 1 Else lcm_all(j) = 0
                    If qm_gw(j) <> KM Then qm_gw(j) += 1 Else qm_gw(j) = 0
                    If lfl_hz(j) <> KM Then lfl_hz(j) += 1 Else lfl_hz(j) = 0
                    If lzs_pp(j) <> KM Then lzs_pp(j) += 1 Else lzs_pp(j) = 0
                    If lzs_xw(j) <> KM Then lzs_xw(j) += 1 Else lzs_xw(j) = 0
                Next

                ' Only the last cx non-empty rows are written: with b = 200 and cx = 50, rows with
                ' qc from 151 to 200 appear. Counters run over all rows, so the first shown row
                ' already carries earlier absences.
                If qc > b - cx Then
                    dqc += 1
                    Dgw_v.Rows.Add(zd_qh, zd_kjjg)
                    For j = 0 To 6 '小尾
                        ' A counter of 0 means the value occurred in this row; otherwise the
                        ' absence is shown, or "○" once it exceeds 154.
                        If lcm_all(j) = 0 Then
                            lcm_pp(j) += 1
                            Dgw_v.Rows(dqc - 1).Cells(j + 2).Value = "●"
                            Dgw_v.Rows(dqc - 1).Cells(j + 2).Style.ForeColor = Color.SeaGreen
                        Else

                            If lcm_all(j) > 154 Then
                                Dgw_v.Rows(dqc - 1).Cells(j + 2).Value = "○"
                            Else
                                Dgw_v.Rows(dqc - 1).Cells(j + 2).Value = lcm_all(j)
                            End If
                        End If

                        If qm_gw(j) = 0 Then
                            qm_pp(j) += 1
                            Dgw_v.Rows(dqc - 1).Cells(j + 9).Value = "●"
                            Dgw_v.Rows(dqc - 1).Cells(j + 9).Style.ForeColor = Color.Blue
                        Else
                            If qm_gw(j) > 154 Then
                                Dgw_v.Rows(dqc - 1).Cells(j + 9).Value = "○"
                            Else
                                Dgw_v.Rows(dqc - 1).Cells(j + 9).Value = qm_gw(j)
                            End If
                        End If

                        If lfl_hz(j) = 0 Then
                            lfl_pp(j) += 1
                            Dgw_v.Rows(dqc - 1).Cells(j + 16).Value = "●"
                            Dgw_v.Rows(dqc - 1).Cells(j + 16).Style.ForeColor = Color.Red
                        Else
                            If lfl_hz(j) > 154 Then
                                Dgw_v.Rows(dqc - 1).Cells(j + 16).Value = "○"
                            Else
                                Dgw_v.Rows(dqc - 1).Cells(j + 16).Value = lfl_hz(j)
                            End If
                        End If
                    Next
                    ' Only slots 0 to 5 have columns for these two classifications; slot 6 is
                    ' still counted and enters the maxima but is never shown.
                    For j = 0 To 5 '连号
                        If lzs_pp(j) = 0 Then
                            lh_pp(j) += 1
                            Dgw_v.Rows(dqc - 1).Cells(j + 23).Value = "●"
                            Dgw_v.Rows(dqc - 1).Cells(j + 23).Style.ForeColor = Color.Blue
                        Else
                            If lzs_pp(j) > 154 Then
                                Dgw_v.Rows(dqc - 1).Cells(j + 23).Value = "○"
                            Else
                                Dgw_v.Rows(dqc - 1).Cells(j + 23).Value = lzs_pp(j)
                            End If
                        End If
                    Next
                    For j = 0 To 5 '对连
                        If lzs_xw(j) = 0 Then
                            dl_pp(j) += 1
                            Dgw_v.Rows(dqc - 1).Cells(j + 29).Value = "●"
                            Dgw_v.Rows(dqc - 1).Cells(j + 29).Style.ForeColor = Color.SeaGreen
                        Else
                            If lzs_xw(j) > 154 Then
                                Dgw_v.Rows(dqc - 1).Cells(j + 29).Value = "○"
                            Else
                                Dgw_v.Rows(dqc - 1).Cells(j + 29).Value = lzs_xw(j)
                            End If
                        End If
                    Next
                End If
            End If
            If Bar_c Mod 100 = 0 Then qc2 += 1 : Bar.Value = qc2
        Next
        For j = 0 To 6 '最后仍在遗漏的也计入历史最大遗漏
            If lcm_all(j) >= lzs_all(j) Then lzs_all(j) = lcm_all(j)
            If qm_gw(j) >= lzs_gw(j) Then lzs_gw(j) = qm_gw(j)
            If lfl_hz(j) >= lzs_hz(j) Then lzs_hz(j) = lfl_hz(j)
            If lzs_pp(j) >= lzs_js_pp(j) Then lzs_js_pp(j) = lzs_pp(j)
            If lzs_xw(j) >= lzs_js_xw(j) Then lzs_js_xw(j) = lzs_xw(j)
        Next
        '把遗漏最大时，超过154期的删除----------------------------------------------
        For j = 0 To 6
            If lzs_all(j) > 154 Then lzs_all(j) = 0
            If lzs_gw(j) > 154 Then lzs_gw(j) = 0
            If lzs_js_pp(j) > 154 Then lzs_js_pp(j) = 0
            If lzs_hz(j) > 154 Then lzs_hz(j) = 0
            If lzs_js_xw(j) > 154 Then lzs_js_xw(j) = 0
        Next
        '统计
        Dgw_v.Rows.Add("开奖期", "可模拟")
        ' The gray styling and the value labels below go on this last-added row, next to dqc, the
        ' number of displayed rows; the row added just before it gets neither.
        Dgw_v.Rows.Add("统计期", dqc)
        For j = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Gainsboro
        Next
        For j = 9 To 15
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Red
        Next
        For j = 23 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Red
        Next

        For j = 0 To 6
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 2).Value = j.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 9).Value = j.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 16).Value = j.ToString
        Next
        For j = 0 To 5
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 23).Value = j.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 29).Value = j.ToString
        Next

        ' Hit counts in this row cover only the displayed rows, whereas the longest absences in
        ' the next row cover every non-empty row plus the starting counts.
        Dgw_v.Rows.Add("次数→", "匹配:邻期同位同号")
        For j = 0 To 6
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 2).Value = lcm_pp(j)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 9).Value = qm_pp(j)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 16).Value = lfl_pp(j)
        Next
        For j = 0 To 5
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 23).Value = lh_pp(j)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 29).Value = dl_pp(j)
        Next
        For j = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.PaleGreen
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For j = 0 To 6
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 2).Value = lzs_all(j)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 9).Value = lzs_gw(j)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 16).Value = lzs_hz(j)
        Next
        For j = 0 To 5
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 23).Value = lzs_js_pp(j)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j + 29).Value = lzs_js_xw(j)
        Next
        For j = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Khaki
        Next
        ' Making the first cell of the last summary row current brings the end of the table into
        ' view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        Bar.Value = 0 : Bar.Visible = False
    End Sub

#End Region

End Class
