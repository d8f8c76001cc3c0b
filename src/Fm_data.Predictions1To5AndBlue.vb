' Turns input number strings into picks and back-tests kill rules against the draw history. The
' F_JH_ functions interleave a fixed digit table with the input's characters, sum the digits over
' fixed position windows, and use each sum modulo a table size to choose entries from small lists.
' S_YC_N1a5 handles the red balls and S_YC_Nblue the blue balls. Each walks Dgw_d from the top
' down to the row after the last draw, which holds the next draw and has no result yet. For each
' row it gets kills from earlier draws, checks them against that row's draw, and fills Dgw_v with
' √/× marks, then totals, win rates and longest runs. Both back-tests read Cmb_d_q for the window
' size and drive Bar as a progress indicator, and the string "=" tests here follow Option Compare
' Text.
Option Compare Text

Partial Public Class Fm_data '双色球数据管理
    Inherits System.Windows.Forms.Form

#Region "精华区生成"

    ''' <summary>精华计划募集数据</summary>
    ''' <param name="str">开奖蓝号码</param>
    Public Function F_JH_qujian(ByVal str As String)

        ' Builds strr by interleaving the table lst with str, then sums the digits of strr over
        ' two fixed windows. The sums taken Mod 9 and Mod 10 pick one entry from lstr and one from
        ' lstb, and the result is the two joined by a space.
        Dim a, b As Integer
        Dim lst, lstr(8), lstb(9) As String
        Dim strr As String
        Dim y(1) As Integer

        '开奖对群体的杀号
        lstr(0) = "0-2-4"
        lstr(1) = "3-1-2"
        lstr(2) = "0-4-2"
        lstr(3) = "1-1-4"
        lstr(4) = "3-3-0"
        lstr(5) = "1-3-2"
        lstr(6) = "4-1-1"
        lstr(7) = "2-0-4"
        lstr(8) = "2-1-3"

        lstb(0) = "2-2-2"
        lstb(1) = "1-4-1"
        lstb(2) = "2-4-0"
        lstb(3) = "3-0-3"
        lstb(4) = "0-3-3"
        lstb(5) = "3-2-1"
        lstb(6) = "4-0-2"
        lstb(7) = "1-2-3"
        lstb(8) = "2-3-1"
        lstb(9) = "4-2-0"

        lst = "6467945454245974164597656356866596452124549678567979463567356978464679763467952335648716548445554821587"
        strr = ""

        ' Only pairs with b > a are kept, so a contributes only up to str.Length - 1, and strr
        ' ends up str.Length × (str.Length - 1) characters long. A 5-character str gives 10 pairs,
        ' which is 20 characters.
        For a = 1 To lst.Length
            For b = 1 To str.Length
                If b > a Then
                    strr = strr & Mid$(lst, a, 1) & Mid$(str, b, 1)
                End If
            Next
        Next

        ' Mid$ past the end returns an empty string, and Val of that, of a space or of any
        ' non-digit is 0, so a short strr simply adds less. With a 2-character str, strr has 2
        ' characters, neither loop runs, and the result is lstr(0) & " " & lstb(0).
        For a = strr.Length - 1 To 19 Step -1
            y(0) += Val(Mid$(strr, a, 1))
        Next
        For a = 1 To strr.Length - 17
            y(1) += Val(Mid$(strr, a, 1))
        Next
        ' Mod 9 and Mod 10 match the 9 entries of lstr and the 10 of lstb, so the non-negative
        ' sums always index inside the arrays.
        y(0) = y(0) Mod 9
        y(1) = y(1) Mod 10
        strr = lstr(y(0)) & " " & lstb(y(1))
        F_JH_qujian = Trim(strr)

    End Function

    ''' <summary>精华计划结合二进制的求数</summary>
    ''' <param name="str">开奖蓝号码</param>
    Public Function F_JH_jrb(ByVal str As String)

        ' Uses the same interleaving with its own table, sums the digits from position 3 to
        ' strr.Length - 45, and returns one of the five ratio strings chosen by the sum Mod 5.
        Dim a, b, y As Integer
        Dim lst, strr, lstr(4) As String

        lst = "8975454898634794597659568978113568164245497943578987236794512568962155797168.8869604289863245787675876767575436597131268974595874986496"
        lstr(0) = "3:3"
        lstr(1) = "4:2"
        lstr(2) = "5:1"
        lstr(3) = "1:5"
        lstr(4) = "2:4"
        y = 0
        strr = ""
        For a = 1 To lst.Length
            For b = 1 To str.Length
                If b > a Then
                    strr = strr & Mid$(lst, a, 1) & Mid$(str, b, 1)
                End If
            Next
        Next

        ' This loop runs only when strr has at least 48 characters, which needs a str of 8 or more
        ' characters (8 × 7 = 56). With 7 characters strr has 42, y stays 0 and the result is
        ' "3:3".
        For a = 3 To strr.Length - 45
            y += Val(Mid$(strr, a, 1))
        Next
        y = y Mod 5
        F_JH_jrb = Trim(lstr(y))
    End Function

    ''' <summary>精华计划 号码组合定位</summary>
    ''' <param name="str">开奖蓝号码</param>
    Public Function F_JH_zuhe(ByVal str As String, ByVal skill As String)

        ' Picks one number from each of the six groups in lstb, at positions chosen by digit sums
        ' of the interleaved string. It then orders the six through KFun.F_Sort_ssq and returns
        ' them as three slash-joined pairs.
        Dim a As Integer
        Dim y, bjs As Integer
        Dim lst, lst1, lst2, lstb(5) As String
        Dim jg, jgs As String
        Dim y2(5) As Integer
        Dim jg2(5) As String

        y = 0
        lstb(0) = "18 12 11 24 07"
        lstb(1) = "09 10 31 20 27"
        lstb(2) = "17 06 08 32 29"
        lstb(3) = "01 30 13 22 25 16"
        lstb(4) = "26 05 14 19 02 23"
        lstb(5) = "33 04 15 21 28 03"

        jg = "64971234597559759789595468248799427468123456572367121494686871622157978963879356798989747949565551987454497"
        jgs = ""
        lst = ""
        lst1 = ""
        lst2 = ""

        For a = 1 To jg.Length
            For bjs = 1 To str.Length
                If bjs > a Then
                    jgs = jgs & Mid$(jg, a, 1) & Mid$(str, bjs, 1)
                End If
            Next
        Next

        ' y ends as 0 or 1 and is only handed on to KFun.F_Sort_ssq together with skill.
        For a = 2 To 29
            y += Val(Mid$(jgs, a, 1))
        Next
        y = y Mod 2

        ' Each y2 entry sums its own window of jgs. Descending loops such as jgs.Length - 6 To 11
        ' run only when jgs is long enough; otherwise that sum stays 0.
        For a = 3 To 36
            y2(0) += Val(Mid$(jgs, a, 1))
        Next
        For a = jgs.Length - 6 To 11 Step -1
            y2(1) += Val(Mid$(jgs, a, 1))
        Next

        For a = 19 To 68
            y2(2) += Val(Mid$(jgs, a, 1))
        Next
        For a = jgs.Length - 1 To 5 Step -1
            y2(3) += Val(Mid$(jgs, a, 1))
        Next

        For a = 8 To 59
            y2(4) += Val(Mid$(jgs, a, 1))
        Next
        For a = jgs.Length - 4 To 9 Step -1
            y2(5) += Val(Mid$(jgs, a, 1))
        Next


        jgs = ""
        For a = 0 To 2
            ' Entries 0–2 land in 1..5 and entries 3–5 in 1..6, matching the five numbers in each
            ' of lstb(0..2) and the six in each of lstb(3..5).
            y2(a) = y2(a) Mod 5 + 1
            y2(a + 3) = (y2(a + 3)) Mod 6 + 1 ' y2(3, 4, 5) 
        Next

        For a = 0 To y2.Length - 1
            ' The offset (k - 1) × 2 + k = 3k - 2 is where the k-th two-digit number starts in a
            ' space-separated list, so k = 1, 2, 3 give positions 1, 4, 7. For y2(0) = 3 this
            ' takes the third number of lstb(0).
            jg2(a) = Mid$(lstb(a), (y2(a) - 1) * 2 + y2(a), 2)
        Next

        jgs = ""
        For a = 0 To jg2.Length - 1
            jgs = jgs & jg2(a) & " "
        Next

        jgs = KFun.F_Sort_ssq(Trim(jgs), skill, 6, y)
        ' The sorted text is read as two-digit fields starting at 1, 4, 7, 10, 13 and 16. The
        ' first is paired with the fourth, the second with the fifth and the third with the sixth,
        ' giving "f1/f4 f2/f5 f3/f6".
        lst = Mid(jgs, 1, 2) & "/" & Mid(jgs, 10, 2)
        lst1 = Mid(jgs, 4, 2) & "/" & Mid(jgs, 13, 2)
        lst2 = Mid(jgs, 7, 2) & "/" & Mid(jgs, 16, 2)
        jgs = lst & " " & lst1 & " " & lst2

        Return Trim(jgs)
    End Function

    ''' <summary>精华计划 热温冷三位定位</summary>
    Public Function F_JH_hot(ByVal strlst As String, ByVal strf As String, ByVal skill As String)

        ' Collects the numbers 1–33 missing from strlst and deals them into seven groups. It picks
        ' one number per group by digit sums of strf interleaved with a table, then orders the
        ' seven picks through KFun.F_Sort_ssq.
        Dim a, b As Integer
        Dim y, y2 As Integer
        Dim col As New Collection
        Dim cnt(33) As Integer
        Dim jgs() As String
        Dim scnt(), jgs2() As Integer
        Dim jgs1, jg As String

        y = 0
        y2 = 0
        ' strlst is read as two-digit numbers every three characters. Each value must lie in 0–33
        ' to fit the cnt array.
        For a = 1 To strlst.Length Step 3
            b = Val(Mid$(strlst, a, 2))
            cnt(b) = 1
        Next
        ' Starting at 1 skips cnt(0), so col holds the unmarked numbers from 1 to 33 in ascending
        ' order, each formatted with two digits.
        For a = 1 To cnt.Length - 1
            If cnt(a) = 0 Then
                col.Add(a.ToString("00"))
            End If
        Next

        ReDim jgs(6)

        For b = 0 To 6
            For a = 1 To col.Count
                ' Collection items are 1-based, so item a goes to group a Mod 7: items 1, 8, 15…
                ' go to group 1 and items 7, 14, 21… go to group 0. With 27 numbers left, groups
                ' 1–6 get four each and group 0 gets three.
                If a Mod 7 = b Then
                    jgs(b) = jgs(b) & col(a) & " "
                End If
            Next
            jgs(b) = Trim(jgs(b))
        Next

        ReDim scnt(6)

        ' Counts the numbers in each group, one per three characters. With fewer than seven
        ' numbers left some group is empty, its count is 0, and the Mod below raises
        ' DivideByZeroException.
        For a = 0 To jgs.Length - 1
            y = 0
            For b = 1 To jgs(a).Length Step 3
                y += 1
            Next
            scnt(a) = y
        Next

        ReDim jgs2(6)

        jgs1 = "7656352455679794635673569784646648716548797634679564679454542459741645968665964521245496782335445554821587"
        jg = ""
        For a = 1 To jgs1.Length
            For b = 1 To strf.Length
                If b > a Then
                    jg = jg & Mid(jgs1, a, 1) & Mid(strf, b, 1)
                End If
            Next
        Next

        For a = 12 To 43
            y2 += Val(Mid(jg, a, 1))
        Next
        ' y2 becomes 0 or 1 and is passed to KFun.F_Sort_ssq along with skill and the count 7.
        y2 = y2 Mod 2

        For a = 3 To 59
            jgs2(0) += Val(Mid(jg, a, 1))
        Next
        For a = jg.Length - 6 To 40 Step -1
            jgs2(1) += Val(Mid(jg, a, 1))
        Next
        For a = 8 To 38
            jgs2(2) += Val(Mid(jg, a, 1))
        Next
        For a = jg.Length - 11 To 42 Step -1
            jgs2(3) += Val(Mid(jg, a, 1))
        Next
        For a = 15 To jg.Length - 27
            jgs2(4) += Val(Mid(jg, a, 1))
        Next
        For a = jg.Length - 14 To 15 Step -1
            jgs2(5) += Val(Mid(jg, a, 1))
        Next
        For a = jg.Length - 2 To 8 Step -1
            jgs2(6) += Val(Mid(jg, a, 1))
        Next
        jg = ""

        For a = 0 To jgs2.Length - 1
            ' The sum Mod the group size, plus one, is a 1-based position inside the group. A sum
            ' of 10 in a group of four gives 10 Mod 4 + 1 = 3.
            jgs2(a) = (jgs2(a) Mod scnt(a)) + 1
        Next
        For a = 0 To jgs2.Length - 1
            ' Uses the same 3k - 2 offset as F_JH_zuhe to take the k-th number of group a.
            jg = jg & Mid(jgs(a), (jgs2(a) - 1) * 2 + jgs2(a), 2) & " "
        Next
        jg = Trim(jg)

        jg = KFun.F_Sort_ssq(Trim(jg), skill, 7, y2) '手动结果排序
        Return Trim(jg)

    End Function

    '验算
    Private Sub S_YC_N1a5()

        ' Back-tests five red-ball kill rules. Setting the row and column counts to 0 clears the
        ' previous table before the columns are rebuilt.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim a, c, y, x, bcs As Integer
        Dim bjs As Integer = 0
        Dim cnt_lr As Integer = 0
        Dim i As Integer = 0
        Dim full As Integer = 0
        Dim lh_cnt As Integer = 0
        Dim hzcol(11) As DataGridViewTextBoxColumn
        Dim str_q, str_jg, str_lst As String
        Dim u(4), d(4), x2(4), y2(4), z2(4) As Integer

        ' full becomes the index after the last row with a red draw, so the main loop also covers
        ' the row awaiting its draw. When the last grid row itself is drawn, full is that row, and
        ' when no row is drawn, full stays 0.
        For x = Dgw_d.RowCount - 1 To 0 Step -1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing AndAlso x + 1 <= Dgw_d.RowCount - 1 Then
                full = x + 1
                Exit For
            End If
        Next

        ' Twelve columns: period, red draw, then five pairs of kill value and check mark in
        ' columns 2/3 through 10/11.
        For x = 0 To hzcol.Length - 1
            hzcol(x) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(hzcol(x))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"

        Dim tmp() As String = New String() {"杀散度值", "杀开奖合", "杀首尾合", "杀间距合", "杀三/四差"}

        For x = 2 To Dgw_v.ColumnCount - 2 Step 2
            ' x / 2 - 1 maps columns 2, 4, …, 10 to tmp indexes 0–4; x is even, so the floating
            ' division is exact.
            Dgw_v.Columns(x).HeaderText = tmp(x / 2 - 1)
        Next

        For x = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(x + 1).DividerWidth = 1
            Dgw_v.Columns(x + 1).Width = 45
            Dgw_v.Columns(x + 1).HeaderText = "验"
            Dgw_v.Columns(x).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(x).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(x + 1).DefaultCellStyle.ForeColor = Color.Red
        Next
        str_q = ""
        str_jg = ""
        str_lst = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"

        For x = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(x).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For x = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then bjs += 1
        Next
        ' cnt_lr is the number of draws to test: 50 by default, every drawn row for "全部",
        ' otherwise the number in the combo box.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            cnt_lr = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            cnt_lr = bjs
        Else
            cnt_lr = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances once per 100 loop passes. The loop makes at most RowCount passes, so
        ' the value never exceeds this maximum.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        For x = 0 To full
            lh_cnt += 1
            i += 1
            str_q = ""
            str_jg = ""
            ' i equals x + 1, so the test covers rows from index bjs - cnt_lr up to full. With 200
            ' drawn rows and cnt_lr = 50 that is rows 150 to 200. This relies on the drawn rows
            ' filling the top of Dgw_d.
            If i > bjs - cnt_lr Then
                ' The kill input is the red draws of the three rows before x, joined in the order
                ' x-1, x-3, x-2. Rows 0 to 2 have fewer than three earlier rows, so they reuse
                ' str_lst as it stands, starting from the literal above.
                If x > 2 Then str_lst = Dgw_d.Rows(x - 1).Cells(1).Value.ToString & _
                                        Dgw_d.Rows(x - 3).Cells(1).Value.ToString & _
                                        Dgw_d.Rows(x - 2).Cells(1).Value.ToString
                str_lst = KFun.F_StrN(str_lst)
                Dim str_hzjs(9) As String
                Dim n, w, h, idx As Integer

                str_q = Dgw_d.Rows(x).Cells(0).Value.ToString
                str_jg = Dgw_d.Rows(x).Cells(1).Value.ToString
                n = 0
                w = 0
                h = 0

                ' Characters 2, 5, 8, … are the units digits of the two-digit reds. For "01 02 03
                ' 04 05 06" they sum to 21, so n = 1.
                For y = 2 To str_jg.Length Step 3
                    n += Val(Mid$(str_jg, y, 1))
                Next
                n = n Mod 10
                ' w adds the units digits of the first and sixth reds (characters 2 and 17),
                ' giving 1 + 6 = 7 for that example. h is the fourth red minus the third
                ' (characters 10–11 and 7–8), giving 4 - 3 = 1.
                w = Val(Mid$(str_jg, 2, 1)) + Val(Mid$(str_jg, 17, 1))
                w = w Mod 10
                h = (Val(Mid$(str_jg, 10, 2))) - (Val(Mid$(str_jg, 7, 2)))
                ' Even slots of str_hzjs hold each rule's kill and odd slots its check mark; this
                ' layout is copied straight into columns 2–11 below.
                str_hzjs(0) = F_JH_scat(str_lst)  '杀散度值
                str_hzjs(2) = F_JH_hew(str_lst)  '杀开奖合
                str_hzjs(4) = F_JH_swhe(str_lst)  '杀首尾合
                str_hzjs(6) = F_JH_jianju(str_lst)  '杀间距合
                str_hzjs(8) = F_JH_34ca(str_lst)  '杀三/四差

                y = 0
                ' A check is "×" when the draw's own value, as a string, equals the killed value,
                ' and "√" otherwise.
                If KFun.F_scatter(str_jg, 1).ToString = str_hzjs(0) Then y = 1
                If y > 0 Then
                    str_hzjs(1) = "×"
                Else
                    str_hzjs(1) = "√"
                End If

                y = 0
                If n.ToString = str_hzjs(2) Then y = 1
                If y > 0 Then
                    str_hzjs(3) = "×"
                Else
                    str_hzjs(3) = "√"
                End If

                y = 0
                If w.ToString = str_hzjs(4) Then y = 1
                If y > 0 Then
                    str_hzjs(5) = "×"
                Else
                    str_hzjs(5) = "√"
                End If

                y = 0
                If KFun.F_jianqu(str_jg, 1, 1).ToString = str_hzjs(6) Then y = 1
                If y > 0 Then
                    str_hzjs(7) = "×"
                Else
                    str_hzjs(7) = "√"
                End If

                y = 0
                If h.ToString = str_hzjs(8) Then y = 1
                If y > 0 Then
                    str_hzjs(9) = "×"
                Else
                    str_hzjs(9) = "√"
                End If

                Dgw_v.Rows.Add(str_q, str_jg)

                For a = 1 To str_hzjs.Length - 1 Step 2
                    ' The pending row has no draw, so its checks take no part in the runs.
                    If Dgw_d.Rows(x).Cells(1).Value.ToString = Nothing Then Exit For
                    ' idx maps odd slots 1, 3, …, 9 to rules 0–4.
                    idx = (a + 1) / 2 - 1
                    If str_hzjs(a) = "×" Then
                        ' y2 and x2 are the current runs of "√" and "×". The longest runs u and d
                        ' are updated when a run is broken by the opposite mark, and after the
                        ' loop for the runs still open.
                        If y2(idx) >= u(idx) Then u(idx) = y2(idx)
                        y2(idx) = 0
                        x2(idx) += 1
                    Else
                        If x2(idx) >= d(idx) Then d(idx) = x2(idx)
                        x2(idx) = 0
                        y2(idx) += 1
                    End If
                Next

                ' c counts only drawn rows and later divides the correct counts to give the win
                ' rates.
                If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                    c += 1
                    For a = 2 To Dgw_v.ColumnCount - 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a).Value = str_hzjs(a - 2)
                    Next
                Else
                    For a = 2 To Dgw_v.ColumnCount - 2 Step 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a).Value = str_hzjs(a - 2)
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a + 1).Value = "?"
                    Next
                End If
            End If

            If lh_cnt Mod 100 = 0 Then
                bcs += 1
                Bar.Value = bcs
            End If

        Next
        For a = 0 To u.Length - 1
            If y2(a) >= u(a) Then u(a) = y2(a)
            If x2(a) >= d(a) Then d(a) = x2(a)
        Next

        Bar.Value = 0
        Bar.Visible = False

        For x = 0 To Dgw_v.ColumnCount - 1
            ' Colours the last row added, which is the row awaiting its draw when Dgw_d has one.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Style.BackColor = Color.PaleGreen
        Next

        ' The pending draw's "?" checks are not counted as "√".
        For y = 0 To Dgw_v.RowCount - 1
            For x = 3 To Dgw_v.ColumnCount - 1 Step 2
                If Dgw_v.Rows(y).Cells(x).Value = "×" Then
                    Dgw_v.Rows(y).Cells(x).Style.ForeColor = Color.Black
                    Dgw_v.Rows(y).Cells(x).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(y).Cells(x).Value = "√" Then
                    ' (x - 1) / 2 - 1 maps check columns 3, 5, …, 11 to rules 0–4.
                    z2((x - 1) / 2 - 1) += 1 '正确期数累加
                End If
            Next
        Next

        ' The summary block is a header row repeating the rule names with c in column 1, then the
        ' correct counts, win rates, a blank row, and the longest runs of "×" (d) and "√" (u).
        Dgw_v.Rows.Add("统计期数", c)

        For x = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x + 1).Style.ForeColor = Color.Blue
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = tmp(x / 2 - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x + 1).Value = "验"  '验证行
        Next

        For x = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows.Add("当前:", "正确期数")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = z2((x - 1) / 2 - 1)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' The / is floating division, so c = 0 does not throw. 37 correct out of c = 50 shows
            ' as "74%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = Format(z2((x - 1) / 2 - 1) / c * 100, "0").PadLeft(2) & "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = d((x - 1) / 2 - 1).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = u((x - 1) / 2 - 1).ToString.PadLeft(3)
        Next

        ' The last five rows are the correct-count, rate, blank and two run rows; the 统计期数 header
        ' row above them keeps its Gainsboro colour.
        For y = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For x = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(y).Cells(x).Style.BackColor = Color.Khaki
            Next
        Next
        ' Making a cell of the last row current scrolls the grid to the summary.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub

    '蓝球预测项: 杀蓝码, 杀三蓝 的验算
    Private Sub S_YC_Nblue()

        ' Back-tests two blue-ball kill rules in the same way as S_YC_N1a5. The grid has six
        ' columns: period, drawn blue, and two pairs of kill and check.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim a, c, y, x, bcs As Integer
        Dim bjs As Integer = 0
        Dim cnt_lr As Integer = 0
        Dim i As Integer = 0
        Dim full As Integer = 0
        Dim lh_cnt As Integer = 0
        Dim hzcol(5) As DataGridViewTextBoxColumn
        Dim str_q, str_b, str_lst, str_lstb As String
        Dim u(1), d(1), x2(1), y2(1), z2(1) As Integer

        For x = Dgw_d.RowCount - 1 To 0 Step -1
            ' As in S_YC_N1a5: the row after the last drawn one, so the pending draw is checked
            ' too.
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing AndAlso x + 1 <= Dgw_d.RowCount - 1 Then
                full = x + 1
                Exit For
            End If
        Next

        For x = 0 To hzcol.Length - 1
            hzcol(x) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(hzcol(x))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 60
        Dgw_v.Columns(2).Width = 150
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖蓝球"

        Dim tmp() As String = New String() {"杀蓝码", "杀三蓝"}

        For x = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(x).HeaderText = tmp(x / 2 - 1)
        Next

        For x = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(x + 1).DividerWidth = 1
            Dgw_v.Columns(x + 1).Width = 45
            Dgw_v.Columns(x + 1).HeaderText = "验"
            Dgw_v.Columns(x).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(x).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(x + 1).DefaultCellStyle.ForeColor = Color.Red
        Next
        str_q = ""
        str_b = ""
        ' The previous draw used for the first row, which has no row above it.
        str_lst = "01 02 03 04 05 06"
        str_lstb = "01"

        For x = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(x).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For x = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then bjs += 1
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            cnt_lr = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            cnt_lr = bjs
        Else
            cnt_lr = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        For x = 0 To full
            lh_cnt += 1
            i += 1
            str_q = ""
            str_b = ""
            ' Uses the same window as S_YC_N1a5: rows from index bjs - cnt_lr up to the row
            ' awaiting its draw.
            If i > bjs - cnt_lr Then
                ' Both rules read only the draw before row x: its reds and its blue.
                If x > 0 Then
                    str_lst = Dgw_d.Rows(x - 1).Cells(1).Value.ToString
                    str_lstb = Dgw_d.Rows(x - 1).Cells(2).Value.ToString
                End If
                Dim str_hzjs(3) As String
                Dim idx As Integer

                str_q = Dgw_d.Rows(x).Cells(0).Value.ToString
                str_b = Dgw_d.Rows(x).Cells(2).Value.ToString
                ' F_JH_killb gets only the previous blue, while F_JH_k3blue gets the previous reds
                ' and blue.
                str_hzjs(0) = F_JH_killb(str_lstb)  '杀蓝码
                str_hzjs(2) = F_JH_k3blue(str_lst, str_lstb)  '杀三蓝

                ' "×" means the drawn blue is among the killed ones, so the rule failed.
                For a = 0 To str_hzjs.Length - 2 Step 2
                    y = 0
                    If KFun.F_TSameSSQ(str_b, str_hzjs(a)) > 0 Then y = 1
                    If y > 0 Then
                        str_hzjs(a + 1) = "×"
                    Else
                        str_hzjs(a + 1) = "√"
                    End If
                Next

                Dgw_v.Rows.Add(str_q, str_b)

                For a = 1 To str_hzjs.Length - 1 Step 2
                    ' A row counts as awaiting its draw when its red cell (column 1) is empty; the
                    ' blue read into str_b plays no part in that test.
                    If Dgw_d.Rows(x).Cells(1).Value.ToString = Nothing Then Exit For
                    idx = (a + 1) / 2 - 1
                    If str_hzjs(a) = "×" Then
                        If y2(idx) >= u(idx) Then u(idx) = y2(idx)
                        y2(idx) = 0
                        x2(idx) += 1
                    Else
                        If x2(idx) >= d(idx) Then d(idx) = x2(idx)
                        x2(idx) = 0
                        y2(idx) += 1
                    End If
                Next

                ' The pending row gets its kills with "?" as its checks.
                If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                    ' c counts only drawn rows and is the divisor for the win rates below.
                    c += 1
                    For a = 2 To Dgw_v.ColumnCount - 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a).Value = str_hzjs(a - 2)
                    Next
                Else
                    For a = 2 To Dgw_v.ColumnCount - 2 Step 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a).Value = str_hzjs(a - 2)
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a + 1).Value = "?"
                    Next
                End If
            End If

            If lh_cnt Mod 100 = 0 Then
                bcs += 1
                Bar.Value = bcs
            End If

        Next
        ' Flushes the runs still open at the end, as in S_YC_N1a5.
        For a = 0 To u.Length - 1
            If y2(a) >= u(a) Then u(a) = y2(a)
            If x2(a) >= d(a) Then d(a) = x2(a)
        Next

        Bar.Value = 0
        Bar.Visible = False

        For x = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Style.BackColor = Color.PaleGreen
        Next

        ' The pending draw's "?" checks are not counted as "√".
        For y = 0 To Dgw_v.RowCount - 1
            For x = 3 To Dgw_v.ColumnCount - 1 Step 2
                If Dgw_v.Rows(y).Cells(x).Value = "×" Then
                    Dgw_v.Rows(y).Cells(x).Style.ForeColor = Color.Black
                    Dgw_v.Rows(y).Cells(x).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(y).Cells(x).Value = "√" Then
                    z2((x - 1) / 2 - 1) += 1 '正确期数累加
                End If
            Next
        Next

        Dgw_v.Rows.Add("统计期数", c)

        For x = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x + 1).Style.ForeColor = Color.Blue
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = tmp(x / 2 - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x + 1).Value = "验"  '验证行
        Next

        For x = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows.Add("当前:", "正确期数")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = z2((x - 1) / 2 - 1)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' Correct checks over the c drawn rows, rounded to a whole percent. The division is
            ' floating, so c = 0 does not throw.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = Format(z2((x - 1) / 2 - 1) / c * 100, "0").PadLeft(2) & "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = d((x - 1) / 2 - 1).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For x = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(x).Value = u((x - 1) / 2 - 1).ToString.PadLeft(3)
        Next

        For y = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For x = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(y).Cells(x).Style.BackColor = Color.Khaki
            Next
        Next
        ' Moves the current cell to the last summary row so the grid shows the results.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub

#End Region

End Class
