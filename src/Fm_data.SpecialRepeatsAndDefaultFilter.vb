' Two routines fill the grid Dgw_v from the periods and draws in Dgw_d, clearing it first and then
' adding styling and summary rows. Each takes the number of recent draws to show from Cmb_d_q: 50
' by default, every draw for one fixed option, otherwise the number entered. Each also advances
' Bar once per 100 source rows. The first counts digits, same-slot matches with the previous draw
' and consecutive numbers, and adds values from KFunc; the second scores each draw against sixteen
' F_Default rules and tallies correct counts, win rates and streaks. Each draw is read as
' two-digit numbers separated by single spaces, and Option Compare Text makes the string
' comparisons here case-insensitive.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper whose F_zh_int, F_SpecLink and F_tsuNum results fill columns of the table
    ''' built by S_TJ_tsuNum.
    ''' </summary>
    Private KFunc As New KFUN

    ''' <summary>
    ''' Builds an eight-column table: period, draw, five counts per draw and a last column from
    ''' KFunc.F_tsuNum measured against the two previous draws. Only the newest D3 non-empty draws
    ''' are listed; then cells equal to the row above turn red, and a pending row and a label row
    ''' close the table.
    ''' </summary>
    Private Sub S_TJ_tsuNum()
        ' Setting both counts to 0 discards earlier rows and columns, so either routine rebuilds
        ' the grid from scratch.
        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0

        Dim i As Integer
        Dim J As Integer
        Dim Tsugs_T As Integer
        ' KCz(7) holds eight columns: 0 period, 1 draw, 2 to 6 the KCa counts, 7 the F_tsuNum
        ' value.
        Dim KCz(7) As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim KCs(5) As String
        Dim KCn As Integer = 0
        Dim Zrows As Integer
        Dim SPEC_NUM As Integer
        Dim D3 As Integer
        Dim Bar_n As Integer
        Dim Q As Integer
        Dim R As Integer
        Dim C_qh As String
        Dim C_jg As String
        ' Rows 0 and 1 compare against these values; they match the layout the Mid offsets below
        ' assume, with numbers starting at positions 1, 4, 7 and so on.
        Dim P_qh As String = "01 02 03 04 05 06"
        Dim PP_qh As String = "01 02 03 04 05 06"
        '********************************************
        '所有结果
        For i = 0 To KCz.Length - 1
            KCz(i) = New System.Windows.Forms.DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(KCz(i))
        Next
        Me.Dgw_v.Columns(0).Width = 55
        Me.Dgw_v.Columns(1).Width = 120

        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Me.Dgw_v.Columns(1).DividerWidth = 1

        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue

        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "红球开奖"
        KCs(0) = "小尾个数"
        KCs(1) = "合尾个数"
        KCs(2) = "匹配个数"
        KCs(3) = "连号个数"
        KCs(4) = "对连个数"
        KCs(5) = "重出"

        ' KCs has six entries, one for each of columns 2 to 7.
        For i = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).HeaderText = KCs(i - 2)
        Next

        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 2).DividerWidth = 1
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue

        Tsugs_T = 0
        Zrows = 0
        SPEC_NUM = 0
        ' Tsugs_T is the number of rows with a draw; a row whose draw text is empty is skipped.
        ' ToString is called on every draw cell, so each cell must hold a value.
        For i = 0 To Me.Dgw_d.RowCount - 1
            If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                Tsugs_T = Tsugs_T + 1
            End If
        Next

        ' An empty combo text equals Nothing under VB string rules. Val of a non-numeric entry
        ' returns 0, which leaves D3 at 0 so no row passes the window test below.
        If Me.Cmb_d_q.Text = Nothing Or Me.Cmb_d_q.Text = "-----" Then '第一次分析
            D3 = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            D3 = Tsugs_T
        Else
            D3 = Val(Me.Cmb_d_q.Text)
        End If
        '***************************************
        Me.Bar.Value = 0
        Me.Bar.Visible = True
        ' Bar_n rises once per 100 source rows and so reaches Int(RowCount/100), which stays under
        ' this maximum; 250 rows give a maximum of 3 and a final value of 2.
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1
        C_qh = ""
        C_jg = ""
        SPEC_NUM = 0
        For i = 0 To Me.Dgw_d.RowCount - 1
            C_qh = ""
            C_jg = ""
            ' Q counts every source row, blank ones included, and only paces the progress bar.
            Q = Q + 1
            KCn = 0
            ' P_qh and PP_qh take the rows one and two above even when those rows are empty; on
            ' rows 0 and 1 they keep their initial values.
            If i > 0 Then
                P_qh = Me.Dgw_d.Rows(i - 1).Cells(1).Value.ToString
            End If
            If i > 1 Then
                PP_qh = Me.Dgw_d.Rows(i - 2).Cells(1).Value.ToString
            End If
            If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                Zrows = Zrows + 1
                C_qh = Me.Dgw_d.Rows(i).Cells(0).Value
                C_jg = Me.Dgw_d.Rows(i).Cells(1).Value
                '***********************************
                '开始计算各项值
                Dim KCa(4) As Integer
                ' Positions 2, 5, 8 and so on hold the last digit of each two-digit number; for
                ' "03 15 27" the loop reads 3, 5 and 7, so KCa(0) becomes 1.
                For J = 2 To C_jg.Length Step 3
                    Dim T_num As Integer
                    T_num = Val(Mid(C_jg, J, 1))
                    ''A尾5小
                    If T_num < 5 Then KCa(0) = KCa(0) + 1
                    'B尾合
                    If KFunc.F_zh_int(T_num) = 0 Then KCa(1) = KCa(1) + 1
                Next
                '************************
                '匹配个数
                For J = 1 To C_jg.Length Step 3
                    ' Compares slot by slot, not as sets: "01 05" after "01 07" adds 1 for the
                    ' first slot only.
                    If Mid(C_jg, J, 2) = Mid(P_qh, J, 2) Then KCa(2) = KCa(2) + 1
                Next
                '************************************************************
                For J = 1 To C_jg.Length - 3 Step 3
                    For R = 4 To C_jg.Length Step 3
                        If R - J = 3 Then
                            If Val(Mid(C_jg, R, 2)) - Val(Mid(C_jg, J, 2)) = 1 Then
                                KCa(3) = KCa(3) + 1
                            End If
                        End If
                    Next
                Next
                '*************************************************
                '特殊连号
                KCa(4) = KFunc.F_SpecLink(C_jg)
                '***********************************
                '*****只显示最近的统计期数*****
                If (Zrows > (Tsugs_T - D3)) Then
                    SPEC_NUM = SPEC_NUM + 1
                    ' SPEC_NUM counts listed rows, and because Dgw_v started empty, the row just
                    ' added sits at index SPEC_NUM - 1.
                    Me.Dgw_v.Rows.Add(C_qh, C_jg)
                    KCn = KFunc.F_tsuNum(C_jg, P_qh, PP_qh)

                    For J = 0 To KCa.Length - 1
                        Me.Dgw_v.Rows(SPEC_NUM - 1).Cells(J + 2).Value = KCa(J)
                    Next
                    Me.Dgw_v.Rows(SPEC_NUM - 1).Cells(Me.Dgw_v.ColumnCount - 1).Value = KCn
                    ' Nonzero F_tsuNum results are shown in bold red; zero keeps the column's
                    ' blue.
                    If Me.Dgw_v.Rows(SPEC_NUM - 1).Cells(Me.Dgw_v.ColumnCount - 1).Value <> 0 Then
                        Me.Dgw_v.Rows(SPEC_NUM - 1).Cells(Me.Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
                        Me.Dgw_v.Rows(SPEC_NUM - 1).Cells(Me.Dgw_v.ColumnCount - 1).Style.Font = New Font("宋体", 9, FontStyle.Bold)
                    End If
                End If
                '*************************
            End If
            If Q Mod 100 = 0 Then
                Bar_n = Bar_n + 1
                Me.Bar.Value = Bar_n
            End If
        Next
        '*****显示重号******
        If Me.Dgw_v.RowCount > 0 Then
            ' Compares rows in the order they were added, before the sort below, and leaves out
            ' the F_tsuNum column.
            For i = 1 To Me.Dgw_v.RowCount - 1
                For J = 2 To Me.Dgw_v.ColumnCount - 2
                    If Me.Dgw_v.Rows(i).Cells(J).Value = Me.Dgw_v.Rows(i - 1).Cells(J).Value Then Me.Dgw_v.Rows(i).Cells(J).Style.ForeColor = Color.Red
                Next
            Next
        End If

        For i = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Me.Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        '************************
        Me.Dgw_v.Rows.Add("开奖期", "?")
        ' The row just added stands for the next, undrawn period; its count cells are tinted
        ' green.
        For i = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        ' A closing row repeats the six column labels, so they are visible at the bottom of a long
        ' list.
        Me.Dgw_v.Rows.Add()
        For J = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(J).Value = KCs(J - 2)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(J).Style.BackColor = Color.Gainsboro
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(J).Style.ForeColor = Color.Blue
        Next
        Me.Bar.Value = 0
        Me.Bar.Visible = False
        ' Making the first cell of the last row current scrolls the grid to the bottom.
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' Scores each draw in the window against sixteen rules, where a cell value of 1 marks a
    ''' failure, and writes the row's failure total in the last column. It then appends summary
    ''' rows: the window's draw count, correct counts, win rates, and the longest losing and winning
    ''' runs per rule. In the last column it shows how many draws had 0 to 5 failures.
    ''' </summary>
    Private Sub S_TJ_DefaultFilter()
        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0

        Dim i As Integer, J As Integer
        Dim L_num As Integer = 0 '临时量
        Dim D3 As Integer = 0
        Dim Tsgs_T As Integer = 0
        Dim Tsugs_T As Integer = 0
        Dim S_f As Integer = 0
        Dim S_e As Integer = 0
        Dim S_q As Integer = 0
        Dim S_l As Integer = 0
        Dim D1 As Integer = 0
        Dim Bar_n As Integer = 0
        Dim S_p As Integer = 0
        Dim I_visble As Integer = 0
        ' I_visble becomes one past the last draw found above the final row. With five rows and
        ' rows 0 to 3 drawn, it is 4 whether row 4 is blank or drawn. Rows after the first blank
        ' one that follows the last draw are never visited, and with no draw at all it stays 0.
        For i = Me.Dgw_d.RowCount - 1 To 0 Step -1
            If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If i + 1 <= Me.Dgw_d.RowCount - 1 Then
                    I_visble = i + 1 ''计算最后遗漏的开始行   
                    Exit For
                End If
            End If
        Next
        '*************************************
        Dim KCz(18) As System.Windows.Forms.DataGridViewTextBoxColumn
        ' KCz(18) gives 19 columns: period, draw, sixteen rule columns (2 to 17) and the failure
        ' total (18); KCs(16) supplies the labels for columns 2 to 18.
        Dim KCs(16) As String
        For i = 0 To KCz.Length - 1
            KCz(i) = New System.Windows.Forms.DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(KCz(i))
        Next
        '*************************************
        Me.Dgw_v.Columns(0).Width = 60
        Me.Dgw_v.Columns(1).Width = 120
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).Width = 85
        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Me.Dgw_v.Columns(1).DividerWidth = 1
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 2).DividerWidth = 1
        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "红球开奖"
        KCs(0) = "范围"
        KCs(1) = "个数"
        KCs(2) = "出号"
        KCs(3) = "出尾"
        KCs(4) = "定位"
        KCs(5) = "定尾"
        KCs(6) = "匹配"
        KCs(7) = "遗漏"
        KCs(8) = "余数"
        KCs(9) = "位加"
        KCs(10) = "位减"
        KCs(11) = "形态"
        KCs(12) = "区间"
        KCs(13) = "行列"
        KCs(14) = "螺旋"
        KCs(15) = "综合"
        '*************************
        KCs(16) = "总错项"
        For i = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).HeaderText = KCs(i - 2)
            Me.Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
        Next
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue
        Dim CF_qh As String = ""
        Dim CF_jg As String = "01 02 03 04 05 06"
        Dim PP_qh As String = "01 02 03 04 05 06"
        Dim PPP_qh As String = "01 02 03 04 05 06"
        Dim PPPP_qh As String = "01 02 03 04 05 06"
        '*******************************
        For i = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        '**************************************
        For i = 0 To Me.Dgw_d.RowCount - 1
            If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                Tsgs_T = Tsgs_T + 1
            End If
        Next
        ' The window size is chosen as in S_TJ_tsuNum: 50 by default, all draws for the fixed
        ' option, otherwise Val of the text.
        If Me.Cmb_d_q.Text = Nothing Or Me.Cmb_d_q.Text = "-----" Then '第一次分析
            D3 = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            D3 = Tsgs_T
        Else
            D3 = Val(Me.Cmb_d_q.Text)
        End If
        '****************************************
        Me.Bar.Value = 0
        Me.Bar.Visible = True
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1
        '***************************************
        Dim Jg_H(16) As Integer '各总错项数的期数
        Dim Jg_W(16) As Integer '各列的正确期数
        Dim L_c(15) As Integer '每列当前连错的个数
        Dim Y_l(15) As Integer '每列最大连错次数
        Dim D_l(15) As Integer '每列正确的连续个数
        Dim L_l(15) As Integer '每列最大连对次数

        ' L_num counts every visited row, blank ones included, so with 100 draws and D3 = 50, rows
        ' from index 50 onward are shown.
        For i = 0 To I_visble '***此处计算遗漏*********************
            S_p = S_p + 1
            L_num = L_num + 1
            ' The previous-draw strings are reset on every row. Because of this, row 0 sees empty
            ' strings rather than the defaults declared above, and rows 1 and 2 only the draws above
            ' them.
            CF_qh = "" : CF_jg = "" : PPPP_qh = "" : PPP_qh = "" : PP_qh = ""
            ' D1 counts failures for the current row only; S_l hands the row index to the rule
            ' functions.
            D1 = 0 : S_l = i
            CF_qh = Me.Dgw_d.Rows(i).Cells(0).Value.ToString
            If L_num > (Tsgs_T - D3) Then
                If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                    ' Tsugs_T counts only drawn rows inside the window and is the denominator of
                    ' every percentage below.
                    Tsugs_T = Tsugs_T + 1
                    If i > 0 Then PP_qh = Me.Dgw_d.Rows(i - 1).Cells(1).Value.ToString
                    If i > 1 Then PPP_qh = Me.Dgw_d.Rows(i - 2).Cells(1).Value.ToString
                    If i > 2 Then PPPP_qh = Me.Dgw_d.Rows(i - 3).Cells(1).Value.ToString
                    ' S_f keeps its start value 0 on row 0, and S_e on rows 0 and 1.
                    If i > 0 Then S_f = i - 1
                    If i > 1 Then S_e = i - 2
                    '**************************************
                    CF_jg = Me.Dgw_d.Rows(i).Cells(1).Value.ToString
                    Me.Dgw_v.Rows.Add(CF_qh, CF_jg)
                    '*************************************
                    '计算每组
                    Dim Zstr() As String = {F_DefaultFangW(CF_jg, PP_qh), F_DefaultNum(CF_jg, PP_qh), F_DefaultCuHao(S_f, S_e, S_l, CF_jg, PP_qh, PPP_qh, PPPP_qh)(0), F_DefaultCuWei(CF_jg, PP_qh), F_DefaultDingW(CF_jg, PP_qh, PPP_qh, PPPP_qh), F_DefaultDingWei( _
                                    CF_jg, PP_qh, PPP_qh, PPPP_qh), F_DefaultPipei(S_l, CF_jg, PP_qh), F_DefaultCuHao(S_f, S_e, S_l, CF_jg, PP_qh, PPP_qh, PPPP_qh)(1), F_DefaultYuShu(CF_jg, PP_qh), F_DefaultHeW( _
                                    CF_jg, PP_qh, PPP_qh), F_DefaultCa(CF_jg, PP_qh), F_DefaultXingTai(CF_jg, PP_qh), F_DefaultQuJian(CF_jg), F_DefaultHangLie(CF_jg, PP_qh), F_DefaultLuoX(CF_jg, PP_qh), F_DefaultZhongHe( _
                                    CF_jg, PP_qh)}
                    ' The sixteen results fill columns 2 to 17 in order; F_DefaultCuHao is called
                    ' twice, supplying the third and eighth values from elements 0 and 1 of its
                    ' result.
                    For J = 0 To Zstr.Length - 1
                        Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(J + 2).Value = Zstr(J)
                        ' Zstr holds strings, and VB converts "1" to a number for this test. A 1
                        ' means the rule failed for this draw. A failure ends that rule's winning
                        ' run and extends its losing run; a success does the reverse. The longest
                        ' run is recorded when a run ends, and the runs still open after the loop.
                        If Zstr(J) = 1 Then  '***错误的个数
                            D1 = D1 + 1
                            If D_l(J) >= L_l(J) Then L_l(J) = D_l(J)
                            D_l(J) = 0
                            L_c(J) = L_c(J) + 1
                        Else
                            If L_c(J) >= Y_l(J) Then Y_l(J) = L_c(J)
                            L_c(J) = 0
                            D_l(J) = D_l(J) + 1
                        End If
                    Next
                    '&&&&&&&&&总错项&&&&&&&&
                    Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(Me.Dgw_v.ColumnCount - 1).Value = D1
                    ' D1 ranges from 0 to 16, which fits within Jg_H.
                    Jg_H(D1) = Jg_H(D1) + 1
                    '**************出号数据计算******************
                Else '########
                    ' A row in the window without a draw shows "?" in the draw and rule columns;
                    ' its total stays empty and it adds nothing to the tallies.
                    Me.Dgw_v.Rows.Add(CF_qh, "?")
                    For J = 2 To Me.Dgw_v.ColumnCount - 2
                        Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(J).Value = "?"
                    Next
                End If
            End If '############
            '###%%%%%%
            If S_p Mod 100 = 0 Then
                Bar_n = Bar_n + 1
                Me.Bar.Value = Bar_n
            End If
        Next
        ' Example: a rule that fails on the last three draws after a best losing run of two
        ' reaches Y_l = 3 only through this step.
        For J = 0 To L_c.Length - 1 '未断的连错连对
            If L_c(J) >= Y_l(J) Then Y_l(J) = L_c(J)
            If D_l(J) >= L_l(J) Then L_l(J) = D_l(J)
        Next
        '#########
        Me.Bar.Value = 0
        Me.Bar.Visible = False
        ' The total column holds Integer values and VB converts them for the comparison with "0",
        ' so draws with no failures turn red; rows with "?" have an empty total and are
        ' unaffected.
        For i = 0 To Me.Dgw_v.RowCount - 1 '扣除重号
            If Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Value = "0" Then Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
        Next
        ' The last row is the pending "?" row when one exists, otherwise the newest draw.
        For i = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        '***************************
        '@@@@@@@@@@@@@@@@@@计算正确个数@@@@@@@@
        ' The pending draw, if any, holds "?" and is not counted.
        For i = 0 To Me.Dgw_v.RowCount - 1
            For J = 2 To Me.Dgw_v.ColumnCount - 2
                ' Failed cells are greyed; any other value except "?" adds to that rule's correct
                ' count in Jg_W.
                If Me.Dgw_v.Rows(i).Cells(J).Value = "1" Then
                    Me.Dgw_v.Rows(i).Cells(J).Style.ForeColor = Color.Black
                    Me.Dgw_v.Rows(i).Cells(J).Style.BackColor = Color.LightGray
                ElseIf Me.Dgw_v.Rows(i).Cells(J).Value <> "?" Then '#######***********
                    Jg_W(J - 2) = Jg_W(J - 2) + 1
                End If
            Next
        Next
        '***********************总体类别***************
        Me.Dgw_v.Rows.Add("统计期数", Tsugs_T)
        ' The row just added carries the window's draw count in the draw column and repeats the
        ' sixteen rule labels.
        For i = 2 To Me.Dgw_v.ColumnCount - 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = KCs(i - 2)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        '*************************
        Me.Dgw_v.Rows.Add("当前:", "正确期数")
        For i = 2 To Me.Dgw_v.ColumnCount - 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = Jg_W(i - 2)
        Next
        '****
        Me.Dgw_v.Rows.Add("", "当前胜率")
        For i = 2 To Me.Dgw_v.ColumnCount - 2
            ' The rate is rounded to a whole percent: 37 correct out of 50 draws gives "74%", and
            ' an empty window gives " 0%" rather than dividing by zero.
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = Format(IIf(Tsugs_T = 0, 0, Jg_W(i - 2) / (Tsugs_T) * 100), "0").PadLeft(2) & "%"
        Next
        Me.Dgw_v.Rows.Add()
        Me.Dgw_v.Rows.Add("", "最大连错")
        For i = 2 To Me.Dgw_v.ColumnCount - 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = Y_l(i - 2).ToString.PadLeft(3)
        Next

        Me.Dgw_v.Rows.Add("", "最大连对")
        For i = 2 To Me.Dgw_v.ColumnCount - 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = L_l(i - 2).ToString.PadLeft(3)
        Next
        '************************************************************
        S_q = 0
        ' These six rows (labels, correct counts, rates, blank, longest losing run, longest
        ' winning run) receive in the total column the number and share of draws with 0 to 5
        ' failures; Jg_H(2) = 10 out of 50 draws shows "2】 10  20%". Counts above 5 are tallied
        ' but not shown.
        For i = Me.Dgw_v.RowCount - 6 To Me.Dgw_v.RowCount - 1
            S_q = S_q + 1
            Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Value = (S_q - 1) & "】" & Jg_H(S_q - 1).ToString.PadLeft(3) & Space(2) & Format(IIf(Tsugs_T = 0, 0, Jg_H(S_q - 1) / Tsugs_T * 100), "0").PadLeft(2) & "%"
        Next
        '*************************************
        For i = Me.Dgw_v.RowCount - 1 To Me.Dgw_v.RowCount - 5 Step -1
            For J = 0 To Me.Dgw_v.ColumnCount - 1
                Me.Dgw_v.Rows(i).Cells(J).Style.BackColor = Color.Khaki
            Next
        Next
        ' Making the first cell of the last row current scrolls the summary into view.
        If Me.Dgw_v.ColumnCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub
End Class
