Option Compare Text

'号码字符串的函数 (第三组): 散度、偏度、对称、间距、尾组、邻号、重号、胆码等。
'号码字符串为两位数字、以一个空格分隔 (如 "03 07 12 19 25 33"), 第 1、4、7... 位起为号码,
'第 2、5、8... 位为尾数。空串 (未开奖期) 时数值函数返回 0, 字符串函数返回 ""。
Partial Public Class KFUN

    ''' <summary>散度: 每个号码与其它号码的最小距离, 取其中最大者 (六码为 1 到 28)。skill: 调用处都为 1。</summary>
    Public Function F_scatter(ByVal str As String, ByVal skill As Integer) As Integer
        Dim i, j, d, m, sd As Integer
        sd = 0
        For i = 1 To Len(str) Step 3
            m = 99
            For j = 1 To Len(str) Step 3
                If j <> i Then
                    d = Math.Abs(Val(Mid(str, i, 2)) - Val(Mid(str, j, 2)))
                    If d < m Then m = d
                End If
            Next
            If m <> 99 And m > sd Then sd = m
        Next
        Return sd
    End Function

    ''' <summary>偏度: 本期每个号码与上期号码的最小距离, 取其中最大者 (0 到 27); 上期为空时为 0。skill: 调用处都为 1。</summary>
    Public Function F_slant(ByVal str As String, ByVal strLast As String, ByVal skill As Integer) As Integer
        Dim i, j, d, m, pd As Integer
        pd = 0
        If strLast = "" Then Return 0
        For i = 1 To Len(str) Step 3
            m = 99
            For j = 1 To Len(strLast) Step 3
                d = Math.Abs(Val(Mid(str, i, 2)) - Val(Mid(strLast, j, 2)))
                If d < m Then m = d
            Next
            If m > pd Then pd = m
        Next
        Return pd
    End Function

    ''' <summary>对称指数: 以 17 为中心对称 (两号之和为 34) 的号码对数, 六码为 0 到 3。</summary>
    Public Function F_symmetry(ByVal str As String) As Integer
        Dim i, j, n As Integer
        n = 0
        For i = 1 To Len(str) Step 3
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
            w(Val(Mid(str, i, 1))) = 1
        Next
        For i = 0 To 9
            If w(i) = 1 Then s = s & i.ToString
        Next
        Return s
    End Function

    ''' <summary>尾组: 不同尾数的个数。</summary>
    Public Function F_Weizu(ByVal str As String) As Integer
        Return F_WeizuStr(str).Length
    End Function

    ''' <summary>两串中共有的尾数个数 (0 到 9 中两串都含有的数字), 如尾组与出尾组 "1 5 9" 相同的尾数个数。</summary>
    Public Function F_SameWeiYN(ByVal strWei As String, ByVal strWei2 As String) As Integer
        Dim i, n As Integer
        n = 0
        For i = 0 To 9
            If InStr(strWei, i.ToString) > 0 And InStr(strWei2, i.ToString) > 0 Then n = n + 1
        Next
        Return n
    End Function

    ''' <summary>相同号码个数: str1 的号码在 str2 中出现的个数 (按每三位取两位号码, 分隔符可为空格或 "/")。</summary>
    Public Function F_TSameSSQ(ByVal str1 As String, ByVal str2 As String) As Integer
        Dim i, j, n As Integer
        n = 0
        For i = 1 To Len(str1) Step 3
            If Trim(Mid(str1, i, 2)) <> "" Then
                For j = 1 To Len(str2) Step 3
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
            ys(Val(Mid(wz, i, 1)) Mod 3) += 1
        Next
        For i = 0 To ms.Length - 1
            If ms(i) = ys(0).ToString & ys(1).ToString & ys(2).ToString Then Return i
        Next
        Return 7
    End Function

    ''' <summary>邻号: 上期各号左右相邻 (加减 1, 在 01-33 内) 且不在上期中的号码, 从小到大。</summary>
    Public Function F_lingHao(ByVal str As String) As String
        Dim i, h As Integer
        Dim ch(34) As Integer
        Dim s As String = ""
        For i = 1 To Len(str) Step 3
            h = Val(Mid(str, i, 2))
            ch(h - 1) = ch(h - 1) + 1 : ch(h + 1) = ch(h + 1) + 1
        Next
        For i = 1 To Len(str) Step 3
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
            If k = 0 Then s = strNow : sq = strLast Else s = strLast : sq = strLast2
            For i = 2 To Len(s) Step 3
                If Val(Mid(s, i, 1)) < 5 Then gs(k, 0) += 1 '小尾
                If F_zh_int(Val(Mid(s, i, 1))) = 0 Then gs(k, 1) += 1 '合尾
            Next
            For i = 1 To Len(s) Step 3
                If Mid(s, i, 2) = Mid(sq, i, 2) Then gs(k, 2) += 1 '同位匹配
                If i > 1 Then
                    If Val(Mid(s, i, 2)) - Val(Mid(s, i - 3, 2)) = 1 Then gs(k, 3) += 1 '连号
                End If
            Next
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
        k = Val(strKill)
        p1 = 0 : p2 = 0 : d1 = 99 : d2 = 99
        For i = 1 To Len(str) Step 3
            d = Math.Abs(Val(Mid(str, i, 2)) - k)
            If d > 0 Then
                If d < d1 Then
                    p2 = p1 : d2 = d1 : p1 = Val(Mid(str, i, 2)) : d1 = d
                ElseIf d < d2 Then
                    p2 = Val(Mid(str, i, 2)) : d2 = d
                End If
            End If
        Next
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
            If h >= 1 And h <= 33 And h <> Val(strKill) Then ch(h) = 1
        Next
        n = 0
        For i = 1 To 33
            If ch(i) = 1 And n < 4 Then s = s & i.ToString("00") & " " : n = n + 1
        Next
        Return Trim(s)
    End Function

End Class
