' Builds a back-test table in the Dgw_v grid from the result rows in Dgw_d. For each row in the
' chosen window, it passes the three previous rows' results to F_YCDan to get up to four predicted
' numbers, then marks each number as found (√) or not found (×) in that row's result. It also
' counts how many predicted numbers appeared in the result. Per-number totals and longest hit and
' miss runs are kept in local arrays during the row loop. After the loop, those arrays and a
' histogram of match counts are written into summary rows at the bottom of the grid.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    Private Sub S_YC_TestDan()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim i As Integer
        Dim Iobc, Ireg, Ilie As Integer
        Dim xYCH, xKS, ST2 As String
        Dim Qhm, DM, dm1, dm2, dm3 As String
        Dim Rs As Integer


        Dim StrDan, xDan As String
        Dim nICnt2, ilieyc, Ileyc As Integer
        Dim ILieyc3, ILblCnt As Integer
        Dim ilieyc0 As Integer
        Dim Idan, K As Integer

        ilieyc = 0
        ilieyc0 = 0

        Iobc = 0
        Ireg = 0
        ILblCnt = 0
        Ileyc = 0
        ILieyc3 = 0

        Rs = 0

        Dim J As Integer
        ' Scans upward for a row whose result column is non-empty and that has a row below it, and
        ' sets Rs to that next row. For example, if rows 0 to 99 are filled and row 100 is blank,
        ' then Rs is 100. If the filled row is the grid's last row, the scan moves on to the row
        ' above it. If no row is filled, Rs stays 0.
        For J = (Dgw_d.RowCount - 1) To 0 Step -1
            If Not Dgw_d.Rows(J).Cells(1).Value.ToString() = Nothing Then
                If J + 1 <= Dgw_d.RowCount - 1 Then
                    Rs = J + 1
                    Exit For
                End If
            End If
        Next

        ' Creates eleven columns: issue number, result, four pairs of prediction and check columns
        ' in columns 2 to 9, and the match count in column 10.
        Dim a(10) As DataGridViewTextBoxColumn
        For i = 0 To a.Length - 1
            a(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(a(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 115
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        For i = 2 To Dgw_v.ColumnCount - 2 Step 2

            Dgw_v.Columns(i).HeaderText = "胆" & i / 2
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

            Dgw_v.Columns(i + 1).HeaderText = "验"
            Dgw_v.Columns(i + 1).DividerWidth = 1
            Dgw_v.Columns(i + 1).Width = 40
            Dgw_v.Columns(i + 1).DefaultCellStyle.ForeColor = Color.Red
        Next

        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 100
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "实中个数"


        Qhm = ""
        xKS = ""
        ' Seed digit string used for the first three rows, which lack three earlier results. From
        ' the fourth row onward it is rebuilt from the previous results.
        xYCH = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"

        DM = ""
        dm1 = "01 02 03 04 05 06"
        dm2 = "01 02 03 04 05 06"
        dm3 = "01 02 03 04 05 06"

        ' When KJHSDAKW is 0, the text in DM is shown in rows that are only listed and not
        ' evaluated.
        If KJHSDAKW = 0 Then DM = "[注册]"
        ' Columns are made non-sortable so that clicking a header cannot reorder the rows. The
        ' grid is sorted once by column 0 while it is still empty.
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For i = 0 To Dgw_d.RowCount - 1
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString() = Nothing Then
                Iobc = Iobc + 1
            End If
        Next

        ' Sets the window size: 50 rows when nothing or "-----" is chosen, all filled rows for
        ' "全部", otherwise the numeric value of the text. Val gives 0 for non-numeric text.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            Ireg = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                Ireg = Iobc
            Else
                Ireg = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' The progress bar moves one step for every 100 rows processed, so its maximum is the row
        ' count divided by 100, plus 1.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim Zddm(3) As Integer
        Dim Zdlx(3) As Integer
        Dim Zddy(3) As Integer
        Dim Zdly(3) As Integer
        Dim Zdlc1(3) As Integer
        Dim NsCnt1(6) As Integer
        For Ilie = 0 To Rs
            ILblCnt = ILblCnt + 1
            Ileyc = Ileyc + 1
            ilieyc = 0
            Qhm = ""
            xKS = ""
            dm1 = "01 02 03 04 05 06"
            dm2 = "01 02 03 04 05 06"
            dm3 = "01 02 03 04 05 06"
            ' Before three earlier results exist, the fixed default strings are used for dm1, dm2
            ' and dm3.
            If Ilie > 0 Then
                dm1 = Dgw_d.Rows(Ilie - 1).Cells(1).Value.ToString
            End If
            If Ilie > 1 Then
                dm2 = Dgw_d.Rows(Ilie - 2).Cells(1).Value.ToString
            End If
            If Ilie > 2 Then
                dm3 = Dgw_d.Rows(Ilie - 3).Cells(1).Value.ToString
                ' The order is the previous row, then the third row back, then the second row
                ' back.
                xYCH = Dgw_d.Rows(Ilie - 1).Cells(1).Value.ToString & Dgw_d.Rows(Ilie - 3).Cells(1).Value.ToString & Dgw_d.Rows(Ilie - 2).Cells(1).Value.ToString
            End If

            ' Only the last Ireg filled rows are evaluated. For example, with Iobc = 200 and Ireg
            ' = 50, Ileyc must exceed 150, so evaluation starts at row index 150.
            If Ileyc > Iobc - Ireg Then
                Qhm = Dgw_d.Rows(Ilie).Cells(0).Value.ToString
                xKS = Dgw_d.Rows(Ilie).Cells(1).Value.ToString

                xYCH = KFun.F_StrN(xYCH)
                ST2 = F_JH_Kill(dm1, xYCH)

                F_JH_zuhe(xYCH, ST2)

                F_JH_hot(dm1, xYCH, ST2)

                StrDan = F_YCDan(dm1, dm2, dm3)
                Dim VArr(8) As String
                ' Reads "01 02 03 04" in steps of three characters, putting the numbers into the
                ' even slots 0, 2, 4 and 6. The odd slots receive the √ or × check marks, and slot
                ' 8 receives the match count.
                For J = 1 To StrDan.Length Step 3
                    VArr((J - 1) / 3 * 2) = Mid(StrDan, J, 2)


                Next

                For K = 0 To VArr.Length - 2 Step 2

                    xDan = VArr(K)
                    nICnt2 = 0
                    If xDan <> Nothing Then
                        ' The result text is also split into two-digit numbers every three
                        ' characters. A prediction counts as a hit if it appears anywhere in the
                        ' result.
                        For J = 1 To xKS.Length Step 3
                            If xDan = Mid(xKS, J, 2) Then nICnt2 = nICnt2 + 1
                        Next
                        If nICnt2 > 0 Then
                            VArr(K + 1) = "√"
                        Else
                            VArr(K + 1) = "×"
                        End If


                    End If
                Next

                ilieyc = 0

                If KJHSDAKW = 1 Then
                    Dgw_v.Rows.Add(Qhm, xKS) '将号码插入相应的列中,show in datagriview

                    For J = 1 To VArr.Length - 2 Step 2
                        ' Maps check slot J = 1, 3, 5, 7 to prediction index 0, 1, 2, 3.
                        Idan = (J + 1) / 2 - 1

                        If VArr(J) = "×" And xKS <> Nothing Then
                            ' Zdly/Zdlc1 hold the current and longest hit runs, and Zdlx/Zddm the
                            ' current and longest miss runs. A run is folded into its maximum when
                            ' the opposite result ends it, or after the last row if it is still
                            ' open. The pending row, with no result, counts as neither.
                            If Zdly(Idan) >= Zdlc1(Idan) Then Zdlc1(Idan) = Zdly(Idan)
                            Zdly(Idan) = 0
                            Zdlx(Idan) = Zdlx(Idan) + 1
                        ElseIf VArr(J) = "√" Then
                            If Zdlx(Idan) >= Zddm(Idan) Then Zddm(Idan) = Zdlx(Idan)
                            Zdlx(Idan) = 0
                            Zdly(Idan) = Zdly(Idan) + 1
                            If xKS <> Nothing Then Zddy(Idan) = Zddy(Idan) + 1
                        End If
                    Next

                    ' A row with a result gets its check marks and match count written into the
                    ' grid. A row without a result, such as the pending row, shows its predictions
                    ' with "?" in the check columns.
                    If Not Dgw_d.Rows(Ilie).Cells(1).Value.ToString() = Nothing Then
                        ilieyc0 = ilieyc0 + 1

                        '计算验证出来的胆码中,开奖球内明胆的个数----------------
                        If xKS <> "?" Then
                            ' Counts every pairing of a result number with a predicted number. For
                            ' example, if two of the four predictions appear in the result, ilieyc
                            ' is 2, and that count's slot in NsCnt1 is incremented.
                            For J = 1 To xKS.Length Step 3
                                For K = 1 To StrDan.Length Step 3
                                    If Mid(xKS, J, 2) = Mid(StrDan, K, 2) Then ilieyc = ilieyc + 1
                                Next
                            Next
                            NsCnt1(ilieyc) = NsCnt1(ilieyc) + 1
                        End If
                        VArr(8) = ilieyc
                        For J = 2 To Dgw_v.ColumnCount - 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Value = VArr(J - 2)
                        Next
                        ' The comparison converts the stored text to a number, and a zero count is
                        ' greyed out.
                        If Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = 0 Then
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.BackColor = Color.LightGray
                        End If
                    Else
                        For J = 2 To Dgw_v.ColumnCount - 2 Step 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Value = VArr(J - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J + 1).Value = "?"
                        Next
                    End If
                Else
                    ' In this branch, rows from Rs - 4 onward show only the issue number, the
                    ' result and DM, without any evaluation. Here Zddy is incremented on every √
                    ' without checking whether the result is empty.
                    If Ilie < Rs - 4 Then
                        Dgw_v.Rows.Add(Qhm, xKS) '将号码插入相应的列中,show in datagriview

                        '计算验证出来的胆码中,开奖球内明胆的个数----------------
                        If xKS <> "?" Then
                            For J = 1 To xKS.Length Step 3
                                For K = 1 To StrDan.Length Step 3
                                    If Mid(xKS, J, 2) = Mid(StrDan, K, 2) Then ilieyc = ilieyc + 1
                                Next
                            Next
                            NsCnt1(ilieyc) = NsCnt1(ilieyc) + 1
                        End If
                        VArr(8) = ilieyc
                        For J = 1 To VArr.Length - 2 Step 2
                            Idan = (J + 1) / 2 - 1

                            If VArr(J) = "×" Then
                                If Zdly(Idan) >= Zdlc1(Idan) Then Zdlc1(Idan) = Zdly(Idan)
                                Zdly(Idan) = 0
                                Zdlx(Idan) = Zdlx(Idan) + 1
                            ElseIf VArr(J) = "√" Then
                                If Zdlx(Idan) >= Zddm(Idan) Then Zddm(Idan) = Zdlx(Idan)
                                Zdlx(Idan) = 0
                                Zdly(Idan) = Zdly(Idan) + 1
                                Zddy(Idan) = Zddy(Idan) + 1
                            End If
                        Next

                        If Not Dgw_d.Rows(Ilie).Cells(1).Value.ToString() = Nothing Then
                            ilieyc0 = ilieyc0 + 1
                            For J = 2 To Dgw_v.ColumnCount - 1
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Value = VArr(J - 2)
                            Next
                            If Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = 0 Then
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.BackColor = Color.LightGray
                            End If
                        Else
                            For J = 2 To Dgw_v.ColumnCount - 2 Step 2
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Value = VArr(J - 2)
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J + 1).Value = "?"
                            Next
                        End If
                    Else
                        Dgw_v.Rows.Add(Qhm, xKS, DM) '将号码插入相应的列中,show in datagriview
                    End If
                End If
            End If

            If ILblCnt Mod 100 = 0 Then
                ILieyc3 = ILieyc3 + 1
                Bar.Value = ILieyc3
            End If
        Next Ilie
        ' Folds hit and miss runs that are still open after the last row into their maximums, so
        ' that a run ending the data still counts.
        For Idan = 0 To 3
            If Zdly(Idan) >= Zdlc1(Idan) Then Zdlc1(Idan) = Zdly(Idan)
            If Zdlx(Idan) >= Zddm(Idan) Then Zddm(Idan) = Zdlx(Idan)
        Next



        Bar.Value = 0
        Bar.Visible = False

        ' The last row added, which is normally the pending row, is highlighted.
        For Iobc = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Style.BackColor = Color.PaleGreen
        Next

        ' Greys out every × cell, skipping the pending row.
        For Ilie = 0 To Dgw_v.RowCount - 2
            For Iobc = 3 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(Ilie).Cells(Iobc).Value = "×" Then
                    Dgw_v.Rows(Ilie).Cells(Iobc).Style.ForeColor = Color.Black
                    Dgw_v.Rows(Ilie).Cells(Iobc).Style.BackColor = Color.LightGray
                End If
            Next
        Next

        ' Adds a repeated header row above the summary block, labelling each prediction and check
        ' column pair.
        Dgw_v.Rows.Add()
        For Iobc = 2 To Dgw_v.ColumnCount - 3 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc + 1).Style.ForeColor = Color.Blue
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Value = "胆" & (Iobc / 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc + 1).Value = "验"
        Next

        For Iobc = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Next

        ' Adds the summary rows. The count shown here is ilieyc0, the number of rows that had a
        ' result.
        Dgw_v.Rows.Add("统计期数", ilieyc0)
        Dgw_v.Rows.Add("基本情况", "正确期数")
        For Iobc = 3 To Dgw_v.ColumnCount - 2 Step 2
            ' Summary column 3, 5, 7 or 9 maps to prediction index (Iobc - 1) / 2 - 1, giving 0,
            ' 1, 2 or 3.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Value = Zddy((Iobc - 1) / 2 - 1)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For Iobc = 3 To Dgw_v.ColumnCount - 2 Step 2
            ' The hit rate is the hits divided by the rows with results. For example, 30 hits over
            ' 50 rows is formatted as "60%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Value = Format(Zddy((Iobc - 1) / 2 - 1) / ilieyc0 * 100, "0") & "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For Iobc = 3 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Value = Zddm((Iobc - 1) / 2 - 1).ToString
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For Iobc = 3 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Iobc).Value = Zdlc1((Iobc - 1) / 2 - 1).ToString
        Next

        Dim g(4) As String

        ' Builds one line for each match count from 0 to 4. For example, a count of 2 with
        ' NsCnt1(2) = 12 and ilieyc0 = 50 gives "2】 12   24%".
        For i = 0 To 4
            g(i) = i.ToString & "】" & NsCnt1(i).ToString.PadLeft(3) & (Format(NsCnt1(i) / ilieyc0 * 100, "0")).PadLeft(5) & "%"
        Next
        ILieyc3 = 0
        ' Places those five lines in the last column of the last five rows, which run from "基本情况"
        ' through "最大连对".
        For Ilie = Dgw_v.RowCount - 5 To Dgw_v.RowCount - 1
            ILieyc3 = ILieyc3 + 1
            Dgw_v.Rows(Ilie).Cells(Dgw_v.ColumnCount - 1).Value = g(ILieyc3 - 1)
            Dgw_v.Rows(Ilie).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Blue
        Next


        ' Colours the last six rows, from "统计期数" down, as the summary block.
        For Ilie = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 6 Step -1
            For ILieyc3 = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(Ilie).Cells(ILieyc3).Style.BackColor = Color.Khaki
            Next
        Next

        ' Moving the current cell to the last row scrolls the summary into view.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub



End Class
