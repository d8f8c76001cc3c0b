Option Compare Text

'号码字符串的排序、去重、杀号与质合函数 (Fm_data 各分析视图调用)。
'号码串: 两位数字, 以一个空格分隔; 数字串: 每个字符一个数字 (如出尾组 "489")。
Partial Public Class KFUN

    ''' <summary>媒体测红/媒体测蓝: 上期 (C_Med_Y) 的媒体预测不足 8 条时的提示</summary>
    Public Sub S_Msg_mediadata()
        S_MsgA("上期媒体预测数据未到！")
    End Sub

    ''' <summary>只留下数字字符: 三期开奖连在一起的串 (或已是数字串的) 变为纯数字串, 供精华计划逐位计算</summary>
    Public Function F_StrN(ByVal str As String) As String
        Dim s As String = ""
        For i As Integer = 1 To Len(str)
            If Mid(str, i, 1) Like "[0-9]" Then s = s & Mid(str, i, 1)
        Next
        Return s
    End Function

    ''' <summary>质合: 质数 (彩票习惯 1 也算质) 返回 1, 合数 (含 0) 返回 0</summary>
    Public Function F_zh_int(ByVal n As Integer) As Integer
        If n = 1 Then Return 1
        If n < 2 Then Return 0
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
        Dim idx(cnt.Length - 1) As Integer
        For i As Integer = 0 To idx.Length - 1
            idx(i) = i
        Next
        '插入排序, 保持相同计数的先后
        For i As Integer = 1 To idx.Length - 1
            Dim k As Integer = idx(i)
            Dim j As Integer = i - 1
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
        Dim L As List(Of Integer) = F_CNumList(str)
        L.Sort()
        Return F_CNumJoin(L)
    End Function

    ''' <summary>从号码串 str 中去掉 strKill 里有的号码, 其余保持原序</summary>
    Public Function F_killSame(ByVal str As String, ByVal strKill As String) As String
        Dim K As List(Of Integer) = F_CNumList(strKill)
        Dim L As New List(Of Integer)
        For Each n As Integer In F_CNumList(str)
            If Not K.Contains(n) Then L.Add(n)
        Next
        Return F_CNumJoin(L)
    End Function

    ''' <summary>数字串去重, 从小到大取前 n 个, 以空格分隔 ("948", 3 → "4 8 9")</summary>
    Public Function F_sortstr_delr(ByVal str As String, ByVal n As Integer) As String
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
            If c <> " " AndAlso InStr(strKill, c) = 0 AndAlso Not L.Contains(c) Then L.Add(c)
        Next
        L.Sort()
        If skill = 1 Then L.Reverse()
        If L.Count > n Then L.RemoveRange(n, L.Count - n)
        Return String.Join(" ", L)
    End Function

    ''' <summary>红球排序 (组合码、热号): 先避开杀号 skill, 再按 y 双 (0) 从小到大、单 (1) 从大到小排 n 个号</summary>
    Public Function F_Sort_ssq(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        Return F_CSortNum(str, skill, n, y, 33)
    End Function

    ''' <summary>蓝球排序, 同 F_Sort_ssq, 号码 01-16</summary>
    Public Function F_Sort_blue(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
        Return F_CSortNum(str, skill, n, y, 16)
    End Function

    ''' <summary>杀首码: 取 n 个号, 与杀号 skill 相同的按 y 移一位 (双 +1, 单 -1), 原序返回</summary>
    Public Function F_Ssq_ksou(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer) As String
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
        If y = 1 Then L.Reverse()
        Return F_CNumJoin(L)
    End Function

    '取号码串前 n 个号; 与 skill 中的号或已取的号相同的, 双 (y=0) 向大、单向小移一位, 01-top 循环
    Private Function F_CNumMove(ByVal str As String, ByVal skill As String, ByVal n As Integer, ByVal y As Integer, ByVal top As Integer) As List(Of Integer)
        Dim K As List(Of Integer) = F_CNumList(skill)
        Dim L As New List(Of Integer)
        Dim stp As Integer = IIf(y = 1, -1, 1)
        For Each g As Integer In F_CNumList(str)
            If L.Count >= n Then Exit For
            Dim h As Integer = g
            For t As Integer = 1 To top
                If Not K.Contains(h) AndAlso Not L.Contains(h) Then Exit For
                h = (h - 1 + stp + top) Mod top + 1
            Next
            L.Add(h)
        Next
        Return L
    End Function

    '号码串拆为数字
    Private Function F_CNumList(ByVal str As String) As List(Of Integer)
        Dim L As New List(Of Integer)
        If str Is Nothing Then Return L
        For Each s As String In str.Split(" "c)
            If s <> "" Then L.Add(Val(s))
        Next
        Return L
    End Function

    '数字合为两位数号码串
    Private Function F_CNumJoin(ByVal L As List(Of Integer)) As String
        Dim s As String = ""
        For Each n As Integer In L
            s = s & n.ToString("00") & " "
        Next
        Return Trim(s)
    End Function

End Class
