' Builds trend tables in Dgw_v that show, for each category of the blue ball, how many draws it
' has gone without appearing. Each row of the draw table adds one row to Dgw_v, and footer rows at
' the end give hit counts and the longest gaps. S_zs_weiyl_h tracks the ten tail digits and reads
' Fm_main.Dgw_d, while S_zs_xt_h tracks fifteen form categories and reads Dgw_d. Both clear Dgw_v,
' rebuild its columns, walk every source row in order while updating gap counters, and write a
' grid row only once the source row falls inside the window chosen in Cmb_d_q. Both drive Bar as a
' progress bar that steps every 100 source rows. Option Compare Text makes the string tests, such
' as the combo text checks and the "●" checks, case-insensitive.
Option Compare Text

Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "选中项主状态栏"

    ''' <summary>
    ''' Fills Dgw_v with the gap of each tail digit 0–9, where the tail is the second character of
    ''' the blue-ball cell.
    ''' </summary>
    Private Sub S_zs_weiyl_h()
        '走势(遗漏)
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0


        ' R_Q_n counts rows that have red balls, SJ_n counts the blue rows processed so far, K_n
        ' is the window length, J_Z_n counts the grid rows written, T_n is the current tail digit,
        ' and T_j and Bar_z drive the progress bar.
        Dim J_i, J, R_Q_n, SJ_n, Bar_z, K_n, T_n, T_j, J_Z_n As Integer
        Dim Cels_z() As DataGridViewTextBoxColumn
        ' ReDim(13) gives 14 columns: four text columns and then one column per tail digit, so
        ' digit d always lives in column d + 4.
        ReDim Cels_z(13)
        For J_i = 0 To Cels_z.Length - 1
            Cels_z(J_i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Cels_z(J_i))
        Next
        ' Lq_z holds the running gap per digit, Lq_a_z counts the hits inside the window, and
        ' Q_Lq_z keeps the longest gap seen so far, all indexed by digit.
        Dim Lq_z(), Lq_a_z(9), Q_Lq_z() As Integer
        ReDim Q_Lq_z(9)
        '构建DataGridView表头及宽度
        With Dgw_v
            .Columns(0).Width = 60
            .Columns(1).Width = 120
            .Columns(2).Width = 50
            '标题列分隔条栏
            .Columns(0).DividerWidth = 1
            .Columns(2).DividerWidth = 1
            .Columns(3).DividerWidth = 1
            .Columns(0).HeaderText = "期号"
            .Columns(1).HeaderText = "开奖红球"
            .Columns(2).HeaderText = "蓝球"
            .Columns(3).HeaderText = "蓝尾"

            '标题栏背景
            .Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
            .Columns(1).DefaultCellStyle.ForeColor = Color.Red
            .Columns(1).DefaultCellStyle.BackColor = Color.Bisque
            .Columns(2).DefaultCellStyle.ForeColor = Color.Blue
            .Columns(2).DefaultCellStyle.BackColor = Color.Pink
            .Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
            .Columns(3).DefaultCellStyle.ForeColor = Color.Blue
            For J_i = 4 To .ColumnCount - 1
                .Columns(J_i).HeaderText = (J_i - 4).ToString
                .Columns(J_i).DefaultCellStyle.ForeColor = Color.Gray
            Next
        End With

        ReDim Lq_z(9)
        ' These are the starting gaps before the first source row. They feed the running gaps and,
        ' through the max step, the longest-gap footer, so changing them changes the 历史最大遗漏 row.
        Lq_z(0) = 14
        Lq_z(1) = 2
        Lq_z(2) = 10
        Lq_z(3) = 8
        Lq_z(4) = 0
        Lq_z(5) = 0
        Lq_z(6) = 2
        Lq_z(7) = 70
        Lq_z(8) = 44
        Lq_z(9) = 6

        Bar_z = 0
        R_Q_n = 0
        SJ_n = 0
        J_Z_n = 0
        T_j = 0

        ' In VB, a string compared with Nothing is treated as empty, so this counts rows whose
        ' red-ball cell is non-empty. Every cell Value read here must be non-null, or ToString
        ' throws.
        For J_i = 0 To Fm_main.Dgw_d.RowCount - 1
            If Fm_main.Dgw_d.Rows(J_i).Cells(1).Value.ToString <> Nothing Then
                R_Q_n = R_Q_n + 1
            End If
        Next
        ' Sets the window length: a blank combo or "-----" gives 50, "全部" gives every red row, and
        ' any other text gives its Val, so "100" gives 100.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            K_n = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            K_n = R_Q_n
        Else
            K_n = Val(Cmb_d_q.Text)
        End If

        '由于执行次数太多，仅显示进度条及百分比
        Bar.Value = 0
        Bar.Visible = True
        ' Example: 1234 rows give Int(12.34) + 1 = 13, and Bar_z reaches only 12, so Value never
        ' passes Maximum.
        Bar.Maximum = Int(Fm_main.Dgw_d.RowCount / 100) + 1
        For J_i = 0 To Fm_main.Dgw_d.RowCount - 1
            '条数统计，用于计算进度
            T_j = T_j + 1
            Dim S_q, S_h_q, S_l_q As String
            S_q = "" : S_h_q = "" : S_l_q = ""
            If Fm_main.Dgw_d.Rows(J_i).Cells(2).Value.ToString <> Nothing Then
                SJ_n = SJ_n + 1
                S_q = Fm_main.Dgw_d.Rows(J_i).Cells(0).Value
                S_h_q = Fm_main.Dgw_d.Rows(J_i).Cells(1).Value
                S_l_q = Fm_main.Dgw_d.Rows(J_i).Cells(2).Value
                ' The tail digit is the second character, so "07" gives 7 and "12" gives 2.
                T_n = Val(Mid(S_l_q, 2, 1))
                '记录当前历史最大出号值，存入Q_Lq_z()中
                If Lq_z(T_n) >= Q_Lq_z(T_n) Then
                    Q_Lq_z(T_n) = Lq_z(T_n)
                End If
                ' KM marks the digit that hit so the loop below can tell it apart. The marked
                ' digit drops to 0 and every other digit grows by 1, so KM must differ from any
                ' real gap value. Example: if digits 7 and 2 have gaps 3 and 5 and the blue ball
                ' is "07", digit 7 becomes 0 and digit 2 becomes 6.
                Lq_z(T_n) = KM
                '出号遗漏修改
                For J = 0 To Lq_z.Length - 1
                    If Lq_z(J) <> KM Then
                        Lq_z(J) = Lq_z(J) + 1
                    Else
                        Lq_z(J) = 0
                    End If
                Next

                ' Only the last K_n blue rows are written. With R_Q_n = 1000 and K_n = 50, rows
                ' with SJ_n from 951 to 1000 are shown. Gaps still build up over every earlier
                ' row, so the first shown row already carries full gap values.
                If SJ_n > R_Q_n - K_n Then
                    J_Z_n = J_Z_n + 1
                    ' The new row holds the period, red balls, blue ball and tail digit, and J_Z_n
                    ' - 1 is its index.
                    Dgw_v.Rows.Add(S_q, S_h_q, S_l_q, Mid(S_l_q, 2, 1))
                    For J = 0 To Lq_z.Length - 1
                        ' A gap of 0 means the digit hit in this draw. It is shown as "●" and
                        ' counted in Lq_a_z, which later fills the 次数 footer.
                        If Lq_z(J) = 0 Then
                            Lq_a_z(J) = Lq_a_z(J) + 1
                            Dgw_v.Rows(J_Z_n - 1).Cells(J + 4).Value = "●"
                        Else
                            Dgw_v.Rows(J_Z_n - 1).Cells(J + 4).Value = Lq_z(J)
                        End If
                    Next
                End If
            End If
            ' The bar steps once every 100 source rows, whether or not the row had data.
            If T_j Mod 100 = 0 Then
                Bar_z = Bar_z + 1
                Bar.Value = Bar_z
            End If
        Next

        '修改出号前景色
        For J_i = 0 To Dgw_v.RowCount - 1
            For J = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(J_i).Cells(J).Value.ToString = "●" Then
                    Dgw_v.Rows(J_i).Cells(J).Style.ForeColor = Color.Blue
                End If
            Next
        Next
        '不同排序
        For J_i = 0 To Dgw_v.ColumnCount - 1
            ' This turns off sorting by header click and centers every column.
            Dgw_v.Columns(J_i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(J_i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' Rows are sorted by period before the footers are added, so the footers always stay at
        ' the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' This blank row is filled with the labels 0–9, repeating the digit headers at the foot of
        ' the table.
        Dgw_v.Rows.Add()
        For J_i = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Value = (J_i - 4).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.BackColor = Color.Gainsboro
        Next
        ' J_Z_n is the number of rows shown, and each digit cell gets its hit count inside the
        ' window.
        Dgw_v.Rows.Add("统计期", J_Z_n, "", "次数→")
        For J_i = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Value = Lq_a_z(J_i - 4)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.BackColor = Color.PaleGreen
        Next

        ' A gap still open after the last draw counts towards the longest gap too.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For J_i = 4 To Dgw_v.ColumnCount - 1
            ' Example: if a digit's recorded maximum is 20 but it has now gone 25 draws without a
            ' hit, this row shows 25.
            If Lq_z(J_i - 4) >= Q_Lq_z(J_i - 4) Then Q_Lq_z(J_i - 4) = Lq_z(J_i - 4)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Value = Q_Lq_z(J_i - 4)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Black
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the first cell of the last footer row brings the bottom of the table into
        ' view.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Fills Dgw_v with gaps for six groupings of each blue ball: small/big, even/odd, the 合/质
    ''' split, the number mod 3, the tail mod 3, and the trend against the previous row's blue ball.
    ''' </summary>
    Private Sub S_zs_xt_h()
        Dim J_i, R_Q_n As Integer
        R_Q_n = 0
        Dim K_n, Q_k, Ji_k, J_J, Ji_k_z, Bar_z As Integer
        Ji_k = 0

        Dim S_qh_k, S_rq_k, S_lq_k, S_l_k As String
        S_qh_k = ""
        S_rq_k = ""
        S_lq_k = ""
        S_l_k = ""
        Dim S_qq_k As String
        S_qq_k = "01"

        ' Dgw_v is cleared so that Rows(Ji_k_z - 1) always points at the row just added.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0


        Dim Cels_z() As DataGridViewTextBoxColumn
        ' This gives 18 columns: period, red and blue, then the fifteen labels of Lm_z, so label i
        ' sits in column i + 3.
        ReDim Cels_z(17)
        For J_i = 0 To Cels_z.Length - 1
            Cels_z(J_i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Cels_z(J_i))
        Next
        '构建DataGridView表头及宽度
        With Dgw_v
            .Columns(0).Width = 60
            .Columns(1).Width = 120
            .Columns(2).Width = 50
            '标题列分隔条栏
            .Columns(0).DividerWidth = 1
            .Columns(2).DividerWidth = 1
            .Columns(0).HeaderText = "期号"
            .Columns(1).HeaderText = "开奖红球"
            .Columns(2).HeaderText = "蓝球"
            '标题栏背景
            .Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
            .Columns(1).DefaultCellStyle.ForeColor = Color.Red
            .Columns(1).DefaultCellStyle.BackColor = Color.Bisque

            .Columns(2).DefaultCellStyle.ForeColor = Color.Blue
            .Columns(2).DefaultCellStyle.BackColor = Color.Pink
        End With

        ' Lm_z lists three pairs and then three triples. Pairs sit in columns 3–4, 5–6 and 7–8,
        ' and triples sit in 9–11, 12–14 and 15–17.
        Dim Lm_z() As String
        ReDim Lm_z(14)
        Lm_z(0) = "小" : Lm_z(1) = "大"
        Lm_z(2) = "偶" : Lm_z(3) = "奇" : Lm_z(4) = "合" : Lm_z(5) = "质"
        Lm_z(6) = "号0" : Lm_z(7) = "号1" : Lm_z(8) = "号2"
        Lm_z(9) = "尾0" : Lm_z(10) = "尾1" : Lm_z(11) = "尾2"
        Lm_z(12) = "平" : Lm_z(13) = "降" : Lm_z(14) = "升"
        '红球数不变，改变列标题
        For J_i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(J_i).HeaderText = Lm_z(J_i - 3)
            Dgw_v.Columns(J_i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        ' These two loops shade columns 5, 6, 9 and 10, then 9–11 and 15–17. The footer rows later
        ' give the same columns red text.
        For J_i = 5 To 6
            '标题栏背景
            Dgw_v.Columns(J_i).DefaultCellStyle.BackColor = Color.LightBlue
            '标题栏背景
            Dgw_v.Columns(J_i + 4).DefaultCellStyle.BackColor = Color.LightBlue
        Next
        For J_i = 9 To 11
            '标题栏背景
            Dgw_v.Columns(J_i).DefaultCellStyle.BackColor = Color.LightBlue
            '标题栏背景
            Dgw_v.Columns(J_i + 6).DefaultCellStyle.BackColor = Color.LightBlue
        Next


        ' The wider dividers after columns 4, 6, 8, 11, 14 and 17 mark the end of each of the six
        ' groups.
        Dgw_v.Columns(4).DividerWidth = 2
        Dgw_v.Columns(6).DividerWidth = 2
        Dgw_v.Columns(8).DividerWidth = 2
        Dgw_v.Columns(11).DividerWidth = 2
        Dgw_v.Columns(14).DividerWidth = 2
        Dgw_v.Columns(17).DividerWidth = 2

        '不同排序
        For J_i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(J_i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)


        ' This uses the same counting and window rules as the tail-digit table, but reads Dgw_d.
        For J_i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(J_i).Cells(1).Value.ToString <> Nothing Then
                R_Q_n = R_Q_n + 1
            End If
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            K_n = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            K_n = R_Q_n
        Else
            K_n = Val(Cmb_d_q.Text)
        End If

        ' These hold the running gap per category: the two-element arrays cover size, parity and
        ' the 合/质 split, and the three-element arrays cover the mod-3 value, the tail mod 3 and
        ' the trend.
        Dim Ji_kk_h(1), Ou_kk_h(1), Zh_kk_h(1), He_kk_h(2), Zi_kk_h(2), Zo_kk_h(2) As Integer

        '----------------------------------------------------开始处理统计部分
        Dim Q_Lq_h(1), Q_Lq_h_1(1), Q_Lq_h_2(1), Q_Lq_h_0(2), Q_Lq_h_1_0(2), Q_Lq_h_2_0(2) As Integer
        Dim He_kk_z(1), He_kk_z_0(1), He_kk_z_2(1), He_kk_z_0_0(2), He_kk_z_1_0(2), He_kk_z_2_0(2) As Integer
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For J_i = 0 To Dgw_d.RowCount - 1
            '条数统计，用于计算进度
            Ji_k = Ji_k + 1


            S_qh_k = ""
            S_rq_k = ""
            S_lq_k = ""
            S_l_k = ""
            ' S_qq_k is the previous row's blue ball. It falls back to "01" for the first row or
            ' when the previous blue cell is blank, so in that case the trend is judged against 1.
            S_qq_k = "01"
            If J_i > 0 Then
                If Dgw_d.Rows(J_i - 1).Cells(2).Value.ToString <> Nothing Then
                    S_qq_k = Dgw_d.Rows(J_i - 1).Cells(2).Value
                End If
            End If

            '然后开始处理实际的遗漏部分
            If Dgw_d.Rows(J_i).Cells(1).Value.ToString <> Nothing Then
                J_J = J_J + 1
                S_qh_k = Dgw_d.Rows(J_i).Cells(0).Value
                S_rq_k = Dgw_d.Rows(J_i).Cells(1).Value
                S_lq_k = Dgw_d.Rows(J_i).Cells(2).Value
                S_l_k = Mid(S_lq_k, 2, 1)
                ' Because the Dim sits inside the loop, each row gets a fresh array, and every
                ' entry is assigned below.
                Dim Lm_k(5) As Integer


                ' Example: blue "12" after "07" gives 12 ≥ 9, so big (column 4); 12 Mod 2 = 0, so
                ' even (column 5); 12 Mod 3 = 0 (column 9); tail 2 Mod 3 = 2 (column 14); and 12 >
                ' 7, so up (column 17).
                If Val(S_lq_k) < 9 Then
                    Lm_k(0) = 0
                Else
                    Lm_k(0) = 1
                End If
                Lm_k(1) = Val(S_lq_k) Mod 2
                ' The result of KFun.F_zh_int Mod 2 chooses between column 7 (合) and column 8 (质).
                Lm_k(2) = KFun.F_zh_int(Val(S_lq_k)) Mod 2
                Lm_k(3) = Val(S_lq_k) Mod 3
                Lm_k(4) = Val(S_l_k) Mod 3
                ' Equal, lower and higher map to 0, 1 and 2, which match the 平, 降 and 升 labels in
                ' that order.
                If Val(S_lq_k) = Val(S_qq_k) Then
                    Lm_k(5) = 0
                ElseIf Val(S_lq_k) < Val(S_qq_k) Then
                    Lm_k(5) = 1
                ElseIf Val(S_lq_k) > Val(S_qq_k) Then
                    Lm_k(5) = 2
                End If


                ' For each grouping, the gap that is ending is offered as the longest gap before
                ' the category is marked.
                If Ji_kk_h(Lm_k(0)) >= Q_Lq_h(Lm_k(0)) Then
                    Q_Lq_h(Lm_k(0)) = Ji_kk_h(Lm_k(0))
                End If
                If Ou_kk_h(Lm_k(1)) >= Q_Lq_h_1(Lm_k(1)) Then
                    Q_Lq_h_1(Lm_k(1)) = Ou_kk_h(Lm_k(1))
                End If
                If Zh_kk_h(Lm_k(2)) >= Q_Lq_h_2(Lm_k(2)) Then
                    Q_Lq_h_2(Lm_k(2)) = Zh_kk_h(Lm_k(2))
                End If
                If He_kk_h(Lm_k(3)) >= Q_Lq_h_0(Lm_k(3)) Then
                    Q_Lq_h_0(Lm_k(3)) = He_kk_h(Lm_k(3))
                End If
                If Zi_kk_h(Lm_k(4)) >= Q_Lq_h_1_0(Lm_k(4)) Then
                    Q_Lq_h_1_0(Lm_k(4)) = Zi_kk_h(Lm_k(4))
                End If
                If Zo_kk_h(Lm_k(5)) >= Q_Lq_h_2_0(Lm_k(5)) Then
                    Q_Lq_h_2_0(Lm_k(5)) = Zo_kk_h(Lm_k(5))
                End If


                ' Each grouping's hit category gets KM. The loops below then reset it to 0 and add
                ' 1 to the others, in the same way as in the tail-digit table.
                Ji_kk_h(Lm_k(0)) = KM
                Ou_kk_h(Lm_k(1)) = KM
                Zh_kk_h(Lm_k(2)) = KM
                He_kk_h(Lm_k(3)) = KM
                Zi_kk_h(Lm_k(4)) = KM
                Zo_kk_h(Lm_k(5)) = KM

                '出号遗漏修改
                For Q_k = 0 To 2 - 1
                    If Ji_kk_h(Q_k) <> KM Then
                        Ji_kk_h(Q_k) = Ji_kk_h(Q_k) + 1
                    Else
                        Ji_kk_h(Q_k) = 0
                    End If
                    If Ou_kk_h(Q_k) <> KM Then
                        Ou_kk_h(Q_k) = Ou_kk_h(Q_k) + 1
                    Else
                        Ou_kk_h(Q_k) = 0
                    End If
                    If Zh_kk_h(Q_k) <> KM Then
                        Zh_kk_h(Q_k) = Zh_kk_h(Q_k) + 1
                    Else
                        Zh_kk_h(Q_k) = 0
                    End If
                Next
                For Q_k = 0 To 3 - 1
                    If He_kk_h(Q_k) <> KM Then
                        He_kk_h(Q_k) = He_kk_h(Q_k) + 1
                    Else
                        He_kk_h(Q_k) = 0
                    End If
                    If Zi_kk_h(Q_k) <> KM Then
                        Zi_kk_h(Q_k) = Zi_kk_h(Q_k) + 1
                    Else
                        Zi_kk_h(Q_k) = 0
                    End If
                    If Zo_kk_h(Q_k) <> KM Then
                        Zo_kk_h(Q_k) = Zo_kk_h(Q_k) + 1
                    Else
                        Zo_kk_h(Q_k) = 0
                    End If
                Next

                '如果前面名次数之差
                If J_J > R_Q_n - K_n Then
                    '列表A,自动计算总条数
                    '开始写入对应的遗漏条数
                    Ji_k_z = Ji_k_z + 1
                    Dgw_v.Rows.Add(S_qh_k, S_rq_k, S_lq_k)
                    ' A category with gap 0 shows "●" and adds to its hit count. Pair groups land
                    ' at columns 3, 5 and 7 plus Q_k, and triple groups at 9, 12 and 15 plus Q_k.
                    For Q_k = 0 To 2 - 1
                        If Ji_kk_h(Q_k) = 0 Then
                            He_kk_z(Q_k) = He_kk_z(Q_k) + 1
                            '中奖
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 3).Value = "●"
                        Else
                            '遗漏值
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 3).Value = Ji_kk_h(Q_k)
                        End If
                        If Ou_kk_h(Q_k) = 0 Then
                            He_kk_z_0(Q_k) = He_kk_z_0(Q_k) + 1
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 5).Value = "●"
                        Else
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 5).Value = Ou_kk_h(Q_k)
                        End If
                        If Zh_kk_h(Q_k) = 0 Then
                            He_kk_z_2(Q_k) = He_kk_z_2(Q_k) + 1
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 7).Value = "●"
                        Else
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 7).Value = Zh_kk_h(Q_k)
                        End If
                    Next
                    For Q_k = 0 To 3 - 1
                        If He_kk_h(Q_k) = 0 Then
                            He_kk_z_0_0(Q_k) = He_kk_z_0_0(Q_k) + 1
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 9).Value = "●"
                        Else
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 9).Value = He_kk_h(Q_k)
                        End If
                        If Zi_kk_h(Q_k) = 0 Then
                            He_kk_z_1_0(Q_k) = He_kk_z_1_0(Q_k) + 1
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 12).Value = "●"
                        Else
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 12).Value = Zi_kk_h(Q_k)
                        End If
                        If Zo_kk_h(Q_k) = 0 Then
                            He_kk_z_2_0(Q_k) = He_kk_z_2_0(Q_k) + 1
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 15).Value = "●"
                        Else
                            Dgw_v.Rows(Ji_k_z - 1).Cells(Q_k + 15).Value = Zo_kk_h(Q_k)
                        End If
                    Next
                End If
            End If

            ' The bar steps once every 100 source rows.
            If Ji_k Mod 100 = 0 Then
                Bar_z = Bar_z + 1
                Bar.Value = Bar_z

            End If
        Next
        '修改颜色
        For J_i = 0 To Dgw_v.RowCount - 1
            ' Q_k takes 3, 5 and 7, so in each pair the first column's hits turn blue and the
            ' second column's turn black.
            For Q_k = 3 To 7 Step 2
                If Dgw_v.Rows(J_i).Cells(Q_k).Value.ToString = "●" Then
                    Dgw_v.Rows(J_i).Cells(Q_k).Style.ForeColor = Color.Blue
                End If
                If Dgw_v.Rows(J_i).Cells(Q_k + 1).Value.ToString = "●" Then
                    Dgw_v.Rows(J_i).Cells(Q_k + 1).Style.ForeColor = Color.Black
                End If
            Next

            ' ColumnCount - 3 is 15, so Q_k takes 9, 12 and 15. Within each triple, hits are blue,
            ' black and DarkOrchid in turn.
            For Q_k = 9 To Dgw_v.ColumnCount - 3 Step 3
                If Dgw_v.Rows(J_i).Cells(Q_k).Value.ToString = "●" Then
                    Dgw_v.Rows(J_i).Cells(Q_k).Style.ForeColor = Color.Blue
                End If
                If Dgw_v.Rows(J_i).Cells(Q_k + 1).Value.ToString = "●" Then
                    Dgw_v.Rows(J_i).Cells(Q_k + 1).Style.ForeColor = Color.Black
                End If
                If Dgw_v.Rows(J_i).Cells(Q_k + 2).Value.ToString = "●" Then
                    Dgw_v.Rows(J_i).Cells(Q_k + 2).Style.ForeColor = Color.DarkOrchid
                End If
            Next
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' The footer rows are added after the colouring pass, so they keep their own colours and
        ' never get a "●".
        Dgw_v.Rows.Add("开奖期", "可模拟")
        Dgw_v.Rows.Add()
        For J_i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.BackColor = Color.Gainsboro
        Next
        ' Red text goes on the same columns that were shaded light blue in the header setup.
        For J_i = 5 To 6
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Red
        Next
        For J_i = 9 To 11
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Red
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 6).Style.ForeColor = Color.Red
        Next

        ' This row repeats the fifteen labels of Lm_z under their columns.
        For J_i = 0 To 2 - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 3).Value = Lm_z(J_i)
            '遗漏栏代码
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 5).Value = Lm_z(J_i + 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 7).Value = Lm_z(J_i + 4)
        Next

        For J_i = 0 To 3 - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 9).Value = Lm_z(J_i + 6)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 12).Value = Lm_z(J_i + 9)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 15).Value = Lm_z(J_i + 12)
        Next
        ' The text "次数→" lands in column 2 here, one column left of its place in the tail-digit
        ' table, because there is no tail column.
        Dgw_v.Rows.Add("统计期", Ji_k_z, "次数→")
        For J_i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.BackColor = Color.PaleGreen
        Next
        For J_i = 5 To 6
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Red
        Next
        For J_i = 9 To 11
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Red
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 6).Style.ForeColor = Color.Red
        Next
        For J_i = 0 To 2 - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 3).Value = He_kk_z(J_i)
            '遗漏栏代码
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 5).Value = He_kk_z_0(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 7).Value = He_kk_z_2(J_i)
        Next

        For J_i = 0 To 3 - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 9).Value = He_kk_z_0_0(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 12).Value = He_kk_z_1_0(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 15).Value = He_kk_z_2_0(J_i)
        Next
        ' A gap still open after the last draw counts towards the longest gap too.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        ' Each open gap left after the last row is folded into its longest gap before being
        ' written, just as the tail-digit table does.
        For J_i = 0 To 2 - 1
            If Ji_kk_h(J_i) >= Q_Lq_h(J_i) Then Q_Lq_h(J_i) = Ji_kk_h(J_i)
            If Ou_kk_h(J_i) >= Q_Lq_h_1(J_i) Then Q_Lq_h_1(J_i) = Ou_kk_h(J_i)
            If Zh_kk_h(J_i) >= Q_Lq_h_2(J_i) Then Q_Lq_h_2(J_i) = Zh_kk_h(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 3).Value = Q_Lq_h(J_i)
            '遗漏栏代码
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 5).Value = Q_Lq_h_1(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 7).Value = Q_Lq_h_2(J_i)
        Next

        For J_i = 0 To 3 - 1
            If He_kk_h(J_i) >= Q_Lq_h_0(J_i) Then Q_Lq_h_0(J_i) = He_kk_h(J_i)
            If Zi_kk_h(J_i) >= Q_Lq_h_1_0(J_i) Then Q_Lq_h_1_0(J_i) = Zi_kk_h(J_i)
            If Zo_kk_h(J_i) >= Q_Lq_h_2_0(J_i) Then Q_Lq_h_2_0(J_i) = Zo_kk_h(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 9).Value = Q_Lq_h_0(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 12).Value = Q_Lq_h_1_0(J_i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i + 15).Value = Q_Lq_h_2_0(J_i)
        Next
        For J_i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J_i).Style.BackColor = Color.Khaki
        Next
        ' Selecting the last footer row brings the bottom of the table into view.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

#End Region


End Class
