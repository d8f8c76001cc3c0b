' Builds a media forecast comparison table in the form's Dgw_v grid for the issue chosen in
' fm_main.Cmb_q. It finds that issue's draw in fm_main.dgw_d, along with the draw in the row above
' it. It then lists each forecast string from fm_main.C_Med_Y checked against the earlier draw,
' and each one from fm_main.C_Med_T checked against the chosen draw. Each block ends with a
' summary row that shows the draw and four numbers picked from that block's frequency tally
' through the KFUN helper. Option Compare Text makes string equality tests such as the "×" checks
' case-insensitive.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper instance whose F_sortIndex, F_strSort_XX and S_MsgA calls are used below.
    ''' </summary>
    Private KFunInst As New KFUN

    '+++++++++++++媒体预测+++++++++++++++++++++++++++++
    Private Sub S_YC_media_red()
        Dim pos_1, nums_bd, nums_zd, nums_hz As Integer
        nums_bd = 0
        nums_zd = 0
        nums_hz = 0
        ' Clearing rows and columns lets each call rebuild the grid from scratch; otherwise the 26
        ' columns added below would stack on those from the last run.
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim n_qs, c_hm As String
        Dim q_cz, h_cz As String
        n_qs = "" : c_hm = "" : q_cz = "" : h_cz = ""
        Dim n_cz As String = ""
        ' 26 columns: column 0 holds the name, columns 1–24 form twelve number/check pairs and
        ' column 25 holds the hit count; the layout loops and slot l_num(24) depend on this count.
        Dim dgwc(25) As DataGridViewTextBoxColumn


        ' Scans upward; the matching row gives the chosen issue and its numbers, and the row above
        ' gives the earlier issue q_cz/h_cz. The loop exits only once a row above exists, so a
        ' match on row 0 leaves q_cz and h_cz empty.
        For m = fm_main.dgw_d.RowCount - 1 To 0 Step -1
            If fm_main.dgw_d.Rows(m).Cells(0).Value.ToString = fm_main.Cmb_q.Text Then
                n_qs = fm_main.dgw_d.Rows(m).Cells(0).Value.ToString
                c_hm = fm_main.dgw_d.Rows(m).Cells(1).Value.ToString
                If m - 1 >= 0 Then
                    q_cz = fm_main.dgw_d.Rows(m - 1).Cells(0).Value.ToString
                    h_cz = fm_main.dgw_d.Rows(m - 1).Cells(1).Value.ToString
                    Exit For
                End If
            End If
        Next
        ' "?" marks an issue with no numbers found; the second block tests it to leave check cells
        ' blank.
        If c_hm = "" Then c_hm = "?"
        For m = 0 To dgwc.Length - 1
            dgwc(m) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgwc(m))
        Next

        '表格样式
        Dgw_v.Columns(0).Width = 150   ' 第一列宽度
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque  ' 颜色
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Black
        ' Count column defaults to red; rows whose count is 0 or above 4 are recolored black
        ' later, so only counts 1–4 stay red.
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1 ' 区的宽度
        Dgw_v.Columns(0).HeaderText = "媒体名称"
        ' k runs 1, 3, …, 23, giving twelve pairs: column k holds a number and k+1 its check mark.
        For k = 1 To Dgw_v.ColumnCount - 2 Step 2 '双列
            nums_bd = nums_bd + 1  '标明胆的行列数

            Dgw_v.Columns(k).HeaderText = "胆" & nums_bd '  表头名称
            Dgw_v.Columns(k).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(k).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(k).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(k + 1).HeaderText = "验"
            Dgw_v.Columns(k + 1).DividerWidth = 1 ' 区的宽度
            Dgw_v.Columns(k).Width = 30  ' 第一列宽度
            Dgw_v.Columns(k + 1).Width = 20   ' 第一列宽度
            Dgw_v.Columns(k + 1).DefaultCellStyle.ForeColor = Color.Red

        Next
        Dgw_v.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 40   ' 第一列宽度
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "个数"

        For i As Integer = 0 To Dgw_v.ColumnCount - 1     ' 不能排序设置（可以不设）
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable ' 不能排序
        Next

        '##############################################################
        Dim Data_Ten(33) As Integer ' 统计货数
        Dim Data_One(33) As Integer
        For rw = 1 To fm_main.C_Med_Y.Count  '列方向
            ' pos_1 is the 0-based index of the first space, so the name is the first pos_1
            ' characters and Mid position pos_1+2 is the first character after the space.
            pos_1 = Trim(fm_main.C_Med_Y(rw)).IndexOf(" ")
            Dim l_num(24) As String
            nums_bd = 0
            nums_zd = 0
            ' Reads two-character numbers back to back up to Length-7, so the last six characters
            ' are never read. Example: "AB 0712xxxxxx" (length 13) gives pos_1=2 and I = 4, 6,
            ' which yields "07" and "12".
            For I = pos_1 + 2 To fm_main.C_Med_Y(rw).Length - 7 Step 2
                nums_hz = 0
                nums_bd = nums_bd + 1
                n_cz = Mid(fm_main.C_Med_Y(rw), I, 2)
                If Val(n_cz) < 34 Then
                    Data_Ten(Val(n_cz)) = Data_Ten(Val(n_cz)) + 1
                End If
                ' The number goes in even slot 2*(n-1) and its check in the next odd slot; twelve
                ' numbers fill slots 0–23, and slot 24 holds the running hit count.
                l_num((((nums_bd - 1) * 2))) = n_cz

                ' h_cz is read as 2-character tokens every 3 characters (space-separated numbers);
                ' nums_hz flags this number and nums_zd counts hits over the whole forecast.
                For m = 1 To h_cz.Length Step 3
                    If Mid(h_cz, m, 2) = n_cz Then
                        nums_zd = nums_zd + 1
                        nums_hz = 1
                    End If
                Next


                If nums_hz > 0 Then
                    l_num(((nums_bd - 1) * 2 + 1)) = "√"
                Else
                    l_num(((nums_bd - 1) * 2 + 1)) = "×"
                End If
                l_num(24) = nums_zd
            Next
            Dgw_v.Rows.Add(rw.ToString & ". " & Mid(fm_main.C_Med_Y(rw), 1, pos_1)) '媒体 名称
            ' Cell j takes l_num(j-1), so cell 25 receives the hit count from slot 24.
            For j = 1 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = l_num(j - 1)
            Next
            If Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "0" Or Val(Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value.ToString) > 4 Then
                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
            End If

        Next

        ' Covers every row and columns 2–24; only check cells hold "×", and these turn grey.
        For m = 0 To Dgw_v.RowCount - 1 '变色处理不用循环
            For n = 2 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(m).Cells(n).Value = "×" Then
                    Dgw_v.Rows(m).Cells(n).Style.ForeColor = Color.Black
                    Dgw_v.Rows(m).Cells(n).Style.BackColor = Color.LightGray
                End If
            Next
        Next
        n_cz = ""
        ' Takes the last four entries returned by F_sortIndex, reading from the end, as two-digit
        ' strings. For example, 7, 17, 8 and 14 give "07 17 08 14 ", which is trimmed before
        ' F_strSort_XX.
        Data_One = KFunInst.F_sortIndex(Data_Ten) '排序
        For k = Data_One.Length - 1 To Data_One.Length - 4 Step -1
            n_cz = n_cz & Format(Data_One(k), "00") & " "
        Next
        '13期红球开奖：
        '  07 08 09 14 
        '11期媒体预测前 4 红：
        '17 
        Dgw_v.Rows.Add("第" & q_cz & "期红球开奖：" & vbNewLine & h_cz & vbNewLine & vbNewLine & q_cz & "期媒体预测前 4 红：" & vbNewLine & KFunInst.F_strSort_XX(Trim(n_cz)))
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 70 '行数;
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0).Style.ForeColor = Color.Red

        For j = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.Alignment = DataGridViewContentAlignment.MiddleCenter '-
        Next
        ' With fewer than eight current forecasts the routine stops here, leaving only the
        ' earlier-issue block and its summary.
        If fm_main.C_Med_T.Count < 8 Then
            KFunInst.S_MsgA(n_qs & "期媒体预测数据未到！") : Exit Sub
        End If
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '##################################################################
        Dim Data_Ten1(33) As Integer ' 统计货数
        Dim Data_One1(33) As Integer
        For rw = 1 To fm_main.C_Med_T.Count '列方向

            ' Unlike the first block, the string is not trimmed before the space is located.
            pos_1 = fm_main.C_Med_T(rw).IndexOf(" ")
            Dim l_num1(24) As String
            nums_bd = 0
            nums_zd = 0
            For I = pos_1 + 2 To fm_main.C_Med_T(rw).Length - 7 Step 2
                n_cz = ""
                nums_hz = 0
                nums_bd = nums_bd + 1
                n_cz = Mid(fm_main.C_Med_T(rw), I, 2)
                If Val(n_cz) < 34 Then
                    Data_Ten1(Val(n_cz)) = Data_Ten1(Val(n_cz)) + 1
                End If
                l_num1(((nums_bd - 1) * 2)) = n_cz

                For m = 1 To c_hm.Length Step 3
                    If Mid(c_hm, m, 2) = n_cz Then
                        nums_zd = nums_zd + 1
                        nums_hz = 1
                    End If
                Next
                l_num1(24) = nums_zd
                ' When the chosen issue has no numbers, check cells and the count stay blank
                ' instead of showing × everywhere and a count of 0.
                If c_hm = "" Or c_hm = "?" Then
                    l_num1(((nums_bd - 1) * 2 + 1)) = ""
                    l_num1(24) = ""
                Else
                    If nums_hz > 0 Then
                        l_num1(((nums_bd - 1) * 2 + 1)) = "√"
                    Else
                        l_num1(((nums_bd - 1) * 2 + 1)) = "×"
                    End If

                End If
            Next
            Dgw_v.Rows.Add(rw.ToString & ". " & Mid(fm_main.C_Med_T(rw), 1, pos_1)) '媒体 名称
            For j = 1 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Value = l_num1(j - 1)
            Next
            ' Count coloring applies only once a draw exists, matching the blank counts written
            ' above.
            If c_hm <> "?" And c_hm <> "" Then
                If Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "0" Or Val(Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value.ToString) > 4 Then
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                End If
            End If


        Next
        '########################################################
        For m = 0 To Dgw_v.RowCount - 1
            ' Repeats the grey pass over all rows, including the first-block rows already
            ' processed, so the new second-block rows are covered.
            For n = 2 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(m).Cells(n).Value = "×" Then
                    Dgw_v.Rows(m).Cells(n).Style.ForeColor = Color.Black
                    Dgw_v.Rows(m).Cells(n).Style.BackColor = Color.LightGray


                End If
            Next
        Next
        n_cz = ""
        ' Same top-four pick, this time from the current-issue tally.
        Data_One1 = KFunInst.F_sortIndex(Data_Ten1) '排序
        For k = Data_One1.Length - 1 To Data_One1.Length - 4 Step -1
            n_cz = n_cz & Format(Data_One1(k), "00") & " "


        Next
        '13期红球开奖：
        '  07 08 09 14 
        '11期媒体预测前 4 红：
        '17 
        Dgw_v.Rows.Add("第" & n_qs & "期红球开奖：" & vbNewLine & c_hm & vbNewLine & vbNewLine & n_qs & "期媒体预测前 4 红：" & vbNewLine & KFunInst.F_strSort_XX(Trim(n_cz)))
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 70 '行数;
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0).Style.ForeColor = Color.Red
        ''+++++++++++++++++++++++++++++++++++++++++++++++++
        nums_bd = 0
        ' Writes 胆n/验 labels into cells 1–24 of the summary row just added, so the final row
        ' repeats the column headings beside the summary text; the count column is left out.
        For k = 1 To Dgw_v.ColumnCount - 3 Step 2 '（最后一列个数不统计）
            nums_bd = nums_bd + 1  '标明胆的行列数
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 1).Style.ForeColor = Color.Blue
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k).Value = "胆" & nums_bd
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k + 1).Value = "验"
        Next
        For j = 0 To Dgw_v.ColumnCount - 1
            ' Gainsboro background sets the closing row apart from the green summary of the first
            ' block.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.Alignment = DataGridViewContentAlignment.MiddleCenter '-
        Next

    End Sub


End Class
