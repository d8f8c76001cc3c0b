Option Compare Text

'号码字符串的常用函数: 号码为两位数字, 以一个空格分隔 (如 "01 05 12 20 28 33")。
Public Class KFUN

    ''' <summary>信息提示框</summary>
    Public Sub S_MsgA(ByVal s As String)
        MsgBox(s, MsgBoxStyle.Information, "提示...")
    End Sub

    '号码字符串的分析函数: AC值、跨度、边距、区间、号段、和值分段、五行、连号、各类指数等。
    '号码串为两位数字, 以一个空格分隔 (如 "03 07 12 19 25 33"), 第i个号码从第 3*i-2 个字符起。
    '待开奖的空串 "" 不会出错: 计数类结果为0。

    ''' <summary>AC值: 第n_b至第n_e个号码两两之差(正值)的种数, 减去(号码个数-1); 六个红球即减5, 结果0-10</summary>
    Public Function F_AC(ByVal s As String, ByVal n_b As Integer, ByVal n_e As Integer) As Integer
        ' Numbers n_b to n_e are read into hm. Each distinct positive difference between two of
        ' them is counted once through the flags in cz_y, and then k-1 is subtracted, where k is
        ' how many numbers were actually read. For example, "01 02 03 04 05 06" with 1 to 6 gives
        ' differences 1 to 5, which is 5 kinds, and 5-5 = 0.
        Dim i, j, k, cz As Integer
        ' hm has n_e-n_b+1 slots, one for each requested number.
        Dim hm(n_e - n_b) As Integer
        Dim cz_y(32) As Integer '差值是否已出现
        Dim zs As Integer = 0
        k = 0
        ' This is the first character of number n_b, so n_b=2 starts at character 4. The loop runs
        ' over the rest of the string and is ended by the slot check below.
        For i = 3 * (n_b - 1) + 1 To Len(s) Step 3
            ' The loop stops once every slot of hm is filled. A shorter string just leaves k
            ' smaller.
            If k > n_e - n_b Then Exit For
            hm(k) = Val(Mid(s, i, 2)) : k += 1
        Next
        ' With fewer than two numbers there is no pair, so an empty string gives 0.
        If k < 2 Then Return 0
        For i = 0 To k - 2
            For j = i + 1 To k - 1
                cz = Math.Abs(hm(j) - hm(i))
                ' A zero difference from a repeated number is not counted. The upper bound keeps
                ' the index inside cz_y (0 to 32).
                If cz > 0 And cz < 33 Then
                    If cz_y(cz) = 0 Then cz_y(cz) = 1 : zs += 1
                End If
            Next
        Next
        ' The subtraction uses the count of numbers actually read, not n_e-n_b.
        Return zs - (k - 1)
    End Function

    ''' <summary>跨度: 最大号减最小号 (n_k: 调用处只传1, 红球)</summary>
    Public Function F_Kuadu(ByVal s As String, ByVal n_k As Integer) As Integer
        Dim i, hm, h_max, h_min As Integer
        ' h_min starts above any two-digit number and h_max below any, so the first number read
        ' sets both.
        h_max = 0 : h_min = 99
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            If hm > h_max Then h_max = hm
            If hm < h_min Then h_min = hm
        Next
        ' h_max is still 0 only when no number above 0 was read, as with "". This returns 0
        ' instead of 0-99.
        If h_max = 0 Then Return 0
        ' "03 07 12 19 25 33" gives 33-3 = 30.
        Return h_max - h_min
    End Function

    ''' <summary>边距: 最小号到01的距离加最大号到33的距离, 即 32-跨度, 结果0-27 (n_k: 调用处只传2, 两边之和)</summary>
    Public Function F_bju(ByVal s As String, ByVal n_k As Integer) As Integer
        ' Without this check a blank string would give 32 - 0 = 32.
        If Trim(s) = "" Then Return 0
        ' With a span of 30, 32-30 = 2, the same as (3-1)+(33-33).
        Return 32 - F_Kuadu(s, 1)
    End Function

    ''' <summary>区间分布: 三个区间 01-11、12-22、23-33 的号码个数, 如 "2-2-2"</summary>
    Public Function F_Interval_ssq(ByVal s As String) As String
        Dim i, hm As Integer
        Dim qj(2) As Integer
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            ' Below 12 means 01-11 and below 23 means 12-22; everything else falls in 23-33. Text
            ' that reads as 0 lands in the first interval.
            If hm < 12 Then
                qj(0) += 1
            ElseIf hm < 23 Then
                qj(1) += 1
            Else
                qj(2) += 1
            End If
        Next
        ' "03 07 12 19 25 33" gives "2-2-2". An empty string gives "0-0-0".
        Return qj(0).ToString & "-" & qj(1).ToString & "-" & qj(2).ToString
    End Function

    ''' <summary>号码种类个数: n_k=0 大号(17-33)个数, 1 奇号个数, 2 质号个数(01 02 03 05 07 11 13 17 19 23 29 31)</summary>
    Public Function F_KindHaoNum(ByVal s As String, ByVal n_k As Integer) As Integer
        Dim i, hm, gs As Integer
        gs = 0
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            ' Any n_k other than 0, 1 or 2 counts nothing and returns 0.
            Select Case n_k
                Case 0
                    If hm > 16 Then gs += 1
                Case 1
                    If hm Mod 2 = 1 Then gs += 1
                Case 2
                    Select Case hm
                        ' 1 counts as prime here, as in F_zh_int.
                        Case 1, 2, 3, 5, 7, 11, 13, 17, 19, 23, 29, 31
                            gs += 1
                    End Select
            End Select
        Next
        Return gs
    End Function

    ''' <summary>连号个数: 相邻两号相差1的对数, 如 "05 06 07" 为2 (n_k: 调用处只传0)</summary>
    Public Function F_Links(ByVal s As String, ByVal n_k As Integer) As Integer
        Dim i, gs As Integer
        gs = 0
        ' Each number is compared with the one three characters before it. Only neighbouring slots
        ' are compared, so a run is found only when the string is in ascending order. "05 06 07
        ' 09" gives 2.
        For i = 4 To Len(s) Step 3
            If Val(Mid(s, i, 2)) - Val(Mid(s, i - 3, 2)) = 1 Then gs += 1
        Next
        Return gs
    End Function

    ''' <summary>对连(特殊连号)个数: 开出的尾数中相连的尾数对 (0-1 ... 8-9, 9与0不连) 的个数, 结果0-5。
    ''' 尾数对分三种: 小尾-小尾(0-1至3-4), 小尾-大尾(4-5), 大尾-大尾(5-6至8-9)</summary>
    Public Function F_SpecLink(ByVal s As String) As Integer
        Dim i, gs As Integer
        Dim ws(9) As Integer
        ' Characters 2, 5, 8 and so on are the units digits. Setting a flag means a repeated units
        ' digit counts once.
        For i = 2 To Len(s) Step 3
            ws(Val(Mid(s, i, 1))) = 1
        Next
        gs = 0
        ' The loop ends at 8, so the pair 9-0 is never counted. Units digits 3, 4, 2, 5 give the
        ' pairs 2-3, 3-4 and 4-5, so the result is 3.
        For i = 0 To 8
            If ws(i) = 1 And ws(i + 1) = 1 Then gs += 1
        Next
        Return gs
    End Function

    ''' <summary>和值分段: 0 A组(和值&lt;51或&gt;135), 1 B组(51-90), 2 C组(91-105), 3 D组(106-120), 4 E组(121-135)</summary>
    Public Function F_heDuan(ByVal s As String) As Integer
        Dim i, hz As Integer
        hz = 0
        For i = 1 To Len(s) Step 3
            hz += Val(Mid(s, i, 2))
        Next
        ' A sum of 99 returns 2. An empty string sums to 0 and falls in group A (0).
        If hz < 51 Or hz > 135 Then
            Return 0
        ElseIf hz <= 90 Then
            Return 1
        ElseIf hz <= 105 Then
            Return 2
        ElseIf hz <= 120 Then
            Return 3
        Else
            Return 4
        End If
    End Function

    ''' <summary>号码分段, 七段: A 01-05, B 06-09, C 10-14, D 15-19, E 20-24, F 25-28, G 29-33。
    ''' n_k=0: 各段号码个数(7个元素的数组); n_k=1: 空段数(没有号码的段数)</summary>
    Public Function F_haoduan(ByVal s As String, ByVal n_k As Integer) As Object
        ' The maxima are ascending, so the first one that is at least hm names the segment. "03 07
        ' 12 19 25 33" fills every segment except E (20-24), so n_k=1 gives 1.
        Dim d_max() As Integer = {5, 9, 14, 19, 24, 28, 33} '各段的最大号
        Dim d_gs(6) As Integer
        Dim i, j, hm, kd As Integer
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            For j = 0 To d_max.Length - 1
                ' Exit For puts each number in exactly one segment. A number above 33 is counted
                ' in none.
                If hm <= d_max(j) Then d_gs(j) += 1 : Exit For
            Next
        Next
        ' The return type is Object because n_k=0 returns the array and any other n_k returns an
        ' integer.
        If n_k = 0 Then Return d_gs
        kd = 0
        For j = 0 To d_gs.Length - 1
            If d_gs(j) = 0 Then kd += 1
        Next
        Return kd
    End Function

    ''' <summary>五行(按尾数): 1、6水, 2、7火, 3、8木, 4、9金, 5、0土; 序号 0金 1木 2水 3火 4土。
    ''' n_gs: 6 = 六个红球, 7 = 第七球即蓝球(一个号)。n_k=0: 每个号的五行序号(数组); n_k=1: 五行名称串, 如 "木火火金土木"</summary>
    Public Function F_WX(ByVal s As String, ByVal n_gs As Integer, ByVal n_k As Integer) As Object
        Dim wx_m As String = "金木水火土"
        ' The units digit Mod 5 folds 1/6, 2/7, 3/8, 4/9 and 5/0 onto one index. A units digit of
        ' 6 gives 1, which maps to 2 (水). A units digit of 0 gives 0, which maps to 4 (土).
        Dim ws_wx() As Integer = {4, 2, 3, 1, 0} '尾数 Mod 5 对应的五行序号
        Dim gs As Integer = n_gs
        ' For the blue ball only the first number of s is read.
        If n_gs = 7 Then gs = 1
        Dim wx(gs - 1) As Integer
        Dim mc As String = ""
        Dim i As Integer
        For i = 0 To gs - 1
            ' The loop stops early when s holds fewer numbers. With "" the name string is "" and
            ' the array keeps its default zeros.
            If 3 * i + 2 > Len(s) Then Exit For
            wx(i) = ws_wx(Val(Mid(s, 3 * i + 2, 1)) Mod 5)
            ' One is added because Mid is 1-based; the index then picks a character of 金木水火土.
            mc = mc & Mid(wx_m, wx(i) + 1, 1)
        Next
        If n_k = 1 Then Return mc
        Return wx
    End Function

    ''' <summary>向心指数: 落在中心区间 12-22 的号码个数, 4 表示4个及以上, 结果0-4</summary>
    Public Function F_ToHeart(ByVal s As String) As Integer
        Dim i, hm, gs As Integer
        gs = 0
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            If hm >= 12 And hm <= 22 Then gs += 1
        Next
        ' "05 12 14 18 20 22 30" has five numbers in 12-22, so the 5 is capped to 4.
        If gs > 4 Then gs = 4
        Return gs
    End Function

    ''' <summary>聚合指数: 三个区间(01-11、12-22、23-33)中号码最多的区间的个数减2, 六个号时为0-4</summary>
    Public Function F_Polymerize(ByVal s As String) As Integer
        Dim i, hm, gs_max As Integer
        Dim qj(2) As Integer
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            If hm < 12 Then
                qj(0) += 1
            ElseIf hm < 23 Then
                qj(1) += 1
            Else
                qj(2) += 1
            End If
        Next
        ' "03 07 12 19 25 26" counts 2-2-2 and gives 0. A 3-2-1 split gives 1.
        gs_max = Math.Max(qj(0), Math.Max(qj(1), qj(2)))
        ' With six numbers the largest interval always holds at least 2. This check only matters
        ' for shorter or empty strings.
        If gs_max < 2 Then Return 0
        Return gs_max - 2
    End Function

    ''' <summary>同位波动指数: 本期与上期同一位置号码之差(绝对值)的平均值, 每3为一级(取整), 4 表示12及以上, 结果0-4</summary>
    Public Function F_boli(ByVal s As String, ByVal s_q As String) As Integer
        Dim i, gs, hc, zs As Integer
        gs = 0 : hc = 0
        ' Only positions present in both strings are compared. An empty previous draw leaves gs at
        ' 0, so the result is 0.
        For i = 1 To Math.Min(Len(s), Len(s_q)) Step 3
            hc += Math.Abs(Val(Mid(s, i, 2)) - Val(Mid(s_q, i, 2)))
            gs += 1
        Next
        If gs = 0 Then Return 0
        ' Differences 2, 2, 2, 1, 5, 0 sum to 12; 12/6 = 2 and 2/3 gives Int 0. A sum of 72 gives
        ' 12/3 = 4.
        zs = Int(hc / gs / 3)
        If zs > 4 Then zs = 4
        Return zs
    End Function

    ''' <summary>综合复杂指数: 以下四项中成立的项数, 结果0-4:
    ''' AC值在7及以上; 没有连号; 没有与上期重复的号; 不同的尾数有5个及以上</summary>
    Public Function F_Acss(ByVal s As String, ByVal s_q As String) As Integer
        Dim i, j, zs, cf As Integer
        Dim ws(9) As Integer
        zs = 0
        ' An undrawn "" would otherwise pass "no run" and "no repeat" and score 2.
        If Len(s) = 0 Then Return 0
        If F_AC(s, 1, 6) >= 7 Then zs += 1
        If F_Links(s, 0) = 0 Then zs += 1
        cf = 0
        For i = 1 To Len(s) Step 3
            ' Every pair is compared. An empty s_q gives no repeats, so that item counts as met.
            For j = 1 To Len(s_q) Step 3
                If Val(Mid(s, i, 2)) = Val(Mid(s_q, j, 2)) Then cf += 1
            Next
        Next
        If cf = 0 Then zs += 1
        cf = 0
        For i = 2 To Len(s) Step 3
            ' Flags for the distinct units digits are summed below to give how many different
            ' units digits appear.
            ws(Val(Mid(s, i, 1))) = 1
        Next
        For i = 0 To 9
            cf += ws(i)
        Next
        If cf >= 5 Then zs += 1
        Return zs
    End Function

    ''' <summary>常规个数的重出: 奇号、质号、大号(17-33)、传号(与前一期相同的号)、余0(除3余0) 五项个数中,
    ''' 本期(s)与上期(s_q)相同的项数, 结果0-5。上期的传号个数要用上上期(s_qq)。</summary>
    Public Function F_cguiNum(ByVal s As String, ByVal s_q As String, ByVal s_qq As String) As Integer
        Dim t As Integer, i, j, hm, zs As Integer
        ' Indexing strs(t+1) gives s_q for the current draw and s_qq for the previous one, so each
        ' 传号 count is against the draw before it.
        Dim strs() As String = {s, s_q, s_qq}
        Dim gs(1, 4) As Integer '(0本期/1上期, 五项个数)
        For t = 0 To 1
            For i = 1 To Len(strs(t)) Step 3
                hm = Val(Mid(strs(t), i, 2))
                If hm Mod 2 = 1 Then gs(t, 0) += 1
                Select Case hm
                    Case 1, 2, 3, 5, 7, 11, 13, 17, 19, 23, 29, 31
                        gs(t, 1) += 1
                End Select
                If hm > 16 Then gs(t, 2) += 1
                For j = 1 To Len(strs(t + 1)) Step 3
                    ' Each match adds one, so a number that appears twice in the earlier draw
                    ' counts twice.
                    If hm = Val(Mid(strs(t + 1), j, 2)) Then gs(t, 3) += 1
                Next
                If hm Mod 3 = 0 Then gs(t, 4) += 1
            Next
        Next
        zs = 0
        For j = 0 To 4
            ' Only the five counts are compared, item by item; the numbers themselves are not.
            If gs(0, j) = gs(1, j) Then zs += 1
        Next
        Return zs
    End Function

    '号码字符串的函数: 散度、偏度、对称、间距、尾组、邻号、重号、胆码等。
    '号码字符串为两位数字、以一个空格分隔 (如 "03 07 12 19 25 33"), 第 1、4、7... 位起为号码,
    '第 2、5、8... 位为尾数。空串 (未开奖期) 时数值函数返回 0, 字符串函数返回 ""。

    ''' <summary>散度: 每个号码与其它号码的最小距离, 取其中最大者 (六码为 1 到 28)。skill: 调用处都为 1。</summary>
    Public Function F_scatter(ByVal str As String, ByVal skill As Integer) As Integer
        Dim i, j, d, m, sd As Integer
        sd = 0
        ' Each number is compared with every other number, and m keeps the smallest distance.
        For i = 1 To Len(str) Step 3
            m = 99
            For j = 1 To Len(str) Step 3
                If j <> i Then
                    d = Math.Abs(Val(Mid(str, i, 2)) - Val(Mid(str, j, 2)))
                    If d < m Then m = d
                End If
            Next
            ' m stays 99 when the string holds a single number, so that case is skipped and ""
            ' gives 0. "03 07 12" has smallest distances 4, 4 and 5, so the result is 5.
            If m <> 99 And m > sd Then sd = m
        Next
        Return sd
    End Function

    ''' <summary>偏度: 本期每个号码与上期号码的最小距离, 取其中最大者 (0 到 27); 上期为空时为 0。skill: 调用处都为 1。</summary>
    Public Function F_slant(ByVal str As String, ByVal strLast As String, ByVal skill As Integer) As Integer
        Dim i, j, d, m, pd As Integer
        pd = 0
        ' The early return avoids comparing against a string with no numbers.
        If strLast = "" Then Return 0
        For i = 1 To Len(str) Step 3
            m = 99
            For j = 1 To Len(strLast) Step 3
                d = Math.Abs(Val(Mid(str, i, 2)) - Val(Mid(strLast, j, 2)))
                If d < m Then m = d
            Next
            ' Current "03 20" against previous "05 10": 03 is 2 away and 20 is 10 away, so the
            ' result is 10.
            If m > pd Then pd = m
        Next
        Return pd
    End Function

    ''' <summary>对称指数: 以 17 为中心对称 (两号之和为 34) 的号码对数, 六码为 0 到 3。</summary>
    Public Function F_symmetry(ByVal str As String) As Integer
        Dim i, j, n As Integer
        n = 0
        For i = 1 To Len(str) Step 3
            ' j starts at the next number, so each pair is tested once. "03 12 22 31" has 3+31 and
            ' 12+22, giving 2.
            For j = i + 3 To Len(str) Step 3
                If Val(Mid(str, i, 2)) + Val(Mid(str, j, 2)) = 34 Then n = n + 1
            Next
        Next
        Return n
    End Function

    ''' <summary>间距: 相邻两号之间隔开的号码个数之和 (每个相邻差减 1 再相加)。
    ''' hw = 1 只取个位 (间距合), hw = 0 取整值; skill: 调用处都为 1。</summary>
    Public Function F_jianqu(ByVal str As String, ByVal hw As Integer, ByVal skill As Integer) As Integer
        Dim i, jj As Integer
        jj = 0
        For i = 4 To Len(str) Step 3
            ' The sum telescopes to last minus first minus (count-1). "03 07 12 19 25 33" gives
            ' 33-3-5 = 25, and hw = 1 gives 5.
            jj = jj + Val(Mid(str, i, 2)) - Val(Mid(str, i - 3, 2)) - 1
        Next
        If hw = 1 Then jj = jj Mod 10
        Return jj
    End Function

    ''' <summary>尾位积和: 各号尾数乘以其位置 (1 到 6) 之和。hw = 1 只取个位 (尾位积合); skill: 调用处都为 1。</summary>
    Public Function F_WeiWeijihe(ByVal str As String, ByVal hw As Integer, ByVal skill As Integer) As Integer
        Dim i, wz, he As Integer
        he = 0 : wz = 0
        For i = 2 To Len(str) Step 3
            wz = wz + 1
            ' Units digits 3, 7, 2, 9, 5, 3 give 3+14+6+36+25+18 = 102, and hw = 1 gives 2.
            he = he + Val(Mid(str, i, 1)) * wz
        Next
        If hw = 1 Then he = he Mod 10
        Return he
    End Function

    ''' <summary>和值: 各号之和。调用处 hw 都为 0 (取整值)。</summary>
    Public Function F_strHe(ByVal str As String, ByVal hw As Integer) As Integer
        Dim i, he As Integer
        he = 0
        For i = 1 To Len(str) Step 3
            he = he + Val(Mid(str, i, 2))
        Next
        Return he
    End Function

    ''' <summary>尾组串: 出现过的尾数, 不重复, 从小到大连写 (如 "23579")。</summary>
    Public Function F_WeizuStr(ByVal str As String) As String
        Dim i As Integer
        Dim w(9) As Integer
        Dim s As String = ""
        For i = 2 To Len(str) Step 3
            ' Setting flags removes repeats. Reading the flags from 0 to 9 produces the ascending
            ' order.
            w(Val(Mid(str, i, 1))) = 1
        Next
        For i = 0 To 9
            If w(i) = 1 Then s = s & i.ToString
        Next
        Return s
    End Function

    ''' <summary>尾组: 不同尾数的个数。</summary>
    Public Function F_Weizu(ByVal str As String) As Integer
        ' The string has one character per distinct units digit, so its length is the count.
        Return F_WeizuStr(str).Length
    End Function

    ''' <summary>两串中共有的尾数个数 (0 到 9 中两串都含有的数字), 如尾组与出尾组 "1 5 9" 相同的尾数个数。</summary>
    Public Function F_SameWeiYN(ByVal strWei As String, ByVal strWei2 As String) As Integer
        Dim i, n As Integer
        n = 0
        For i = 0 To 9
            ' A digit counts only when it appears somewhere in both strings. Separators such as
            ' spaces are ignored.
            If InStr(strWei, i.ToString) > 0 And InStr(strWei2, i.ToString) > 0 Then n = n + 1
        Next
        Return n
    End Function

    ''' <summary>相同号码个数: str1 的号码在 str2 中出现的个数 (按每三位取两位号码, 分隔符可为空格或 "/")。</summary>
    Public Function F_TSameSSQ(ByVal str1 As String, ByVal str2 As String) As Integer
        Dim i, j, n As Integer
        n = 0
        For i = 1 To Len(str1) Step 3
            ' Blank slots, such as trailing spaces, are skipped.
            If Trim(Mid(str1, i, 2)) <> "" Then
                For j = 1 To Len(str2) Step 3
                    ' This is a two-character text comparison, so "05" does not match "5 ". Exit
                    ' For counts each number of str1 at most once, even if str2 repeats it.
                    If Mid(str1, i, 2) = Mid(str2, j, 2) Then n = n + 1 : Exit For
                Next
            End If
        Next
        Return n
    End Function

    ''' <summary>尾余: 不同尾数按除 3 余 0、1、2 (0369|147|258) 分类的个数串, 其序号:
    ''' 211=0, 212=1, 221=2, 222=3, 311=4, 312=5, 321=6, 其它=7。</summary>
    Public Function F_WeiYuNum(ByVal str As String) As Integer
        Dim i As Integer
        Dim ys(2) As Integer
        Dim wz As String = F_WeizuStr(str)
        Dim ms() As String = {"211", "212", "221", "222", "311", "312", "321"}
        For i = 1 To wz.Length
            ' "23579" puts 3 and 9 in remainder 0, 7 in remainder 1, and 2 and 5 in remainder 2.
            ' That builds "212", which is index 1.
            ys(Val(Mid(wz, i, 1)) Mod 3) += 1
        Next
        For i = 0 To ms.Length - 1
            ' The counts are joined as digits and matched against each listed pattern. Any other
            ' shape falls through to 7.
            If ms(i) = ys(0).ToString & ys(1).ToString & ys(2).ToString Then Return i
        Next
        Return 7
    End Function

    ''' <summary>邻号: 上期各号左右相邻 (加减 1, 在 01-33 内) 且不在上期中的号码, 从小到大。</summary>
    Public Function F_lingHao(ByVal str As String) As String
        Dim i, h As Integer
        ' The array runs from index 0 to 34, so the neighbours of 01 and 33 stay inside it.
        ' Indices 0 and 34 are never output.
        Dim ch(34) As Integer
        Dim s As String = ""
        For i = 1 To Len(str) Step 3
            h = Val(Mid(str, i, 2))
            ch(h - 1) = ch(h - 1) + 1 : ch(h + 1) = ch(h + 1) + 1
        Next
        For i = 1 To Len(str) Step 3
            ' This must follow the marking pass: it clears the drawn numbers, so a neighbour that
            ' was itself drawn is left out. "05 06 20" gives "04 07 19 21".
            ch(Val(Mid(str, i, 2))) = 0
        Next
        For i = 1 To 33
            If ch(i) > 0 Then s = s & i.ToString("00") & " "
        Next
        Return Trim(s)
    End Function

    ''' <summary>特殊个数重出: 本期 (对上期) 与上期 (对上上期) 的小尾、合尾、匹配、连号、对连
    ''' 五个个数中相同的项数 (0 到 5), 各项与 S_TJ_tsuNum 中一样计算。</summary>
    Public Function F_tsuNum(ByVal strNow As String, ByVal strLast As String, ByVal strLast2 As String) As Integer
        Dim i, k, n As Integer
        Dim gs(1, 4) As Integer
        Dim s, sq As String
        For k = 0 To 1
            ' k=0 compares the current draw with the last one; k=1 compares the last draw with the
            ' one before it.
            If k = 0 Then s = strNow : sq = strLast Else s = strLast : sq = strLast2
            For i = 2 To Len(s) Step 3
                If Val(Mid(s, i, 1)) < 5 Then gs(k, 0) += 1 '小尾
                ' F_zh_int gives 0 for units digits 0, 4, 6, 8 and 9.
                If F_zh_int(Val(Mid(s, i, 1))) = 0 Then gs(k, 1) += 1 '合尾
            Next
            For i = 1 To Len(s) Step 3
                ' This is a text comparison in the same slot. If sq is shorter, Mid returns "" and
                ' nothing matches.
                If Mid(s, i, 2) = Mid(sq, i, 2) Then gs(k, 2) += 1 '同位匹配
                If i > 1 Then
                    If Val(Mid(s, i, 2)) - Val(Mid(s, i - 3, 2)) = 1 Then gs(k, 3) += 1 '连号
                End If
            Next
            ' The units-digit pairs are counted the same way as in F_SpecLink.
            gs(k, 4) = F_SpecLink(s) '对连
        Next
        n = 0
        For i = 0 To 4
            If gs(0, i) = gs(1, i) Then n = n + 1
        Next
        Return n
    End Function

    ''' <summary>胆码: 一期号码中离杀号最近的两个号码 (距离相同取小号, 杀号本身不取), 从小到大。</summary>
    Public Function F_ssqDan(ByVal str As String, ByVal strKill As String) As String
        Dim i, k, d, p1, p2, d1, d2 As Integer
        ' Val reads only the leading number of the kill string.
        k = Val(strKill)
        p1 = 0 : p2 = 0 : d1 = 99 : d2 = 99
        For i = 1 To Len(str) Step 3
            d = Math.Abs(Val(Mid(str, i, 2)) - k)
            ' A distance of 0 is the kill number itself, so it is skipped.
            If d > 0 Then
                If d < d1 Then
                    ' A new nearest number pushes the old nearest into second place.
                    p2 = p1 : d2 = d1 : p1 = Val(Mid(str, i, 2)) : d1 = d
                ElseIf d < d2 Then
                    p2 = Val(Mid(str, i, 2)) : d2 = d
                End If
            End If
        Next
        ' No candidate found, for example with "" or when only the kill number is present.
        If p1 = 0 Then Return ""
        If p2 = 0 Then Return p1.ToString("00")
        Return Math.Min(p1, p2).ToString("00") & " " & Math.Max(p1, p2).ToString("00")
    End Function

    ''' <summary>胆码整理: 去掉杀号和重复号, 从小到大取最小的 4 个号码, 以空格分隔。</summary>
    Public Function F_minNum(ByVal str As String, ByVal strKill As String) As String
        Dim i, h, n As Integer
        Dim ch(33) As Integer
        Dim s As String = ""
        For Each t As String In Split(str, " ")
            h = Val(t)
            ' Flags drop repeats. Pieces outside 1-33, including empty pieces that read as 0, are
            ' ignored.
            If h >= 1 And h <= 33 And h <> Val(strKill) Then ch(h) = 1
        Next
        n = 0
        For i = 1 To 33
            ' The scan is ascending and n stops it after four numbers.
            If ch(i) = 1 And n < 4 Then s = s & i.ToString("00") & " " : n = n + 1
        Next
        Return Trim(s)
    End Function

    '号码字符串的排序、去重、杀号与质合函数 (Fm_data 各分析视图调用)。
    '号码串: 两位数字, 以一个空格分隔; 数字串: 每个字符一个数字 (如出尾组 "489")。

    ''' <summary>媒体测红/媒体测蓝: 上期 (C_Med_Y) 的媒体预测不足 8 条时的提示</summary>
    Public Sub S_Msg_mediadata()
        S_MsgA("上期媒体预测数据未到！")
    End Sub

    ''' <summary>只留下数字字符: 三期开奖连在一起的串 (或已是数字串的) 变为纯数字串, 供精华计划逐位计算</summary>
    Public Function F_StrN(ByVal str As String) As String
        Dim s As String = ""
        For i As Integer = 1 To Len(str)
            ' "04 18 29" gives "041829".
            If Mid(str, i, 1) Like "[0-9]" Then s = s & Mid(str, i, 1)
        Next
        Return s
    End Function

    ''' <summary>质合: 质数 (彩票习惯 1 也算质) 返回 1, 合数 (含 0) 返回 0</summary>
    Public Function F_zh_int(ByVal n As Integer) As Integer
        If n = 1 Then Return 1
        If n < 2 Then Return 0
        ' Trial division runs up to the floor of the square root. For 2 and 3 the loop is empty,
        ' so they return 1; 9 stops at 3 and returns 0.
        For d As Integer = 2 To Int(Math.Sqrt(n))
            If n Mod d = 0 Then Return 0
        Next
        Return 1
    End Function

    ''' <summary>质合, 号码或尾数为文字 ("05", "7"; "" 为 0, 合)</summary>
    Public Function F_zh_str(ByVal s As String) As Integer
        Return F_zh_int(Val(s))
    End Function

    ''' <summary>按计数从小到大排出下标 (计数相同时下标小的在前): 末尾几个就是计数最多的号码</summary>
    Public Function F_sortIndex(ByVal cnt() As Integer) As Integer()
        ' idx starts as 0, 1, 2 and so on, and only idx is reordered; cnt is left as it is.
        Dim idx(cnt.Length - 1) As Integer
        For i As Integer = 0 To idx.Length - 1
            idx(i) = i
        Next
        '插入排序, 保持相同计数的先后
        For i As Integer = 1 To idx.Length - 1
            Dim k As Integer = idx(i)
            Dim j As Integer = i - 1
            ' The strict > stops at equal counts, so equal counts keep their order. {3,1,3,2}
            ' gives {1,3,0,2}.
            Do While j >= 0 AndAlso cnt(idx(j)) > cnt(k)
                idx(j + 1) = idx(j)
                j -= 1
            Loop
            idx(j + 1) = k
        Next
        Return idx
    End Function

    ''' <summary>号码串从小到大排列 ("17 09 33 05" → "05 09 17 33")</summary>
    Public Function F_strSort_XX(ByVal str As String) As String
        ' Numbers are rewritten as two digits, so "5" comes back as "05".
        Dim L As List(Of Integer) = F_CNumList(str)
        L.Sort()
        Return F_CNumJoin(L)
    End Function

    ''' <summary>从号码串 str 中去掉 strKill 里有的号码, 其余保持原序</summary>
    Public Function F_killSame(ByVal str As String, ByVal strKill As String) As String
        ' Repeated numbers in str that are not in strKill are all kept.
        Dim K As List(Of Integer) = F_CNumList(strKill)
        Dim L As New List(Of Integer)
        For Each n As Integer In F_CNumList(str)
            If Not K.Contains(n) Then L.Add(n)
        Next
        Return F_CNumJoin(L)
    End Function

    ''' <summary>数字串去重, 从小到大取前 n 个, 以空格分隔 ("948", 3 → "4 8 9")</summary>
    Public Function F_sortstr_delr(ByVal str As String, ByVal n As Integer) As String
        ' With "" as the kill string nothing is removed, and skill 0 sorts ascending.
        Return F_sortstr_killdelr(str, "", n, 0)
    End Function

    ''' <summary>
    ''' 数字串去掉 strKill 中的数字并去重, 期号双 (skill 0) 从小到大、单 (1) 从大到小, 取前 n 个,
    ''' 以空格分隔。出尾组 "489" 杀尾 "8": 双期 "4", 单期 "9"。
    ''' </summary>
    Public Function F_sortstr_killdelr(ByVal str As String, ByVal strKill As String, ByVal n As Integer, ByVal skill As Integer) As String
        Dim L As New List(Of String)
        For i As Integer = 1 To Len(str)
            Dim c As String = Mid(str, i, 1)
            ' Spaces are skipped, so "4 8 9" works like "489". Contains drops repeated digits.
            If c <> " " AndAlso InStr(strKill, c) = 0 AndAlso Not L.Contains(c) Then L.Add(c)
        Next
        ' Every entry is a single digit, so string order equals numeric order.
        L.Sort()
        If skill = 1 Then L.Reverse()
        ' The cut comes after any reversal, so skill 1 keeps the n largest digits.
        If L.Count > n Then L.RemoveRange(n, L.Count - n)
        Return String.Join(" ", L)
    End Function

    ''' <summary>红球排序 (组合码、热号): 先避开杀号 skill, 再按 y 双 (0) 从小到大、单 (1) 从大到小排 n 个号</summary>
    Public Function F_Sort_ssq(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        ' With 33 as the top, moved numbers wrap within 01-33; F_Sort_blue uses 16.
        Return F_CSortNum(str, skill, n, y, 33)
    End Function

    ''' <summary>蓝球排序, 同 F_Sort_ssq, 号码 01-16</summary>
    Public Function F_Sort_blue(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        Return F_CSortNum(str, skill, n, y, 16)
    End Function

    ''' <summary>杀首码: 取 n 个号, 与杀号 skill 相同的按 y 移一位 (双 +1, 单 -1), 原序返回</summary>
    Public Function F_Ssq_ksou(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        ' The numbers are returned in the order they were taken, not sorted.
        Return F_CNumJoin(F_CNumMove(str, skill, n, y, 33))
    End Function

    ''' <summary>杀尾码, 同 F_Ssq_ksou</summary>
    Public Function F_Ssq_kend(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        Return F_CNumJoin(F_CNumMove(str, skill, n, y, 33))
    End Function

    ''' <summary>首尾配的首码组: n 个号避开杀号、杀首、杀尾 (skill), 同 F_Ssq_ksou</summary>
    Public Function F_Ssq_fivesou(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        Return F_CNumJoin(F_CNumMove(str, skill, n, y, 33))
    End Function

    ''' <summary>首尾配的尾码组, 同 F_Ssq_fivesou</summary>
    Public Function F_Ssq_fiveend(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        Return F_CNumJoin(F_CNumMove(str, skill, n, y, 33))
    End Function

    '避开杀号后排序
    Private Function F_CSortNum(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer, ByVal top As Integer) As String
        Dim L As List(Of Integer) = F_CNumMove(str, skill, n, y, top)
        L.Sort()
        ' The list is sorted after the moves, so moved numbers take their sorted place.
        If y = 1 Then L.Reverse()
        Return F_CNumJoin(L)
    End Function

    '取号码串前 n 个号; 与 skill 中的号或已取的号相同的, 双 (y=0) 向大、单向小移一位, 01-top 循环
    Private Function F_CNumMove(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer, ByVal top As Integer) As List(Of Integer)
        Dim K As List(Of Integer) = F_CNumList(skill)
        Dim L As New List(Of Integer)
        ' IIf returns Object, which is converted to Integer here.
        Dim stp As Integer = IIf(y = 1, -1, 1)
        For Each g As Integer In F_CNumList(str)
            ' Only the first n numbers of str are used; the rest are ignored.
            If L.Count >= n Then Exit For
            Dim h As Integer = g
            For t As Integer = 1 To top
                If Not K.Contains(h) AndAlso Not L.Contains(h) Then Exit For
                ' The step wraps at the ends: 33 moving up becomes 01, and 01 moving down becomes
                ' 33. After top moves h is back at g, and g is added. "05 12 12" with kill "12",
                ' n=3, y=0 gives 05, 13, 14.
                h = (h - 1 + stp + top) Mod top + 1
            Next
            L.Add(h)
        Next
        Return L
    End Function

    '号码串拆为数字
    Private Function F_CNumList(ByVal str As String) As List(Of Integer)
        Dim L As New List(Of Integer)
        ' Nothing gives an empty list rather than a failed Split.
        If str Is Nothing Then Return L
        For Each s As String In str.Split(" "c)
            ' Empty pieces from doubled spaces are skipped. A piece that is not a number reads as
            ' 0.
            If s <> "" Then L.Add(Val(s))
        Next
        Return L
    End Function

    '数字合为两位数号码串
    Private Function F_CNumJoin(ByVal L As List(Of Integer)) As String
        Dim s As String = ""
        For Each n As Integer In L
            ' The "00" format pads to two digits; the trailing space is removed by Trim.
            s = s & n.ToString("00") & " "
        Next
        Return Trim(s)
    End Function

End Class
