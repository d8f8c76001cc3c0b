' Builds a trend table in Dgw_v from the draw history in Dgw_d. For each draw it counts how many
' numbers are odd, make KFun.F_zh_int return 1, exceed 16, repeat the previous draw
' (KFun.F_TSameSSQ) and divide by 3. For each possible count 0–6 it then tracks how many draws
' have passed since that count last occurred. Every non-empty draw updates these running gaps, but
' only the most recent draws chosen in Cmb_d_q become grid rows. Footer rows then give occurrence
' counts over the shown rows and the largest gap seen across the whole history, while Bar shows
' progress and Option Compare Text makes the string comparisons here ignore case.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '***模拟生成走势编码***'用法：Call S_zs_numsA[必须先检出生成所有开奖期数据的DGW_d，通过显示到dgw_v]

    Private Sub S_zs_numsA()
        Dim K, N, Nl, Nk, N2, Nmax, Ntime As Integer, Aa, Ab As String    '后面aa、ab是当前的开奖期和该期的开奖号
        Dim kh9() As Integer                                              '各类号的个数(奇、质、大、重复、除3余)
        Dim Aa0 As String = "01 02 03 04 05 06"                           '引用的上期开奖号
        ' Each category has seven slots indexed by the count 0–6, each holding the number of draws
        ' since that count last occurred; these starting values seed the gaps before the first row
        ' of Dgw_d is read.
        Dim kh0() As Integer = {7, 3, 4, 0, 0, 9, 15}                     '上期遗漏初始值的奇数号
        Dim zh0() As Integer = {3, 1, 0, 0, 10, 65, 99}                   '上期遗漏初始值的质数号
        Dim dx0() As Integer = {27, 24, 0, 1, 2, 0, 50}                   '上期遗漏初始值的大数号
        Dim ch0() As Integer = {2, 1, 0, 6, 18, 99, 99}                   '上期遗漏初始值的传统号
        Dim yu0() As Integer = {47, 4, 0, 2, 20, 99, 99}                  '上期遗漏初始值的除3余出的号
        ' The _max arrays keep the largest gap reached per slot over all processed draws, while
        ' the _sc arrays count hits only within the rows actually shown.
        Dim kh_max(6) As Integer, zh_max(6) As Integer, dx_max(6) As Integer, ch_max(6) As Integer, yu_max(6) As Integer '每个号的历史最大遗漏值
        Dim kh_sc(6) As Integer, zh_sc(6) As Integer, dx_sc(6) As Integer, ch_sc(6) As Integer, yu_sc(6) As Integer     '号的出现次数统计
        Dim Ztjsum As Integer                                                                                           '开奖最新期数
        Dim TjQsum As Integer                                                                                           '实际统计期数
        Dim Nbar1 As Integer                                                                                            '进度条值
        Dgw_v.RowCount = 0                                                                                              '初始化表dgw_V
        Dgw_v.ColumnCount = 0
        ' There are 37 columns: period, numbers, then five groups of seven (2–8, 9–15, 16–22,
        ' 23–29, 30–36), one group per category with one column per count 0–6.
        Dim Dgw_c(36) As DataGridViewTextBoxColumn
        For K = 0 To Dgw_c.Length - 1
            Dgw_c(K) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dgw_c(K))                                                                                 '为表dgw_V增加列
        Next
        Dgw_v.Columns(0).Width = 55                                                                                     '开奖期
        Dgw_v.Columns(1).Width = 120                                                                                    '开奖号长度
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red                                                         '开奖号初始化 
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise                                               '各开奖期背景颜色样式
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque                                                     '开奖号背景颜色样式
        Dgw_v.Columns(0).HeaderText = "期号"                                                                            '标头样式(除开始的两列后面遗漏的标头自动生成)
        Dgw_v.Columns(1).HeaderText = "开奖号"                                                                           '标头样式
        ' This touches columns 1, 8, 15, 22, 29 and 36, so a thicker divider follows the number
        ' column and the last column of each group.
        For N = 1 To Dgw_v.Columns.Count - 1 Step 7
            Dgw_v.Columns(N).DividerWidth = 1                                   '分类分隔线增加粗度
        Next
        For N = 2 To 8                                                          '为各表头号增加名称，以作标注
            Dgw_v.Columns(N).HeaderText = (N - 2).ToString                      '奇数号
            Dgw_v.Columns(N + 7).HeaderText = (N - 2).ToString                  '质数号
            Dgw_v.Columns(N + 14).HeaderText = (N - 2).ToString                 '大数号
            Dgw_v.Columns(N + 21).HeaderText = (N - 2).ToString                 '传统号
            Dgw_v.Columns(N + 28).HeaderText = (N - 2).ToString                 '除3余出的号
        Next
        Dgw_v.Columns(2).HeaderText = "奇" & Dgw_v.Columns(2).HeaderText        '标头样式
        Dgw_v.Columns(9).HeaderText = "质" & Dgw_v.Columns(9).HeaderText        '标头样式
        Dgw_v.Columns(16).HeaderText = "大" & Dgw_v.Columns(16).HeaderText      '标头样式
        Dgw_v.Columns(23).HeaderText = "传" & Dgw_v.Columns(23).HeaderText      '标头样式
        Dgw_v.Columns(30).HeaderText = "余" & Dgw_v.Columns(30).HeaderText      '标头样式
        For N = 2 To Dgw_v.Columns.Count - 1                                    '号所在列背景初始化
            Dgw_v.Columns(N).DefaultCellStyle.ForeColor = Color.Gray
        Next
        ' The second and fourth groups (9–15 and 23–29) are tinted so neighbouring groups
        ' alternate in colour.
        For N = 9 To 15
            Dgw_v.Columns(N).DefaultCellStyle.BackColor = Color.LightBlue        '给每种号增加背景色
            Dgw_v.Columns(N + 14).DefaultCellStyle.BackColor = Color.LightBlue  '给每种号增加背景色
        Next
        For K = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(K).SortMode = DataGridViewColumnSortMode.NotSortable  '表头数据不可直接点击排序
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)             '第一列正序排列
        ' Ztjsum counts only rows whose number cell is non-empty; comparing a string with Nothing
        ' in VB treats Nothing as an empty string.
        For K = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(K).Cells(1).Value.ToString <> Nothing Then
                Ztjsum += 1                                                                 '统计所有开奖期总数
            End If
        Next
        ' TjQsum is 50 when nothing is chosen, all draws for 全部, otherwise the numeric value of
        ' the text; Val gives 0 for non-numeric text, and then no draw rows are shown.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then                        '确定读取多少期表内数据
            TjQsum = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            TjQsum = Ztjsum
        Else
            TjQsum = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True                                                  '进度条状态
        ' The bar advances one step per 100 rows of Dgw_d: with 250 rows Maximum is Int(2.5) + 1 =
        ' 3 and the value reaches 2 at rows 100 and 200, staying within range.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1 '进度条最大增加值
        For K = 0 To Dgw_d.RowCount - 1                                     '读取每一期
            Ntime += 1
            Aa = ""
            Ab = ""
            ' Aa0 holds the last non-empty number string before this row; an empty previous row
            ' leaves the older value in place, and the first row compares against the initial Aa0.
            If K > 0 Then
                If Dgw_d.Rows(K - 1).Cells(1).Value.ToString <> Nothing Then
                    Aa0 = Dgw_d.Rows(K - 1).Cells(1).Value
                End If
            End If
            If Dgw_d.Rows(K).Cells(1).Value.ToString <> Nothing Then
                Nk += 1
                Aa = Dgw_d.Rows(K).Cells(0).Value
                Ab = Dgw_d.Rows(K).Cells(1).Value
                ' ReDim gives a fresh zeroed array for each draw. Each count becomes an index into
                ' the seven-slot arrays, so a draw can hold at most six numbers.
                ReDim kh9(4)
                Nmax = Ab.Length                                            '计算学是否右空位
                ' Numbers sit at positions 1, 4, 7 and so on as two digits plus a separator. For
                ' "03 11 17 22 29 33" this yields five odd numbers, four above 16 (17, 22, 29, 33)
                ' and two divisible by 3 (03, 33).
                For N = 1 To Nmax Step 3                                    '空位外的每一号
                    N2 = Val(Mid(Ab, N, 2))
                    If N2 Mod 2 = 1 Then kh9(0) += 1                        '分类每一号
                    If KFun.F_zh_int(N2) = 1 Then kh9(1) += 1
                    If N2 > 16 Then kh9(2) += 1
                    If N2 Mod 3 = 0 Then kh9(4) += 1
                Next
                kh9(3) = KFun.F_TSameSSQ(Aa0, Ab)                           '重复号数
                ' Before the hit slot is reset, its running gap, which on early draws may still be
                ' a seed value, is compared with the recorded maximum so a gap that just ended is
                ' kept.
                If kh0(kh9(0)) >= kh_max(kh9(0)) Then kh_max(kh9(0)) = kh0(kh9(0))            '计算遗漏期
                If zh0(kh9(1)) >= zh_max(kh9(1)) Then zh_max(kh9(1)) = zh0(kh9(1))
                If dx0(kh9(2)) >= dx_max(kh9(2)) Then dx_max(kh9(2)) = dx0(kh9(2))
                If ch0(kh9(3)) >= ch_max(kh9(3)) Then ch_max(kh9(3)) = ch0(kh9(3))
                If yu0(kh9(4)) >= yu_max(kh9(4)) Then yu_max(kh9(4)) = yu0(kh9(4))
                ' Each category's hit slot is set to KM; the loop below turns a slot equal to KM
                ' into 0 and adds one to the others, so after a draw with five odd numbers kh0(5)
                ' is 0 and the other kh0 slots have grown by one.
                kh0(kh9(0)) = KM
                zh0(kh9(1)) = KM
                dx0(kh9(2)) = KM
                ch0(kh9(3)) = KM
                yu0(kh9(4)) = KM
                For N = 0 To 6
                    If kh0(N) <> KM Then kh0(N) += 1 Else kh0(N) = 0            '遗漏接着累计
                    If zh0(N) <> KM Then zh0(N) += 1 Else zh0(N) = 0
                    If dx0(N) <> KM Then dx0(N) += 1 Else dx0(N) = 0
                    If ch0(N) <> KM Then ch0(N) += 1 Else ch0(N) = 0
                    If yu0(N) <> KM Then yu0(N) += 1 Else yu0(N) = 0
                Next
                ' All draws feed the gaps, but rows are added only for the last TjQsum non-empty
                ' draws. With Ztjsum 1000 and TjQsum 50, Nk 951 to 1000 are shown; if TjQsum
                ' exceeds Ztjsum, all draws are shown.
                If Nk > (Ztjsum - TjQsum) Then                                  '计算出所有要统计的开奖数据
                    Nl += 1                                                         '开球后实际统计期数
                    ' Nl counts the added rows, so Nl - 1 is the index of the row just added.
                    Dgw_v.Rows.Add(Aa, Ab)                                          '增加表的行号
                    For N = 0 To 6                                                  '对每行填注遗漏号
                        ' A gap of 0 means the count occurred in this draw, so ● is shown and the
                        ' hit is counted; gaps above 154 show as ○, otherwise the gap number
                        ' itself is shown.
                        If kh0(N) = 0 Then
                            kh_sc(N) += 1                                           '统计出现次数
                            Dgw_v.Rows(Nl - 1).Cells(N + 2).Value = "●"             '标注出现次数
                            Dgw_v.Rows(Nl - 1).Cells(N + 2).Style.ForeColor = Color.SeaGreen              '号的样式和颜色
                        ElseIf kh0(N) > 154 Then
                            Dgw_v.Rows(Nl - 1).Cells(N + 2).Value = "○"             '遗漏过大就不再计数
                        Else
                            Dgw_v.Rows(Nl - 1).Cells(N + 2).Value = kh0(N)          '标注号的遗漏值
                        End If
                        If zh0(N) = 0 Then
                            zh_sc(N) += 1
                            Dgw_v.Rows(Nl - 1).Cells(N + 9).Value = "●"
                            Dgw_v.Rows(Nl - 1).Cells(N + 9).Style.ForeColor = Color.Blue          '号的样式和颜色
                        ElseIf zh0(N) > 154 Then
                            Dgw_v.Rows(Nl - 1).Cells(N + 9).Value = "○"
                        Else
                            Dgw_v.Rows(Nl - 1).Cells(N + 9).Value = zh0(N)
                        End If
                        If dx0(N) = 0 Then
                            dx_sc(N) += 1
                            Dgw_v.Rows(Nl - 1).Cells(N + 16).Value = "●"
                            Dgw_v.Rows(Nl - 1).Cells(N + 16).Style.ForeColor = Color.Red          '号的样式和颜色
                        ElseIf dx0(N) > 154 Then
                            Dgw_v.Rows(Nl - 1).Cells(N + 16).Value = "○"
                        Else
                            Dgw_v.Rows(Nl - 1).Cells(N + 16).Value = dx0(N)
                        End If
                        If ch0(N) = 0 Then
                            ch_sc(N) += 1
                            Dgw_v.Rows(Nl - 1).Cells(N + 23).Value = "●"
                            Dgw_v.Rows(Nl - 1).Cells(N + 23).Style.ForeColor = Color.Black          '号的样式和颜色
                        ElseIf ch0(N) > 154 Then
                            Dgw_v.Rows(Nl - 1).Cells(N + 23).Value = "○"
                        Else
                            Dgw_v.Rows(Nl - 1).Cells(N + 23).Value = ch0(N)
                        End If
                        If yu0(N) = 0 Then
                            yu_sc(N) += 1
                            Dgw_v.Rows(Nl - 1).Cells(N + 30).Value = "●"
                            Dgw_v.Rows(Nl - 1).Cells(N + 30).Style.ForeColor = Color.BlueViolet          '号的样式和颜色
                        ElseIf yu0(N) > 154 Then
                            Dgw_v.Rows(Nl - 1).Cells(N + 30).Value = "○"
                        Else
                            Dgw_v.Rows(Nl - 1).Cells(N + 30).Value = yu0(N)
                        End If
                    Next 'n
                End If
            End If
            ' Ntime counts every row, empty ones included, matching the RowCount-based Maximum set
            ' above.
            If Ntime Mod 100 = 0 Then
                Nbar1 += 1
                Bar.Value = Nbar1                                               '进度条设置值
            End If
        Next
        ' Gaps still open after the last draw are also compared, since they may exceed every
        ' closed gap.
        For N = 0 To 6                                                      '最后仍在遗漏的也计入历史最大遗漏
            If kh0(N) >= kh_max(N) Then kh_max(N) = kh0(N)
            If zh0(N) >= zh_max(N) Then zh_max(N) = zh0(N)
            If dx0(N) >= dx_max(N) Then dx_max(N) = dx0(N)
            If ch0(N) >= ch_max(N) Then ch_max(N) = ch0(N)
            If yu0(N) >= yu_max(N) Then yu_max(N) = yu0(N)
        Next
        Bar.Value = 0
        Bar.Visible = False                                                 '设置进度条显示属性
        ' The footer starts with a label row, then 统计期 carrying Nl, whose cells receive the count
        ' labels 0–6 as headings for the rows below.
        Dgw_v.Rows.Add("开奖期", "可模拟")                                    '增加最大遗漏、出现次数的行
        Dgw_v.Rows.Add("统计期", Nl)                                        '增加最大遗漏、出现次数的行
        For N = 2 To Dgw_v.ColumnCount - 1                                  '遗漏、最大遗漏、出现次数字体本色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.BackColor = Color.Gainsboro
        Next
        ' Red text is applied to the second and fourth groups, the tinted ones.
        For N = 9 To 15                                                     '遗漏、最大遗漏、出现次数字体本色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.ForeColor = Color.Red
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N + 14).Style.ForeColor = Color.Red
        Next
        ' A maximum above 154 is shown as 0, matching the ○ cutoff used in the body rows.
        For K = 0 To 6
            If kh_max(K) > 154 Then kh_max(K) = 0
            If zh_max(K) > 154 Then zh_max(K) = 0
            If dx_max(K) > 154 Then dx_max(K) = 0
            If ch_max(K) > 154 Then ch_max(K) = 0
            If yu_max(K) > 154 Then yu_max(K) = 0
        Next


        For K = 0 To 6                                                      '增加最大遗漏、出现次数的值
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 2).Value = K.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 9).Value = K.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 16).Value = K.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 23).Value = K.ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 30).Value = K.ToString
        Next
        ' These occurrence counts cover only the displayed rows, not the whole history.
        Dgw_v.Rows.Add("", "次数→")                                          '增加最大遗漏、出现次数的行
        For N = 2 To Dgw_v.ColumnCount - 1                                  '遗漏、最大遗漏、出现次数字体本色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.BackColor = Color.PaleGreen
        Next
        For K = 0 To 6                                                      '增加最大遗漏、出现次数的值
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 2).Value = kh_sc(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 9).Value = zh_sc(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 16).Value = dx_sc(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 23).Value = ch_sc(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 30).Value = yu_sc(K)
        Next
        ' These largest gaps cover every processed draw, including the seeded starting values.
        Dgw_v.Rows.Add("", "历史最大遗漏")                                          '增加最大遗漏、出现次数的行
        For K = 0 To 6                                                      '增加最大遗漏、出现次数的值
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 2).Value = kh_max(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 9).Value = zh_max(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 16).Value = dx_max(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 23).Value = ch_max(K)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(K + 30).Value = yu_max(K)
        Next
        For N = 2 To Dgw_v.ColumnCount - 1                                  '遗漏、最大遗漏、出现次数字体本色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.BackColor = Color.Khaki
        Next
        ' The condition always holds here because footer rows were just added; the current cell
        ' moves to the last footer row.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)        '光标定位于最后一行
    End Sub


End Class
