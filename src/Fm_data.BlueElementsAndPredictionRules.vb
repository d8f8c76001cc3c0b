' Builds a draw-by-draw table in Dgw_v from the rows of Dgw_d. For each draw it shows which of
' five categories (金木水火土) the blue ball falls into, and how many draws each category has gone
' without appearing. Summary rows of hit counts and longest gaps follow the draws. The remaining
' public functions share one scheme: they pair characters of a fixed digit table with characters
' of the input string into a working string SS, add the digit values over a fixed index range of
' SS, and reduce the sum with Mod. The remainder picks the result, which is sometimes handed on to
' a KFun routine along with a parity flag computed the same way. Option Compare Text makes this
' file's string comparisons, such as the combo box checks, case-insensitive.
Option Compare Text
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds Dgw_v from scratch on each call, reading Dgw_d column 0 (issue), 1 (red balls) and
    ''' 2 (blue ball). The gap counters run over every non-empty source row, but only the last N
    ''' rows become display rows.
    ''' </summary>
    Private Sub S_zs_wx_h()
        '中数五行(横)

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Column(8) has nine elements (0 to 8), giving the nine columns titled by SS below: issue,
        ' red balls, blue ball, its category text, then one column per category.
        Dim Column(8) As DataGridViewTextBoxColumn
        Dim I As Integer
        For I = 0 To Column.Length - 1
            Column(I) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Column(I))
        Next
        ' K counts non-empty source rows and N is how many of them to show. M counts every source
        ' row for the progress bar, L numbers the non-empty rows, T counts the display rows added
        ' and P is the bar position.
        Dim J, K, N, M, L, T, P As Integer
        Dim SS1 As String = ""
        Dim SS2 As String = ""
        Dim SS3 As String = ""
        Dim SSM As String = ""
        Dim SS(8) As String
        SS(0) = "期号"
        SS(1) = "红球开奖"
        SS(2) = "蓝球"
        SS(3) = "蓝五行"
        SS(4) = "金"
        SS(5) = "木"
        SS(6) = "水"
        SS(7) = "火"
        SS(8) = "土"
        ' Indexed by category number 0 to 4: ZS counts hits inside the displayed window, SY holds
        ' each category's running gap and SYZD the longest gap seen so far.
        Dim ZS(4) As Integer
        Dim SY(4) As Integer
        Dim SYZD(4) As Integer

        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(2).Width = 55
        Dgw_v.Columns(3).Width = 70
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For I = 0 To Dgw_v.Columns.Count - 1
            Dgw_v.Columns(I).HeaderText = SS(I)
        Next
        For I = 4 To Dgw_v.Columns.Count - 1
            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Gray
            Dgw_v.Columns(I).DefaultCellStyle.BackColor = Color.LightBlue
        Next


        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dim WXL() As Integer

        ' A row counts when column 1 is non-empty; in VB, comparing a string to Nothing with = is
        ' true for the empty string. A cell whose Value is Nothing makes ToString throw.
        For I = 0 To Dgw_d.RowCount - 1
            If Not (Dgw_d.Rows(I).Cells(1).Value.ToString = Nothing) Then
                K = K + 1
            End If
        Next
        ' Empty text or "-----" shows 50 rows and "全部" shows all K. Anything else goes through
        ' Val, so non-numeric text gives N = 0 and no data rows at all.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            N = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            N = K
        Else
            N = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances once per 100 source rows, and M counts empty rows too. For 250 rows
        ' Maximum is Int(2.5) + 1 = 3 and the bar reaches 2.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For I = 0 To Dgw_d.RowCount - 1
            M = M + 1
            SS1 = ""
            SS2 = ""
            SS3 = ""
            SSM = ""
            If Not (Dgw_d.Rows(I).Cells(1).Value.ToString = Nothing) Then
                L = L + 1
                SS1 = Dgw_d.Rows(I).Cells(0).Value   '期号
                SS2 = Dgw_d.Rows(I).Cells(1).Value   '中奖号码

                SS3 = Dgw_d.Rows(I).Cells(2).Value   '蓝球
                ' WXL(0) indexes the five-entry arrays, so it must be 0 to 4 or the lines below
                ' throw. The second call, with 1, supplies the text shown in column 3.
                WXL = KFun.F_WX(SS3, 7, 0)
                SSM = KFun.F_WX(SS3, 7, 1)
                '------------------求遗漏-----------------------------
                If SY(WXL(0)) >= SYZD(WXL(0)) Then
                    SYZD(WXL(0)) = SY(WXL(0))
                End If

                ' The hit category is set to KM; the loop then turns every entry equal to KM into
                ' 0 and adds one to all others. After a hit, SY therefore reads 0 for that
                ' category and one more draw of absence for the rest.
                SY(WXL(0)) = KM
                For J = 0 To 4
                    If Not (SY(J) = KM) Then
                        SY(J) = SY(J) + 1
                    Else
                        SY(J) = 0
                    End If
                Next
                '-------------------------确定输出范围-----------------
                If L > K - N Then
                    T = T + 1
                    Dgw_v.Rows.Add(SS1, SS2, SS3, SSM)   '表格增加行
                    For J = 0 To 4
                        ' A zero gap means a hit in this draw: it prints ● and adds to ZS, so ZS
                        ' covers only the shown rows. Gaps above 154 print ○ instead of the
                        ' number.
                        If SY(J) = 0 Then
                            ZS(J) = ZS(J) + 1
                            Dgw_v.Rows(T - 1).Cells(J + 4).Value = "●"
                        ElseIf SY(J) > 154 Then
                            Dgw_v.Rows(T - 1).Cells(J + 4).Value = "○"
                        Else
                            Dgw_v.Rows(T - 1).Cells(J + 4).Value = SY(J)
                        End If
                    Next
                End If
            End If
            If M Mod 100 = 0 Then
                P = P + 1
                Bar.Value = P
            End If
        Next
        For I = 0 To 4
            ' The gap still running at the end counts too. A longest gap above 154 is reported
            ' as 0.
            If SY(I) >= SYZD(I) Then SYZD(I) = SY(I)
            If SYZD(I) > 154 Then
                SYZD(I) = 0
            End If
        Next

        Bar.Value = 0
        Bar.Visible = False
        '--------------------------设置颜色--------------------
        For I = 0 To Dgw_v.RowCount - 1
            For J = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value Is "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Yellow

                End If
            Next
            For J = 5 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value Is "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.DarkGoldenrod

                End If
            Next
            For J = 6 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value Is "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Blue

                End If
            Next
            For J = 7 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value Is "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Red

                End If
            Next
            For J = 8 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value Is "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Indigo

                End If
            Next
        Next

        '----------------------输出遗漏值--------------------
        Dgw_v.Rows.Add("开奖期", "可模拟")
        ' The styling below targets the last row, so it applies to this 统计期数 row (T = number of
        ' displayed draws), not to the 开奖期 row just before. Its category cells repeat the header
        ' names.
        Dgw_v.Rows.Add("统计期数", T)
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro

        Next
        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = SS(I)
        Next
        ' Row of ZS values: how many of the shown draws hit each category.
        Dgw_v.Rows.Add("", "次数→")

        For I = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 4).Value = ZS(I)
        Next
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen

        Next
        ' Row of SYZD values, taken over every source row rather than only the shown ones; gaps
        ' above 154 have already been turned into 0.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For I = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 4).Value = SYZD(I)
        Next
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki

        Next
        ' Selecting column 0 of the last summary row scrolls the grid to the bottom.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell() = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub


    ''****************************************************************
    '函数名:F_JH_scat
    '输  入: str 参与计算红球
    '输  出: 计杀值(直接位置从4开始)
    '功能说明: 根据七位红球不重复号码计算出"4,5,6,7,8,9,10,11,12,13 "
    '不参加计算,直接位置可四位
    '****************************************************************
    Public Function F_JH_scat(ByVal str As String)
        ' The result is SA at the remainder, so a number from 3 to 12 returned as trimmed text.
        ' For example, a digit sum of 47 gives 47 Mod 10 = 7 and returns "10".
        Dim I As Integer
        Dim SAT As Integer        '变量初始化
        Dim SA(9) As Integer
        SAT = 0
        For I = 0 To SA.Length - 1      '数组定位置
            SA(I) = I + 3
        Next
        Dim HS As String = "245674546345697785256787993356315468974589748324572541548776560254876457658685458935594456896565692458973897456854135679442157968375"
        Dim SS As String = ""
        '-------------------------------------------------------------------------
        ' 目的：   得到需要计算的和值，算出
        '--------------------------------------------------------------------------

        For I = 1 To HS.Length()             '循环截取中奖号码
            ' Only pairs with I < J add text, so just the first str.Length - 1 table characters
            ' are used. A string of length n gives n(n-1)/2 pairs and an SS of n(n-1) characters,
            ' e.g. 42 for n = 7. For n = 3, SS is h1 s2 h1 s3 h2 s3 (h = table digit, s = input
            ' character).
            For J = 1 To str.Length        '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(HS, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I
        ' Counts down from SS.Length - 2 to 6; if SS is shorter than 8 characters the loop is
        ' skipped and the result is SA(0). Val gives 0 for any non-digit character, such as a
        ' space.
        For I = SS.Length() - 2 To 6 Step -1
            SAT = SAT + Val(Mid(SS, I, 1))
        Next
        SAT = SAT Mod 10
        SS = SA(SAT)
        Return Trim(SS)
    End Function
    ''****************************************************************
    '函数名:F_JH_hew
    '输  入: Str 参与计算红球字符串
    '输  出: 计杀值为一个00-09的数值,用数组输出"56896568452645982467234657854676988403568626874103598713594598689894387871564691485752354834346674897854516212845123894151679897975934578126955"
    '功能说明: 根据七位红球不重复号码计算出和位,并求出与实际总和的余数。
    '****************************************************************
    Public Function F_JH_hew(ByVal str As String)
        ' Same pairing as F_JH_scat, but the remainder itself is returned as a single digit "0" to
        ' "9".
        Dim I As Integer
        Dim SAT As Integer        '变量初始化
        SAT = 0
        Dim HS As String = "56896568452645982467234657854676988403568626874103598713594598689894387871564691485752354834346674897854516212845123894151679897975934578126955"
        Dim SS As String = ""

        '-------------------------------------------------------------------------
        ' 目的：   得到需要计算的和值，算出
        '--------------------------------------------------------------------------


        For I = 1 To HS.Length()             '循环截取中奖号码
            For J = 1 To str.Length        '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(HS, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I
        ' Runs only when SS has at least 58 characters, since SS.Length - 5 must reach 53. With a
        ' shorter SS the sum stays 0 and the result is "0".
        For I = SS.Length() - 5 To 53 Step -1
            SAT = SAT + Val(Mid(SS, I, 1))
        Next
        SAT = SAT Mod 10
        SS = SAT.ToString()
        Return Trim(SS)

    End Function
    ''****************************************************************
    ''函数名:F_JH_swhe
    '输  入: str 参与计算和直接位的所有直选奖号
    '输  出: 计杀值为1位值,用数组输出"15649946526516416879875356942489624556355468974697484356548791586974965498746512654856287526462150656432545929674345"
    '功能说明: 根据七位红球不重复号码计算出十位和个位相加,并取个位的值。
    '****************************************************************
    Public Function F_JH_swhe(ByVal str As String)
        Dim I, SAT As Integer
        Dim HS As String = "15649946526516416879875356942489624556355468974697484356548791586974965498746512654856287526462150656432545929674345"
        Dim SS As String = ""
        '-------------------------------------------------------------------------
        ' 目的：   得到需要计算的和值，算出
        '--------------------------------------------------------------------------
        SAT = 0             '变量初始化
        For I = 1 To HS.Length()             '循环截取中奖号码
            For J = 1 To str.Length        '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(HS, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I
        ' Sums from SS.Length - 3 down to 37, so SS needs at least 40 characters. For example, a
        ' sum of 63 returns "3".
        For I = SS.Length() - 3 To 37 Step -1
            SAT = SAT + Val(Mid(SS, I, 1))
        Next
        SAT = SAT Mod 10
        SS = SAT.ToString()
        Return Trim(SS)
    End Function
    ''****************************************************************
    '函数名:F_JH_jianju
    '输  入: str 参与计算和直接位的所有直选奖号
    '输  出: 计杀值为1位值,用数组输出同F_JH_swhe
    '功能说明: 根据七位红球不重复号码计算出十位和个位相减的值。
    '****************************************************************
    Public Function F_JH_jianju(ByVal str As String)
        Dim I As Integer
        Dim SAT As Integer
        SAT = 0             '变量初始化
        Dim HS As String = "689438788126451238948548979757895934551679464246723465598162128656565716748971569123485755934556812641516794487956"
        Dim SS As String = ""
        '-------------------------------------------------------------------------
        ' 目的：   得到需要计算的和值，算出
        '--------------------------------------------------------------------------
        For I = 1 To HS.Length()             '循环截取中奖号码
            For J = 1 To str.Length        '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(HS, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I
        ' Differs from F_JH_swhe only in table and range: positions SS.Length - 2 down to 45, so
        ' SS needs 47 or more characters before any digit counts.
        For I = SS.Length() - 2 To 45 Step -1
            SAT = SAT + Val(Mid(SS, I, 1))
        Next
        SAT = SAT Mod 10
        SS = SAT.ToString()
        Return Trim(SS)
    End Function
    ''****************************************************************
    ''函数名:F_JH_34ca
    '输  入: str 参与计算和直接位的所有直选奖号
    '输  出: 计杀值为3-4-5数组
    '功能说明: 根据七位红球不重复号码计算出3-5组选的杀号
    '****************************************************************
    Public Function F_JH_34ca(ByVal str As String)
        Dim I, J, SAT As Integer
        SAT = 0             '变量初始化
        Dim SA(8) As Integer
        For I = 0 To SA.Length - 1      '数组定位置
            SA(I) = I + 1
        Next
        Dim HS As String = "96565624546989738469697933468978356454897459785251248567974278522455678793897525944568782656924942547"
        Dim SS As String = ""
        '-------------------------------------------------------------------------
        ' 目的：   得到需要计算的和值，算出
        '--------------------------------------------------------------------------
        For I = 1 To HS.Length()             '循环截取中奖号码
            For J = 1 To str.Length       '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    ' Here the input character comes before the table character in each pair,
                    ' which changes which digits sit at odd and even positions of SS.
                    SS = SS + Mid(str, J, 1) + Mid(HS, I, 1)
                End If
            Next J
        Next I
        ' Ascends from 18 to SS.Length - 5, then takes Mod 9 and looks up SA(i) = i + 1, so the
        ' result is 1 to 9. A sum of 40 gives 40 Mod 9 = 4 and returns "5".
        For I = 18 To SS.Length() - 5
            SAT = SAT + Val(Mid(SS, I, 1))
        Next
        SAT = SAT Mod 9
        SS = SA(SAT)
        Return Trim(SS)
    End Function
    ''****************************************************************
    '函数名:F_JH_Kill
    '输  入: strlst 已生成值，strf 剩余号码,
    '输  出: 计杀值为1位值,用数组输出
    '功能说明: 根据杀余值计算杀值
    '****************************************************************
    Public Function F_JH_Kill(ByVal strlst As String, ByVal strf As String)
        Dim I, J As Integer
        Dim SV As Integer
        Dim strzj As String
        Dim sj As String
        SV = 0
        Dim clt As New Collection
        Dim A(33) As Integer
        ' strlst is read as two-digit numbers every third character, as in "05 20 31"; each number
        ' and both its neighbours are marked. A number of 0 or above 33 puts A(J - 1) or A(J)
        ' outside 0 to 33 and throws.
        For I = 1 To strlst.Length Step 3        '标记已出现的号码
            J = Val(Mid(strlst, I, 2))
            '                               *******标记相邻的号码********
            A(J) = 1
            A(J - 1) = 1
            If J + 1 <= 33 Then A(J + 1) = 1

            '********************************************************************
        Next I
        ' A(0) is skipped, so the candidates are the unmarked numbers 01 to 33 in ascending order.
        ' For example, strlst "05 20" marks 4 to 6 and 19 to 21 and leaves 27 candidates.
        For I = 1 To A.Length - 1
            If A(I) = 0 Then
                clt.Add(I.ToString("00"))        '未标记的添加进注集合clt
            End If
        Next
        strzj = "89754548986347945976595689781135681642454979435789872367945125689621557971688869604289863245787675876767575436597131268974595874986496"
        sj = ""
        For I = 1 To strzj.Length()         '循环截取中奖号码
            For J = 1 To strf.Length            '循环截取奖号
                If J > I Then
                    sj = sj + Mid(strzj, I, 1) + Mid(strf, J, 1)
                End If
            Next J
        Next I
        ' The sum covers positions 1 to sj.Length - 58 of the paired string built from strf, so sj
        ' needs 59 or more characters for anything to count.
        For I = 1 To sj.Length() - 58
            SV = SV + Val(Mid(sj, I, 1))
        Next
        ' Mod binds tighter than +, so this is (SV Mod count) + 1, a 1-based Collection index.
        ' With 27 candidates and SV = 100 it gives 20, which is candidate 26 in the example above.
        ' If every number is marked, Count is 0 and Mod throws DivideByZeroException.
        SV = SV Mod clt.Count() + 1
        Return clt.Item(SV)
    End Function
    ''****************************************************************
    '函数名:F_JH_Sou
    '输  入: str 参与计算直接位的所有直选奖号,skill药水位置
    '输  出: 计杀值为直接位的杀值
    '功能说明: 根据药水号的奇偶性求出直接位位置并求出杀值.
    '****************************************************************
    Public Function F_JH_Sou(ByVal str As String, ByVal skill As String)
        Dim I As Integer
        Dim SV As Integer
        Dim SS As String
        Dim S1 As Integer
        S1 = 0
        SV = 0
        Dim SA As String
        SA = "963568974559741967559875424654424834578546897912546791241567487136494674554612689256157895497827468946659765926884"
        SS = ""
        For I = 1 To SA.Length()             '循环截取中奖号码
            For J = 1 To str.Length        '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(SA, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I

        ' S1 is the parity (0 or 1) of the digits at positions 2 to 29. Mid past the end of SS
        ' returns an empty string, which Val turns into 0, so a short SS does not throw here.
        For I = 2 To 29
            S1 = S1 + Val(Mid(SS, I, 1))
        Next
        S1 = S1 Mod 2

        For I = 2 To SS.Length() - 36
            SV = SV + Val(Mid(SS, I, 1))
        Next
        SV = SV Mod 10
        ' SV Mod 10 plus one, formatted with two digits, gives "01" to "10". KFun.F_Ssq_ksou
        ' receives it together with skill, 1 and the parity S1, and its return value is the
        ' result.
        SS = (SV + 1).ToString("00")
        SS = KFun.F_Ssq_ksou(SS, skill, 1, S1)
        Return SS
    End Function
    ''****************************************************************
    '函数名:F_JH_end
    '输  入: str 参与计算同F_JH_sou
    '输  出: 计杀值为直接位的杀值
    '功能说明: 根据奖号的杀余值求出药水位置,并求出杀值.
    '****************************************************************
    Public Function F_JH_end(ByVal str As String, ByVal skill As String)
        Dim I As Integer
        Dim SV, S1 As Integer
        Dim SS As String
        S1 = 0
        SV = 0
        Dim SA(9) As String
        ' Ten two-digit values, indexed by the remainder SV Mod 10.
        SA(0) = "29"
        SA(1) = "24"
        SA(2) = "31"
        SA(3) = "28"
        SA(4) = "33"
        SA(5) = "32"
        SA(6) = "25"
        SA(7) = "26"
        SA(8) = "27"
        SA(9) = "30"
        Dim SA1 As String
        SA1 = "54546749321546979638689751257586457841245366796434579643485412797894242457643453568768976742524544525467893569749632546754567487545649"
        SS = ""
        For I = 1 To SA1.Length()             '循环截取中奖号码
            For J = 1 To str.Length      '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(SA1, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I

        ' The parity of positions 3 to 36 becomes S1. The second sum runs from SS.Length - 4 down
        ' to 54, so it needs 58 or more characters; otherwise SV is 0 and SA(0) is used.
        For I = 3 To 36
            S1 = S1 + Val(Mid(SS, I, 1))
        Next

        S1 = S1 Mod 2
        For I = SS.Length() - 4 To 54 Step -1
            SV = SV + Val(Mid(SS, I, 1))
        Next
        SV = SV Mod 10
        SS = SA(SV)

        ' The chosen table value, skill, 1 and S1 go to KFun.F_Ssq_kend, and its result is
        ' returned unchanged.
        SS = KFun.F_Ssq_kend(SS, skill, 1, S1)
        Return SS

    End Function
    ''****************************************************************
    '函数名:F_JH_cuwei
    '输  入: str 参与计算结尾位置所有直选奖号
    '输  出: 计杀值为1-3数组,"920716853821116497638860102226999954405165441326251623432984673354889565592737646481566866248348674658311844037731883278289234545314432"
    '功能说明: 根据七位红球不重复号码计算后3位组选的杀号
    '****************************************************************
    Public Function F_JH_cuwei(ByVal str As String)
        Dim I As Integer
        Dim SSA(2) As String
        Dim SS As String
        SS = ""
        Dim SA As String
        SA = "25546947932547892389845256416973352458974568972345697813974548165692687896368991484823875523546585789712457882423412573636794"
        Dim SV(2) As Integer
        ' Each result picks one character from its own string. SSA(0) has four characters, so its
        ' sum is taken Mod 4; SSA(1) and SSA(2) have three and use Mod 3.
        SSA(0) = "9207"
        SSA(1) = "164"
        SSA(2) = "538"
        For I = 1 To SA.Length()             '循环截取中奖号码
            For J = 1 To str.Length        '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(SA, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I
        ' Three sums over different ranges of SS. Where a range's start passes its end, that loop
        ' is skipped, the sum stays 0 and the first character is chosen.
        For I = 4 To SS.Length - 51
            SV(0) = SV(0) + Val(Mid(SS, I, 1))

        Next
        For I = 5 To 57
            SV(1) = SV(1) + Val(Mid(SS, I, 1))
        Next
        For I = SS.Length() - 52 To 10 Step -1
            SV(2) = SV(2) + Val(Mid(SS, I, 1))
        Next
        SS = ""
        SV(0) = SV(0) Mod 4
        For I = 1 To 2
            SV(I) = SV(I) Mod 3
        Next
        ' Mid is 1-based, hence SV(I) + 1. For example, sums 13, 8 and 20 reduce to 1, 2 and 2 and
        ' build "248" before KFun.F_sortstr_delr(SS, 3) is applied.
        For I = 0 To 2
            SS = SS + Mid(SSA(I), SV(I) + 1, 1)
        Next
        SS = KFun.F_sortstr_delr(SS, 3)
        Return Trim(SS)
    End Function
    ''****************************************************************
    '函数名:F_JH_swpei
    '输  入: str 参与计算万十千百所有直选奖号,skill 药水位置
    '输  出: 计杀值为万十千百个位五位数，每个药水位一组固定位置，万十值随机
    '        五位00-09万十千百个位和值的杀值,在实际位置用药水计算杀值(2-1 41-12-34-3-12)
    '功能说明: 根据七位红球不重复号码计算和五位数00-09的杀值)
    '****************************************************************
    Public Function F_JH_swpei(ByVal str As String, ByVal skill As String)
        Dim I, SA, S As Integer
        Dim SA1, SA2 As String
        SA = 0
        S = 0
        Dim SAY(3) As String
        ' SAY and SAY1 hold four groups of space-separated two-digit values. Group 0 has two
        ' values and groups 1 to 3 have three, matching the Mod 2 and Mod 3 choices below.
        SAY(0) = "07 02"
        SAY(1) = "09 05 06"
        SAY(2) = "04 10 11"
        SAY(3) = "03 01 08"
        Dim SAY1(3) As String
        SAY1(0) = "32 23"
        SAY1(1) = "30 27 26"
        SAY1(2) = "33 24 29"
        SAY1(3) = "25 31 28"
        Dim SV(3) As Integer
        Dim SV1(3) As Integer
        Dim SA3 As String = "9564679454542459741645965964521735697846468245496765635276782335445059836890687945484168697946356554824556764871654879763461587"
        Dim SS As String = ""
        SA1 = ""
        SA2 = ""

        For I = 1 To SA3.Length()             '循环截取中奖号码
            For J = 1 To str.Length       '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(SA3, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I
        ' SA and S become parity flags (0 or 1) from positions 6 to 41 and 12 to 43, and are used
        ' by the two KFun calls at the end.
        For I = 6 To 41
            SA = SA + Val(Mid(SS, I, 1))
        Next
        For I = 12 To 43
            S = S + Val(Mid(SS, I, 1))
        Next
        SA = SA Mod 2
        S = S Mod 2
        For I = 3 To 16
            SV(0) = SV(0) + Val(Mid(SS, I, 1))
        Next

        For I = SS.Length() - 6 To 34 Step -1
            SV(1) = SV(1) + Val(Mid(SS, I, 1))
        Next
        For I = 8 To SS.Length() - 11
            SV(2) = SV(2) + Val(Mid(SS, I, 1))
        Next
        For I = 5 To SS.Length() - 37
            SV(3) = SV(3) + Val(Mid(SS, I, 1))
        Next
        For I = 2 To SS.Length() - 7
            SV1(0) = SV1(0) + Val(Mid(SS, I, 1))
        Next
        For I = SS.Length() - 6 To 4 Step -1
            SV1(1) = SV1(1) + Val(Mid(SS, I, 1))
        Next
        For I = 15 To SS.Length() - 3
            SV1(2) = SV1(2) + Val(Mid(SS, I, 1))
        Next
        For I = 7 To SS.Length() - 17
            SV1(3) = SV1(3) + Val(Mid(SS, I, 1))
        Next
        SS = ""
        ' Choices are 1-based: 1 or 2 for group 0, and 1 to 3 for groups 1 to 3.
        SV(0) = SV(0) Mod 2 + 1
        SV1(0) = SV1(0) Mod 2 + 1
        For I = 1 To 3
            SV(I) = SV(I) Mod 3 + 1
            SV1(I) = SV1(I) Mod 3 + 1
        Next
        For I = 0 To 3
            ' (SV - 1) * 2 + SV equals 3 * SV - 2, i.e. position 1, 4 or 7, the start of the
            ' first, second or third value. For example, SV = 2 on "09 05 06" takes "05". Each
            ' pick is followed by a space, so SA1 and SA2 end with a trailing space.
            SA1 = SA1 + Mid(SAY(I), (SV(I) - 1) * 2 + SV(I), 2) + " "
            SA2 = SA2 + Mid(SAY1(I), (SV1(I) - 1) * 2 + SV1(I), 2) + " "
        Next
        ' The first list goes to F_Ssq_fivesou with flag SA and the second to F_Ssq_fiveend with
        ' flag S. Both results are trimmed and joined as "first / second".
        SA1 = KFun.F_Ssq_fivesou(SA1, skill, 4, SA)
        SA2 = KFun.F_Ssq_fiveend(SA2, skill, 4, S)
        SS = Trim(SA1) & " / " & Trim(SA2)

        Return Trim(SS)
    End Function
    '''****************************************************************
    ''函数名:F_JH_yushubi
    ''输  入: str 参与计算万十千百十位位置所有直选奖号
    ''输  出: 计杀值为万十千百个位五位数，每个药水位一组固定位置，万十值随机
    ''        五位00-09 取十百和十千两个数，%2和%5的语速值分开计算
    ''        万千值实际位置用药水计算杀值(2-1 41-12-34-3-12)
    ''        十百值同词中，万千十百余数和为000-009，任选2码
    '功能说明: 根据七位红球不重复号码万十千百十位位置所有直选奖号
    '****************************************************************
    Public Function F_JH_yushubi(ByVal str As String)

        Dim I As Integer
        Dim SS As String
        '余数的第一个码
        Dim B(8) As String
        ' B has nine three-digit entries and B1 has ten, matching the Mod 9 and Mod 10 reductions
        ' below.
        B(0) = "132"
        B(1) = "312"
        B(2) = "042"
        B(3) = "114"
        B(4) = "330"
        B(5) = "024"
        B(6) = "411"
        B(7) = "204"
        B(8) = "213"
        '余数的第二个码
        Dim B1(9) As String
        B1(0) = "123"
        B1(1) = "141"
        B1(2) = "240"
        B1(3) = "303"
        B1(4) = "222"
        B1(5) = "321"
        B1(6) = "402"
        B1(7) = "033"
        B1(8) = "420"
        B1(9) = "231"
        Dim SA3 As String = "9784646596452124549978464678567597656356865648719794635673561646546467945454245974549679763467952335648716548445554821587"
        SS = ""
        Dim SV(1) As Integer
        For I = 1 To SA3.Length()             '循环截取中奖号码
            For J = 1 To str.Length       '循环截取奖号
                If J > I Then                '计算移动位置后红球.
                    SS = SS + Mid(SA3, I, 1) + Mid(str, J, 1)
                End If
            Next J
        Next I

        ' The first sum runs from SS.Length - 2 down to 53, so it needs 55 or more characters; the
        ' second runs from 1 to SS.Length - 48. A skipped range leaves its sum at 0.
        For I = SS.Length() - 2 To 53 Step -1
            SV(0) = SV(0) + Val(Mid(SS, I, 1))
        Next
        For I = 1 To SS.Length - 48
            SV(1) = SV(1) + Val(Mid(SS, I, 1))
        Next
        ' For example, sums 22 and 37 reduce to 4 and 7 and return "330 033", from B(4) and B1(7).
        SV(0) = SV(0) Mod 9
        SV(1) = SV(1) Mod 10
        SS = B(SV(0)) & " " & B1(SV(1))
        Return Trim(SS)
    End Function
End Class
