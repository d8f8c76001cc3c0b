' Builds gap tables in the Dgw_v grid from the draw history in Dgw_d, one for a single index and
' one for five-element groups. Each method clears and rebuilds Dgw_v's columns, counts the
' non-empty draws, and reads a window size from Cmb_d_q. It then walks every Dgw_d row in grid
' order, maps each draw to slots 0 to 4 through KFun, and keeps per-slot current gaps, longest
' gaps and hit counts, using the shared KM value to mark a hit. Only the last window of draws
' becomes visible rows, followed by footer rows for counts and longest gaps. Both methods drive
' the Bar progress control while they run.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------
    ''' <summary>
    ''' Builds the gap table for one index chosen by s: 0 to 4 each pick one KFun function and the
    ''' column 2 header. Any other s leaves the header blank and ii at 0, so every draw lands in
    ''' column "0".
    ''' </summary>
    Private Sub S_zs_ToHeart(ByVal s As Integer)
        '向心指数遗漏统计
        Dim i As Integer = 0, ii As Integer = 0, Q As Integer = 0, k As Integer = 0, t As Integer = 0, j As Integer = 0, h As Integer = 0, m As Integer = 0, pb As Integer = 0
        ' kjh starts as a fixed draw so the first row still has a predecessor for F_boli and
        ' F_Acss. After that it holds the nearest earlier non-empty draw, because an empty row i-1
        ' leaves it unchanged.
        Dim q_n As String = "", q_k As String = "", kjh As String = "01 02 03 04 05 06", M_sj As String = ""
        If s = 0 Then '向心指数
            M_sj = "向心指数"
        ElseIf s = 1 Then
            M_sj = "对称指数"
        ElseIf s = 2 Then
            M_sj = "聚合指数"
        ElseIf s = 3 Then
            M_sj = "同位波动指数"
        ElseIf s = 4 Then
            M_sj = "综合复杂指数"
        End If
        ' yl is the current gap per slot, yls the longest gap, and M_yl the hits inside the
        ' shown window. There are only slots 0 to 4, so the index functions must return 0 to 4 or
        ' yl(ii) throws.
        Dim yl(4) As Integer, yls(4) As Integer, M_yl(4) As Integer
        '历史值存储
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0

        ' Eight columns: issue, draw and index value, then slots 0 to 4 in columns 3 to 7, so slot
        ' j always sits in column j+3.
        Dim fdc(7) As System.Windows.Forms.DataGridViewTextBoxColumn
        For i = 0 To fdc.Length - 1
            fdc(i) = New System.Windows.Forms.DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(fdc(i))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 65
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖号"
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue

        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).HeaderText = M_sj
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next i
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' In VB, comparing a String with Nothing tests for the empty string, so Q counts the rows
        ' whose draw cell has text.
        For i = 0 To Dgw_d.RowCount - 1 '统计建模期数
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                Q = Q + 1
            End If
        Next i
        ' Blank or "-----" gives 50 and "全部" gives every draw. Otherwise Val reads leading digits,
        ' so "30" gives 30, while text without a leading number gives 0 and no data row is shown.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            k = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            k = Q
        Else
            k = Val(Cmb_d_q.Text)
        End If
        ' The bar steps once per 100 grid rows. With 250 rows, Maximum is Int(2.5)+1 = 3 and the
        ' bar reaches 2, so it never overruns.
        Me.Bar.Value = 0 : Me.Bar.Visible = True : Me.Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For i = 0 To Dgw_d.RowCount - 1
            m = m + 1
            q_n = "" : q_k = "" : ii = 0
            ' The previous row is read before the current one, so F_boli and F_Acss compare each
            ' draw with the draw before it.
            If i > 0 Then
                If Not Dgw_d.Rows(i - 1).Cells(1).Value.ToString = Nothing Then
                    kjh = Dgw_d.Rows(i - 1).Cells(1).Value
                End If
            End If

            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                t = t + 1
                q_n = Dgw_d.Rows(i).Cells(0).Value
                q_k = Dgw_d.Rows(i).Cells(1).Value
                If s = 0 Then '向心指数
                    ii = KFun.F_ToHeart(q_k)
                ElseIf s = 1 Then
                    ii = KFun.F_symmetry(q_k)
                ElseIf s = 2 Then
                    ii = KFun.F_Polymerize(q_k)
                ElseIf s = 3 Then
                    ii = KFun.F_boli(q_k, kjh)
                ElseIf s = 4 Then
                    ii = KFun.F_Acss(q_k, kjh)
                End If
                ' The maximum is taken before the reset, so it is the gap this hit closes. A gap
                ' still open at the end of the history reaches yls after the loop.
                If yl(ii) >= yls(ii) Then '存储最大历史遗漏
                    yls(ii) = yl(ii)
                End If
                ' KM marks the hit slot so the loop below zeroes it while every other slot grows
                ' by one. For example, gaps 0,3,1,7,2 with a hit on slot 3 become 1,4,2,0,3.
                yl(ii) = KM '遗漏归0
                For j = 0 To yl.Length - 1 '遗漏增加
                    If yl(j) <> KM Then
                        yl(j) = yl(j) + 1
                    Else
                        yl(j) = 0
                    End If
                Next
                ' t > Q-k keeps only the last k non-empty draws. With Q=300 and k=50, draws 251 to
                ' 300 are shown, and k of Q or more shows all of them. Because the grid started
                ' empty, row h-1 is the row just added.
                If t > (Q - k) Then
                    h = h + 1
                    Dgw_v.Rows.Add(q_n, q_k, ii)
                    For j = 0 To yl.Length - 1 '赋值
                        If yl(j) = 0 Then
                            M_yl(j) = M_yl(j) + 1
                            Dgw_v.Rows(h - 1).Cells(j + 3).Value = "●"
                        ElseIf yl(j) > 154 Then
                            Dgw_v.Rows(h - 1).Cells(j + 3).Value = "○"
                        Else
                            Dgw_v.Rows(h - 1).Cells(j + 3).Value = yl(j)
                        End If
                    Next j
                End If
            End If
            If m Mod 100 = 0 Then
                pb = pb + 1 : Me.Bar.Value = pb
            End If
        Next i
        For j = 0 To yl.Length - 1 '未断的遗漏
            If yl(j) >= yls(j) Then yls(j) = yl(j)
        Next

        ' Data cells hold "●", "○" or an Integer. ToString handles each of these, and only the hit
        ' markers turn red.
        For i = 0 To Dgw_v.RowCount - 1 '0变色
            For j = 3 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                End If
            Next j
        Next i

        ' Longest gaps above 154 are reported as 0, the same cutoff the cells use for "○".
        For i = 0 To yls.Length - 1 '遗漏赋值
            If yls(i) > 154 Then
                yls(i) = 0
            End If
        Next i
        Me.Bar.Value = 0 : Me.Bar.Visible = False
        ' Footer rows go after all data rows, so the row indexes used above stay valid.
        Dgw_v.Rows.Add("开奖期", "可模拟")
        Dgw_v.Rows.Add()
        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)
        Dgw_v.Rows.Add("统计期", h, "次数→") '次数赋值
        For i = 3 To Dgw_v.ColumnCount - 1
            ' Each cell shows the hit count and its share of the h shown draws, rounded with "0"
            ' and padded to two characters. For example, 12 hits in 50 draws give "12   24%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = M_yl(i - 3) & Space(3) & (Format(M_yl(i - 3) / h * 100, "0")).PadLeft(2) & "%"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏") : S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, yls)

        ' Making a footer cell current scrolls the grid to the end of the table.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' Builds six groups of five slot columns, one group for each of the first six entries of the
    ''' array F_WX returns with option 0. It uses the same window and gap rules as S_zs_ToHeart, but
    ''' gaps above 358 show as "○".
    ''' </summary>
    Private Sub S_zs_wx() '五行指数
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        ' 33 columns: issue, draw, the text F_WX returns with option 1, then group g (0 to 5) in
        ' columns 3+5g to 7+5g.
        Dim fdc(32) As System.Windows.Forms.DataGridViewTextBoxColumn
        For i = 0 To fdc.Length - 1
            fdc(i) = New System.Windows.Forms.DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(fdc(i))
        Next
        Dim Q As Integer = 0, k As Integer = 0, t As Integer = 0, j As Integer = 0, h As Integer = 0, m As Integer = 0, pb As Integer = 0
        Dim qihao As String = "", kjhm As String = "", MM As String = ""
        ' q_ holds current gaps, M_ longest gaps and y_ hits inside the window. Each is indexed by
        ' the slot in the matching M_wx entry, so every entry used must be 0 to 4.
        Dim q_j(4) As Integer, q_m(4) As Integer, q_h(4) As Integer, q_t(4) As Integer, q_s(4) As Integer, q_Y(4) As Integer
        Dim y_j(4) As Integer, y_m(4) As Integer, y_h(4) As Integer, y_t(4) As Integer, y_s(4) As Integer, y_Y(4) As Integer
        Dim M_j(4) As Integer, M_m(4) As Integer, M_h(4) As Integer, M_t(4) As Integer, M_s(4) As Integer, M_Y(4) As Integer

        Dgw_v.Columns(0).Width = 55 : Dgw_v.Columns(1).Width = 120 : Dgw_v.Columns(2).Width = 85
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1 : Dgw_v.Columns(1).DividerWidth = 1 : Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise : Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(0).HeaderText = "期号" : Dgw_v.Columns(1).HeaderText = "开奖结果" : Dgw_v.Columns(2).HeaderText = "红五行"
        ' Dividers fall on columns 2, 7, 12 and so on to 32, closing off the text column and each
        ' group.
        For i = 2 To Dgw_v.Columns.Count - 1 Step 5
            Dgw_v.Columns(i).DividerWidth = 1
        Next i
        For i = 3 To Dgw_v.Columns.Count - 1 Step 5
            Dgw_v.Columns(i).HeaderText = "金"
            Dgw_v.Columns(i + 1).HeaderText = "木"
            Dgw_v.Columns(i + 2).HeaderText = "水"
            Dgw_v.Columns(i + 3).HeaderText = "火"
            Dgw_v.Columns(i + 4).HeaderText = "土"
        Next
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next i
        ' Groups 1, 3 and 5 (columns 8-12, 18-22 and 28-32) get a shaded background, so
        ' neighbouring groups alternate.
        For i = 8 To 12
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 10).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 20).DefaultCellStyle.BackColor = Color.LightBlue
        Next i
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For i = 0 To Dgw_d.RowCount - 1
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                Q = Q + 1
            End If
        Next i
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            k = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            k = Q
        Else
            k = Val(Cmb_d_q.Text)
        End If
        Me.Bar.Value = 0 : Me.Bar.Visible = True : Me.Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim M_wx() As Integer
        ' Here h counts the non-empty draws and t counts the shown rows, the opposite of
        ' S_zs_ToHeart.
        For i = 0 To Dgw_d.RowCount - 1
            m = m + 1
            qihao = "" : kjhm = "" : MM = ""
            If Not Dgw_d.Rows(i).Cells(1).Value.ToString = Nothing Then
                h = h + 1
                qihao = Dgw_d.Rows(i).Cells(0).Value
                kjhm = Dgw_d.Rows(i).Cells(1).Value
                M_wx = KFun.F_WX(kjhm, 6, 0)
                MM = KFun.F_WX(kjhm, 6, 1)
                ' The maxima are taken before the reset, so they record the gap each hit closes.
                If q_j(M_wx(0)) >= M_j(M_wx(0)) Then M_j(M_wx(0)) = q_j(M_wx(0))
                If q_m(M_wx(1)) >= M_m(M_wx(1)) Then M_m(M_wx(1)) = q_m(M_wx(1))
                If q_h(M_wx(2)) >= M_h(M_wx(2)) Then M_h(M_wx(2)) = q_h(M_wx(2))
                If q_t(M_wx(3)) >= M_t(M_wx(3)) Then M_t(M_wx(3)) = q_t(M_wx(3))
                If q_s(M_wx(4)) >= M_s(M_wx(4)) Then M_s(M_wx(4)) = q_s(M_wx(4))
                If q_Y(M_wx(5)) >= M_Y(M_wx(5)) Then M_Y(M_wx(5)) = q_Y(M_wx(5))
                ' The six hit slots are marked with KM first, so the loop below zeroes them and
                ' adds one to every other slot in each group.
                q_j(M_wx(0)) = KM : q_m(M_wx(1)) = KM : q_h(M_wx(2)) = KM : q_t(M_wx(3)) = KM : q_s(M_wx(4)) = KM : q_Y(M_wx(5)) = KM
                For j = 0 To 4
                    If q_j(j) <> KM Then q_j(j) = q_j(j) + 1 Else q_j(j) = 0
                    If q_m(j) <> KM Then q_m(j) = q_m(j) + 1 Else q_m(j) = 0
                    If q_h(j) <> KM Then q_h(j) = q_h(j) + 1 Else q_h(j) = 0
                    If q_t(j) <> KM Then q_t(j) = q_t(j) + 1 Else q_t(j) = 0
                    If q_s(j) <> KM Then q_s(j) = q_s(j) + 1 Else q_s(j) = 0
                    If q_Y(j) <> KM Then q_Y(j) = q_Y(j) + 1 Else q_Y(j) = 0
                Next
                ' The same window rule applies: only draws after the first Q-k non-empty ones get
                ' a row, and t-1 indexes the row just added.
                If h > (Q - k) Then
                    t = t + 1
                    Dgw_v.Rows.Add(qihao, kjhm, MM)
                    For j = 0 To 4
                        If q_j(j) = 0 Then
                            y_j(j) = y_j(j) + 1
                            Dgw_v.Rows(t - 1).Cells(j + 3).Value = "●"
                        ElseIf q_j(j) > 358 Then
                            Dgw_v.Rows(t - 1).Cells(j + 3).Value = "○"
                        Else
                            Dgw_v.Rows(t - 1).Cells(j + 3).Value = q_j(j)
                        End If
                        If q_m(j) = 0 Then
                            y_m(j) = y_m(j) + 1
                            Dgw_v.Rows(t - 1).Cells(j + 8).Value = "●"
                        ElseIf q_m(j) > 358 Then
                            Dgw_v.Rows(t - 1).Cells(j + 8).Value = "○"
                        Else
                            Dgw_v.Rows(t - 1).Cells(j + 8).Value = q_m(j)
                        End If
                        If q_h(j) = 0 Then
                            y_h(j) = y_h(j) + 1
                            Dgw_v.Rows(t - 1).Cells(j + 13).Value = "●"
                        ElseIf q_h(j) > 358 Then
                            Dgw_v.Rows(t - 1).Cells(j + 13).Value = "○"
                        Else
                            Dgw_v.Rows(t - 1).Cells(j + 13).Value = q_h(j)
                        End If
                        If q_t(j) = 0 Then
                            y_t(j) = y_t(j) + 1
                            Dgw_v.Rows(t - 1).Cells(j + 18).Value = "●"
                        ElseIf q_t(j) > 358 Then
                            Dgw_v.Rows(t - 1).Cells(j + 18).Value = "○"
                        Else
                            Dgw_v.Rows(t - 1).Cells(j + 18).Value = q_t(j)
                        End If
                        If q_s(j) = 0 Then
                            y_s(j) = y_s(j) + 1
                            Dgw_v.Rows(t - 1).Cells(j + 23).Value = "●"
                        ElseIf q_s(j) > 358 Then
                            Dgw_v.Rows(t - 1).Cells(j + 23).Value = "○"
                        Else
                            Dgw_v.Rows(t - 1).Cells(j + 23).Value = q_s(j)
                        End If
                        If q_Y(j) = 0 Then
                            y_Y(j) = y_Y(j) + 1
                            Dgw_v.Rows(t - 1).Cells(j + 28).Value = "●"
                        ElseIf q_Y(j) > 358 Then
                            Dgw_v.Rows(t - 1).Cells(j + 28).Value = "○"
                        Else
                            Dgw_v.Rows(t - 1).Cells(j + 28).Value = q_Y(j)
                        End If
                    Next j
                End If
            End If
            If m Mod 100 = 0 Then
                pb = pb + 1 : Me.Bar.Value = pb
            End If
        Next i
        ' Gaps still open after the last draw count toward the longest gap.
        For j = 0 To 4 '未断的遗漏
            If q_j(j) >= M_j(j) Then M_j(j) = q_j(j)
            If q_m(j) >= M_m(j) Then M_m(j) = q_m(j)
            If q_h(j) >= M_h(j) Then M_h(j) = q_h(j)
            If q_t(j) >= M_t(j) Then M_t(j) = q_t(j)
            If q_s(j) >= M_s(j) Then M_s(j) = q_s(j)
            If q_Y(j) >= M_Y(j) Then M_Y(j) = q_Y(j)
        Next
        ' Longest gaps above 154 are reported as 0, even though data cells show numbers up to 358.
        For i = 0 To 4 '历史最大遗漏
            If M_j(i) > 154 Then M_j(i) = 0
            If M_m(i) > 154 Then M_m(i) = 0
            If M_h(i) > 154 Then M_h(i) = 0
            If M_t(i) > 154 Then M_t(i) = 0
            If M_s(i) > 154 Then M_s(i) = 0
            If M_Y(i) > 154 Then M_Y(i) = 0
        Next
        Me.Bar.Value = 0 : Me.Bar.Visible = False
        ' Hit markers are coloured by their position inside a group, and every group gets the same
        ' colours. Offsets 0 to 4 become yellow, dark goldenrod, blue, red and indigo.
        For i = 0 To Dgw_v.RowCount - 1 '0变色
            For j = 3 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Yellow
                End If
            Next j
            For j = 4 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.DarkGoldenrod
                End If
            Next j
            For j = 5 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Blue
                End If
            Next j
            For j = 6 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                End If
            Next j
            For j = 7 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Indigo
                End If
            Next j
        Next i
        Dgw_v.Rows.Add("开奖期", "可模拟")
        ' This row holds the shown-row count t and repeats the element names on grey, with red
        ' text only for groups 1 and 3.
        Dgw_v.Rows.Add("统计期数", t)
        For i = 3 To Dgw_v.ColumnCount - 1 '次数赋值
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next
        For i = 8 To 12
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Red
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 10).Style.ForeColor = Color.Red
        Next
        For i = 3 To Dgw_v.ColumnCount - 1 Step 5
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = "金"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 1).Value = "木"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 2).Value = "水"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = "火"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 4).Value = "土"
        Next
        ' Hit counts per slot within the window, one block of five for each group.
        Dgw_v.Rows.Add("", "次数→")
        For i = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = y_j(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 8).Value = y_m(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 13).Value = y_h(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 18).Value = y_t(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 23).Value = y_s(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 28).Value = y_Y(i)
        Next
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        ' Longest gap per slot over the whole history, after the 154 cutoff.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = M_j(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 8).Value = M_m(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 13).Value = M_h(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 18).Value = M_t(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 23).Value = M_s(i)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 28).Value = M_Y(i)
        Next
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
        Next
        ' Makes a footer cell current, so the grid scrolls to the end of the table.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
