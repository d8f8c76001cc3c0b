Option Compare Text

'号码字符串的分析函数(A组): AC值、跨度、边距、区间、号段、和值分段、五行、连号、各类指数等。
'号码串为两位数字, 以一个空格分隔 (如 "03 07 12 19 25 33"), 第i个号码从第 3*i-2 个字符起。
'待开奖的空串 "" 不会出错: 计数类结果为0。
Partial Public Class KFUN

    ''' <summary>AC值: 第n_b至第n_e个号码两两之差(正值)的种数, 减去(号码个数-1); 六个红球即减5, 结果0-10</summary>
    Public Function F_AC(ByVal s As String, ByVal n_b As Integer, ByVal n_e As Integer) As Integer
        Dim i, j, k, cz As Integer
        Dim hm(n_e - n_b) As Integer
        Dim cz_y(32) As Integer '差值是否已出现
        Dim zs As Integer = 0
        k = 0
        For i = 3 * (n_b - 1) + 1 To Len(s) Step 3
            If k > n_e - n_b Then Exit For
            hm(k) = Val(Mid(s, i, 2)) : k += 1
        Next
        If k < 2 Then Return 0
        For i = 0 To k - 2
            For j = i + 1 To k - 1
                cz = Math.Abs(hm(j) - hm(i))
                If cz > 0 And cz < 33 Then
                    If cz_y(cz) = 0 Then cz_y(cz) = 1 : zs += 1
                End If
            Next
        Next
        Return zs - (k - 1)
    End Function

    ''' <summary>跨度: 最大号减最小号 (n_k: 调用处只传1, 红球)</summary>
    Public Function F_Kuadu(ByVal s As String, ByVal n_k As Integer) As Integer
        Dim i, hm, h_max, h_min As Integer
        h_max = 0 : h_min = 99
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            If hm > h_max Then h_max = hm
            If hm < h_min Then h_min = hm
        Next
        If h_max = 0 Then Return 0
        Return h_max - h_min
    End Function

    ''' <summary>边距: 最小号到01的距离加最大号到33的距离, 即 32-跨度, 结果0-27 (n_k: 调用处只传2, 两边之和)</summary>
    Public Function F_bju(ByVal s As String, ByVal n_k As Integer) As Integer
        Dim i, hm, h_max, h_min As Integer
        h_max = 0 : h_min = 99
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            If hm > h_max Then h_max = hm
            If hm < h_min Then h_min = hm
        Next
        If h_max = 0 Then Return 0
        Return (h_min - 1) + (33 - h_max)
    End Function

    ''' <summary>区间分布: 三个区间 01-11、12-22、23-33 的号码个数, 如 "2-2-2"</summary>
    Public Function F_Interval_ssq(ByVal s As String) As String
        Dim i, hm As Integer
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
        Return qj(0).ToString & "-" & qj(1).ToString & "-" & qj(2).ToString
    End Function

    ''' <summary>号码种类个数: n_k=0 大号(17-33)个数, 1 奇号个数, 2 质号个数(01 02 03 05 07 11 13 17 19 23 29 31)</summary>
    Public Function F_KindHaoNum(ByVal s As String, ByVal n_k As Integer) As Integer
        Dim i, hm, gs As Integer
        gs = 0
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            Select Case n_k
                Case 0
                    If hm > 16 Then gs += 1
                Case 1
                    If hm Mod 2 = 1 Then gs += 1
                Case 2
                    Select Case hm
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
        For i = 2 To Len(s) Step 3
            ws(Val(Mid(s, i, 1))) = 1
        Next
        gs = 0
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
        Dim d_max() As Integer = {5, 9, 14, 19, 24, 28, 33} '各段的最大号
        Dim d_gs(6) As Integer
        Dim i, j, hm, kd As Integer
        For i = 1 To Len(s) Step 3
            hm = Val(Mid(s, i, 2))
            For j = 0 To d_max.Length - 1
                If hm <= d_max(j) Then d_gs(j) += 1 : Exit For
            Next
        Next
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
        Dim ws_wx() As Integer = {4, 2, 3, 1, 0} '尾数 Mod 5 对应的五行序号
        Dim gs As Integer = n_gs
        If n_gs = 7 Then gs = 1
        Dim wx(gs - 1) As Integer
        Dim mc As String = ""
        Dim i As Integer
        For i = 0 To gs - 1
            If 3 * i + 2 > Len(s) Then Exit For
            wx(i) = ws_wx(Val(Mid(s, 3 * i + 2, 1)) Mod 5)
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
        gs_max = Math.Max(qj(0), Math.Max(qj(1), qj(2)))
        If gs_max < 2 Then Return 0
        Return gs_max - 2
    End Function

    ''' <summary>同位波动指数: 本期与上期同一位置号码之差(绝对值)的平均值, 每3为一级(取整), 4 表示12及以上, 结果0-4</summary>
    Public Function F_boli(ByVal s As String, ByVal s_q As String) As Integer
        Dim i, gs, hc, zs As Integer
        gs = 0 : hc = 0
        For i = 1 To Math.Min(Len(s), Len(s_q)) Step 3
            hc += Math.Abs(Val(Mid(s, i, 2)) - Val(Mid(s_q, i, 2)))
            gs += 1
        Next
        If gs = 0 Then Return 0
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
        If Len(s) = 0 Then Return 0
        If F_AC(s, 1, 6) >= 7 Then zs += 1
        If F_Links(s, 0) = 0 Then zs += 1
        cf = 0
        For i = 1 To Len(s) Step 3
            For j = 1 To Len(s_q) Step 3
                If Val(Mid(s, i, 2)) = Val(Mid(s_q, j, 2)) Then cf += 1
            Next
        Next
        If cf = 0 Then zs += 1
        cf = 0
        For i = 2 To Len(s) Step 3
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
                    If hm = Val(Mid(strs(t + 1), j, 2)) Then gs(t, 3) += 1
                Next
                If hm Mod 3 = 0 Then gs(t, 4) += 1
            Next
        Next
        zs = 0
        For j = 0 To 4
            If gs(0, j) = gs(1, j) Then zs += 1
        Next
        Return zs
    End Function

End Class
