' Scores a candidate draw, held as six two-digit numbers joined by single spaces such as "01 02 03
' 04 05 06", against earlier draws and the history tables on Fm_main, and builds blue-number
' lists. The F_Default functions each turn counted conditions into a result of 0 or 1. Numbers are
' read with Mid at positions 1, 4, …, 16 and their last digits at 2, 5, …, 17, so every draw
' string must keep that fixed layout. F_DefaultHangLie and F_DefaultLuoX run one three-pass scheme
' over pairs of stored rows and differ only in the Fm_main tables they read. F_JH_killb and
' F_JH_k3blue work on blue numbers, and Option Compare Text makes every string = in the file a
' text comparison.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '默认余数
    Private Function F_DefaultYuShu(ByVal strw0 As String, ByVal strw1 As String)
        ' zz is the result and j2 counts faults. The function has no As clause, so the 0 or 1
        ' comes back as Object.
        Dim zz, j2, i As Integer
        Dim y0(2), y1(2) As Integer
        Dim s0, s1 As String
        zz = 0 : j2 = 0 : s0 = "" : s1 = ""
        ' Counts the six numbers by remainder mod 3, as "012" counts: "01 02 03 04 05 06" gives
        ' "222".
        For i = 1 To strw0.Length Step 3
            ' Val of each two-character slot gives the number, and its remainder indexes y0
            ' directly. A 17-character draw gives i = 1, 4, …, 16, which is six numbers.
            y0(Val(Mid(strw0, i, 2)) Mod 3) += 1
        Next
        For i = 1 To strw1.Length Step 3
            y1(Val(Mid(strw1, i, 2)) Mod 3) += 1
        Next
        ' A six-number draw puts at most 6 in any one count, so one digit per remainder is enough.
        ' s0 and s1 are equal only when all three counts agree.
        For i = 0 To 2
            s0 = s0 & y0(i).ToString : s1 = s1 & y1(i).ToString
        Next
        If y0(0) = 0 Or y0(1) = 0 Or y0(2) = 0 Then j2 += 1
        ' More than 3 means four or more of the six numbers share a remainder.
        If y0(0) > 3 Or y0(1) > 3 Or y0(2) > 3 Then j2 += 1
        If s0 = s1 Then j2 += 1
        ' An error needs two of: a remainder missing, a remainder more than 3 times, the same
        ' counts as the previous draw.
        If j2 > 1 Then zz += 1
        ' "03 06 09 12 15 18" counts as "600". Remainders 1 and 2 are missing and remainder 0
        ' appears six times, so j2 is at least 2 and the result is 1 whatever strw1 holds.
        Return zz
    End Function
    '默认位加
    Private Function F_DefaultHeW(ByVal strw0 As String, ByVal strw1 As String, ByVal strw2 As String)
        ' Only index 0, the candidate, is compared with the other two. strw1 and strw2 are never
        ' compared with each other.
        Dim zz, j2, i, w As Integer
        Dim strw() As String = {strw0, strw1, strw2}
        Dim h1(2), h2(2), h3(2) As Integer
        zz = 0 : j2 = 0
        For w = 0 To strw.Length - 1
            ' 开奖合: the six 尾 added, mod 10.
            For i = 2 To strw(w).Length Step 3
                h1(w) += Val(Mid(strw(w), i, 1))
            Next
            ' For "01 02 03 04 05 06" the last digits sum to 21, so h1 is 1. h2 is (1 + 6) Mod 10
            ' = 7 and h3 is (3 + 4) Mod 10 = 7.
            h1(w) = h1(w) Mod 10
            ' 首尾合: 尾 of the first and the sixth number added, mod 10.
            h2(w) = (Val(Mid(strw(w), 2, 1)) + Val(Mid(strw(w), 17, 1))) Mod 10
            ' 3/4位合: the third and the fourth number added, mod 10.
            h3(w) = (Val(Mid(strw(w), 7, 2)) + Val(Mid(strw(w), 10, 2))) Mod 10
        Next
        ' Each sum that repeats the previous draw's or the one before is a fault; two faults are
        ' an error.
        If h1(0) = h1(1) Or h1(0) = h1(2) Then j2 += 1
        If h2(0) = h2(1) Or h2(0) = h2(2) Then j2 += 1
        If h3(0) = h3(1) Or h3(0) = h3(2) Then j2 += 1
        ' Each of h1, h2 and h3 adds at most one fault, so j2 runs from 0 to 3 and any two
        ' matching sums give 1.
        If j2 > 1 Then zz += 1
        Return zz
    End Function
    '默认位减
    Private Function F_DefaultCa(ByVal strw0 As String, ByVal strw1 As String)
        ' Compares strw0 with the single draw strw1. The result is 1 when at least two of the
        ' three differences repeat.
        Dim zz, j2, w As Integer
        Dim strw() As String = {strw0, strw1}
        Dim c1(1), c2(1), c3(1) As Integer
        zz = 0 : j2 = 0
        ' c1 keeps its sign, so a third and fourth of 03 and 07 give 4 and of 07 and 03 give -4,
        ' and these do not match. c3 uses Abs, so first and sixth last digits of 1 and 6 give 5
        ' either way round.
        For w = 0 To strw.Length - 1
            ' 3/4位差: the fourth number less the third.
            c1(w) = Val(Mid(strw(w), 10, 2)) - Val(Mid(strw(w), 7, 2))
            ' F_Kuadu gets the same second argument for both draws, so both spans are taken alike.
            c2(w) = KFun.F_Kuadu(strw(w), 1) '跨度
            ' 1/6尾差: 尾 of the sixth less 尾 of the first, as a distance.
            c3(w) = Math.Abs(Val(Mid(strw(w), 17, 1)) - Val(Mid(strw(w), 2, 1)))
        Next
        ' Each difference equal to the previous draw's is a fault; two faults are an error.
        If c1(0) = c1(1) Then j2 += 1
        If c2(0) = c2(1) Then j2 += 1
        If c3(0) = c3(1) Then j2 += 1
        If j2 > 1 Then zz += 1
        Return zz
    End Function
    '默认形态
    Private Function F_DefaultXingTai(ByVal strw0 As String, ByVal strw1 As String)
        Dim zz, j2, i, w As Integer
        Dim strw() As String = {strw0, strw1}
        Dim jo(1), dx(1) As String
        zz = 0 : j2 = 0
        For w = 0 To strw.Length - 1
            ' Both strings are cleared for each draw, so each holds one character per number read
            ' and the comparison below is slot by slot.
            jo(w) = "" : dx(w) = ""
            ' Slot by slot: 奇偶 (1 odd, 0 even) and 大小 (1 above 16, 0 up to 16).
            For i = 1 To strw(w).Length Step 3
                ' "01 02 17 20 25 33" gives jo "101011" and dx "001111". 16 itself counts as
                ' small.
                jo(w) = jo(w) & (Val(Mid(strw(w), i, 2)) Mod 2).ToString
                If Val(Mid(strw(w), i, 2)) > 16 Then
                    dx(w) = dx(w) & "1"
                Else
                    dx(w) = dx(w) & "0"
                End If
            Next
        Next
        ' Repeating the previous draw's 奇偶形态 or 大小形态 is an error.
        If jo(0) = jo(1) Then j2 += 1
        If dx(0) = dx(1) Then j2 += 1
        ' This threshold differs from the other F_Default rules: one repeated pattern is enough to
        ' return 1.
        If j2 > 0 Then zz += 1
        Return zz
    End Function
    ''' <summary>
    ''' Uses only the candidate. Returns 1 when the feature string from KFun.F_Interval_ssq has no
    ''' "2" at any odd position, and 0 otherwise.
    ''' </summary>
    Private Function F_DefaultQuJian(ByVal strw0 As String)
        Dim intI, intQS As Integer
        Dim n As Integer
        Dim tx_str As String
        intI = 0 : n = 0
        intQS = 0
        tx_str = KFun.F_Interval_ssq(strw0) '生成特性值
        ' Step 2 reads characters 1, 3, 5, …, so a "2" at an even position is not seen. An empty
        ' feature string skips the loop and gives 1.
        For n = 1 To tx_str.Length Step 2
            If Mid(tx_str, n, 1) = "2" Then ' "卸妆码"的特性标记是2
                ' One mark settles the result, so the scan stops at the first.
                intI = 1
                Exit For
            End If
        Next
        If intI = 0 Then ' 缺少"卸妆码"，是正常的可能号
            intQS = 1
        End If
        F_DefaultQuJian = intQS
    End Function
    Private Function F_DefaultHangLie(ByVal strw0 As String, ByVal strw1 As String)
        Dim m As Integer
        Dim z_drgs, intQS As Integer
        Dim Str1, Str2 As String
        Dim Str9 As String
        ' w is an Object, so the Fm_main tables are reached late-bound. Starting each loop at 1
        ' skips element 0 of every table.
        Dim bools1() As Integer, w As Object
        intQS = 0
        m = 0
        Str1 = "" : Str2 = ""
        z_drgs = 0 : Str9 = ""
        ' xcList collects the union string of every stored pair that shares at least four numbers
        ' with strw1. Duplicate unions from different pairs are all kept.
        Dim xcList As New Collection
        ' Pass one pairs every F_RowsT row with every F_CouT row.
        For w = 1 To Fm_main.F_RowsT.length - 1
            Str1 = CStr(Fm_main.F_RowsT(w)) ' 最近一期
            For z = 1 To Fm_main.F_CouT.length - 1
                m = 0 : Str9 = "" : Str2 = CStr(Fm_main.F_CouT(z)) ' 次期
                ' ReDim gives a fresh zeroed marker array for each pair, so marks from the last
                ' pair do not carry over. Numbers must lie in 0 to 33, or the index throws.
                ReDim bools1(33)
                For j = 1 To Str1.Length Step 3 '标注最近一期
                    bools1(Val(Mid(Str1, j, 2))) = 1
                Next
                For j = 1 To Str2.Length Step 3 '标注次期
                    bools1(Val(Mid(Str2, j, 2))) = 1
                Next
                ' Walking 1 to 33 writes the union in ascending order, with each number once even
                ' when both rows hold it.
                For j = 1 To bools1.Length - 1 '生成列号码组合
                    If bools1(j) = 1 Then
                        Str9 = Str9 & j.ToString("00") & " "
                    End If
                Next
                ' m ends as the count of strw1 numbers inside the union. Rows "01 02 03 04 05 06"
                ' and "04 05 06 07 08 09" give union 01 to 09, and strw1 "02 05 08 09 20 30" then
                ' gives m = 4, so that union is kept.
                For j = 1 To bools1.Length - 1
                    If bools1(j) = 1 Then
                        For j2 = 1 To strw1.Length Step 3
                            If Val(Mid(strw1, j2, 2)) = j Then
                                m = m + 1
                            End If
                        Next
                    End If
                Next
                If m > 3 Then
                    xcList.Add(Trim(Str9))
                End If
            Next
        Next
        m = 0 : Str9 = ""
        Str2 = ""
        ' Pass two pairs F_RowsT rows with each other. The z > w test keeps each unordered pair
        ' once, which is why w stops one short of the end.
        For w = 1 To Fm_main.F_RowsT.length - 2 '获取 轮对
            Str1 = CStr(Fm_main.F_RowsT(w))
            For z = 2 To Fm_main.F_RowsT.length - 1 '与前一期
                m = 0 : Str9 = ""
                If z > w Then
                    Str2 = CStr(Fm_main.F_RowsT(z))
                    ReDim bools1(33)
                    For j = 1 To Str1.Length Step 3 '标注最近一期
                        bools1(Val(Mid(Str1, j, 2))) = 1
                    Next
                    For j = 1 To Str2.Length Step 3 '标注次期
                        bools1(Val(Mid(Str2, j, 2))) = 1
                    Next
                    For j = 1 To bools1.Length - 1 '生成列号码组合
                        If bools1(j) = 1 Then
                            Str9 = Str9 & j.ToString("00") & " "
                        End If
                    Next
                    For j = 1 To bools1.Length - 1
                        If bools1(j) = 1 Then
                            For j2 = 1 To strw1.Length Step 3
                                If Val(Mid(strw1, j2, 2)) = j Then
                                    m = m + 1
                                End If
                            Next
                        End If
                    Next
                    If m > 3 Then
                        xcList.Add(Trim(Str9))
                    End If
                End If
            Next
        Next
        m = 0 : Str9 = ""
        Str2 = ""
        ' Pass three pairs rows within F_CouT the same way. Dim bools(33) inside the block makes a
        ' new zeroed array each time it runs.
        For z = 1 To Fm_main.F_CouT.length - 2
            Str1 = CStr(Fm_main.F_CouT(z))
            For z2 = 2 To Fm_main.F_CouT.length - 1 '次期
                m = 0 : Str9 = ""
                If z2 > z Then
                    Str2 = CStr(Fm_main.F_CouT(z2))
                    Dim bools(33) As Integer
                    For j = 1 To Str1.Length Step 3 '标注最近一期
                        bools(Val(Mid(Str1, j, 2))) = 1
                    Next
                    For j = 1 To Str2.Length Step 3 '标注次期
                        bools(Val(Mid(Str2, j, 2))) = 1
                    Next
                    For j = 1 To bools.Length - 1 '生成列号码组合
                        If bools(j) = 1 Then
                            Str9 = Str9 & j.ToString("00") & " "
                        End If
                    Next
                    For j = 1 To bools.Length - 1
                        If bools(j) = 1 Then
                            For j2 = 1 To strw1.Length Step 3
                                If Val(Mid(strw1, j2, 2)) = j Then
                                    m = m + 1
                                End If
                            Next
                        End If
                    Next
                    If m > 3 Then
                        xcList.Add(Trim(Str9))
                    End If
                End If
            Next
        Next
        z_drgs = 0
        m = 0
        ' Each kept union is checked against the candidate with KFun.F_TSameSSQ. Two or more
        ' unions scoring above 3 make the result 1; one or none give 0.
        For z = 1 To xcList.Count
            Str1 = ""
            Str1 = CStr(xcList(z))
            m = 0
            m = KFun.F_TSameSSQ(Str1, strw0)
            If m > 3 Then
                z_drgs = z_drgs + 1
            End If
        Next
        If z_drgs > 1 Then
            intQS = 1
        End If
        F_DefaultHangLie = intQS
    End Function
    ''' <summary>
    ''' Same three passes and thresholds as F_DefaultHangLie, with pairs taken from F_SpiralRowT and
    ''' F_SpiralCouT. A change to one function's pairing or thresholds does not reach the other.
    ''' </summary>
    Private Function F_DefaultLuoX(ByVal strw0 As String, ByVal strw1 As String)
        Dim m As Integer
        Dim z_drgs, intQS As Integer
        Dim Str1, Str2 As String
        Dim Str9 As String
        Dim bools1() As Integer, w As Object
        intQS = 0
        m = 0
        Str1 = "" : Str2 = ""
        z_drgs = 0 : Str9 = ""
        m = 0
        Dim xcList As New Collection
        For w = 1 To Fm_main.F_SpiralRowT.length - 1
            Str1 = CStr(Fm_main.F_SpiralRowT(w)) ' 最近一期
            For z = 1 To Fm_main.F_SpiralCouT.length - 1
                m = 0 : Str9 = "" : Str2 = CStr(Fm_main.F_SpiralCouT(z)) ' 次期
                ReDim bools1(33)
                For j = 1 To Str1.Length Step 3 '标注最近一期
                    bools1(Val(Mid(Str1, j, 2))) = 1
                Next
                For j = 1 To Str2.Length Step 3 '标注次期
                    bools1(Val(Mid(Str2, j, 2))) = 1
                Next
                For j = 1 To bools1.Length - 1 '生成列号码组合
                    If bools1(j) = 1 Then
                        Str9 = Str9 & j.ToString("00") & " "
                    End If
                Next
                For j = 1 To bools1.Length - 1
                    If bools1(j) = 1 Then
                        For j2 = 1 To strw1.Length Step 3
                            If Val(Mid(strw1, j2, 2)) = j Then
                                m = m + 1
                            End If
                        Next
                    End If
                Next
                If m > 3 Then
                    xcList.Add(Trim(Str9))
                End If
            Next
        Next
        m = 0 : Str9 = ""
        Str1 = "" : Str2 = ""
        ' Pairs within F_SpiralRowT only, with each unordered pair taken once through the z > w
        ' test.
        For w = 1 To Fm_main.F_SpiralRowT.length - 2 '获取 轮对
            Str1 = CStr(Fm_main.F_SpiralRowT(w))
            For z = 2 To Fm_main.F_SpiralRowT.length - 1 '与前一期
                m = 0 : Str9 = ""
                If z > w Then
                    Str2 = CStr(Fm_main.F_SpiralRowT(z))
                    ReDim bools1(33)
                    For j = 1 To Str1.Length Step 3 '标注最近一期
                        bools1(Val(Mid(Str1, j, 2))) = 1
                    Next
                    For j = 1 To Str2.Length Step 3 '标注次期
                        bools1(Val(Mid(Str2, j, 2))) = 1
                    Next
                    For j = 1 To bools1.Length - 1 '生成列号码组合
                        If bools1(j) = 1 Then
                            Str9 = Str9 & j.ToString("00") & " "
                        End If
                    Next
                    For j = 1 To bools1.Length - 1
                        If bools1(j) = 1 Then
                            For j2 = 1 To strw1.Length Step 3
                                If Val(Mid(strw1, j2, 2)) = j Then
                                    m = m + 1
                                End If
                            Next
                        End If
                    Next
                    If m > 3 Then
                        xcList.Add(Trim(Str9))
                    End If
                End If
            Next
        Next
        m = 0 : Str9 = ""
        Str1 = "" : Str2 = ""
        ' Pairs within F_SpiralCouT only, with each unordered pair taken once through the z2 > z
        ' test.
        For z = 1 To Fm_main.F_SpiralCouT.length - 2
            Str1 = CStr(Fm_main.F_SpiralCouT(z))
            For z2 = 2 To Fm_main.F_SpiralCouT.length - 1 '次期
                m = 0 : Str9 = ""
                If z2 > z Then
                    Str2 = CStr(Fm_main.F_SpiralCouT(z2))
                    Dim bools(33) As Integer
                    For j = 1 To Str1.Length Step 3 '标注最近一期
                        bools(Val(Mid(Str1, j, 2))) = 1
                    Next
                    For j = 1 To Str2.Length Step 3 '标注次期
                        bools(Val(Mid(Str2, j, 2))) = 1
                    Next
                    For j = 1 To bools.Length - 1 '生成列号码组合
                        If bools(j) = 1 Then
                            Str9 = Str9 & j.ToString("00") & " "
                        End If
                    Next
                    For j = 1 To bools.Length - 1
                        If bools(j) = 1 Then
                            For j2 = 1 To strw1.Length Step 3
                                If Val(Mid(strw1, j2, 2)) = j Then
                                    m = m + 1
                                End If
                            Next
                        End If
                    Next
                    If m > 3 Then
                        xcList.Add(Trim(Str9))
                    End If
                End If
            Next
        Next
        z_drgs = 0
        m = 0
        For z = 1 To xcList.Count
            Str1 = ""
            Str1 = CStr(xcList(z))
            m = 0
            m = KFun.F_TSameSSQ(Str1, strw0)
            If m > 3 Then
                z_drgs = z_drgs + 1
            End If
        Next
        If z_drgs > 1 Then
            intQS = 1
        End If
        F_DefaultLuoX = intQS
    End Function
    ''' <summary>
    ''' Computes sixteen named sums with Fm_main.F_spec_allhe for strw1 and for strw0. Returns 1
    ''' when more than four agree, so five equal sums out of sixteen already give 1.
    ''' </summary>
    Private Function F_DefaultZhongHe(ByVal strw0 As String, ByVal strw1 As String)
        Dim z_drgs, intQS, z_drgs2 As Integer
        ' w0 and w1 have 16 slots to match the 16 labels in strC. A label added without enlarging
        ' them makes the fill loops index past the end.
        Dim w1(15), w0(15), w As Integer
        z_drgs = 0 : intQS = 0 : z_drgs2 = 0
        Dim strC() As String = {"投注合", "大码合", "小码合", "奇码合", "偶码合", "质码合", "合码合", "大尾合", "小尾合", "奇尾合", "偶尾合", "合尾合", "质尾合", "跨度合", "间距合", "尾位积合"}
        For w = 0 To strC.Length - 1
            w1(w) = Fm_main.F_spec_allhe(strw1, strC(w))
        Next
        For w = 0 To strC.Length - 1
            w0(w) = Fm_main.F_spec_allhe(strw0, strC(w))
        Next
        ' The comparison goes index by index, so both arrays must be filled in strC order.
        For w = 0 To w0.Length - 1
            If w0(w) = w1(w) Then
                z_drgs2 = z_drgs2 + 1
            End If
        Next
        If z_drgs2 > 4 Then
            z_drgs = z_drgs + 1
        End If
        If z_drgs > 0 Then
            intQS = 1
        End If
        F_DefaultZhongHe = intQS
    End Function
    Function F_JH_killb(ByVal lstb As String)
        Dim z_drgs As Integer
        Dim strF1, str_drgs, str_cnt As String
        strF1 = ""
        z_drgs = 0
        str_drgs = ""
        str_cnt = ""
        ' The profile runs: 1 above 8, then parity, KFun.F_zh_str, Mod 3, and the second character
        ' of lstb Mod 3. lstb is therefore read as two digits, such as "07".
        If Val(lstb) > 8 Then
            strF1 = strF1 & "1"
        Else
            strF1 = strF1 & "0"
        End If
        strF1 = strF1 & (Val(lstb) Mod 2).ToString & KFun.F_zh_str(lstb).ToString & (Val(lstb) Mod 3).ToString & (Val(Mid(lstb, 2, 1)) Mod 3).ToString
        For z = 1 To 16
            str_cnt = ""
            z_drgs = 0
            If z > 8 Then
                str_cnt = str_cnt & "1"
            Else
                str_cnt = str_cnt & "0"
            End If
            ' The profile of z is built in the same order, with z Mod 10 in the place of lstb's
            ' last digit, so positions line up.
            str_cnt = str_cnt & (z Mod 2).ToString & KFun.F_zh_int(z).ToString & (z Mod 3).ToString & (z Mod 10 Mod 3).ToString
            ' The loop compares character by character over str_cnt's length, so the F_zh_str and
            ' F_zh_int results must have the same width.
            For w = 1 To str_cnt.Length
                If Mid(strF1, w, 1) = Mid(str_cnt, w, 1) Then
                    z_drgs = z_drgs + 1
                End If
            Next
            ' With lstb "07", z = 16 differs at positions 1, 2 and 5 and matches at position 4.
            ' That gives one or two matches, so 16 is not listed.
            If z_drgs = 0 Or z_drgs > 3 Then
                str_drgs = str_drgs & z.ToString("00") & " "
            End If
        Next
        Return Trim(str_drgs)
    End Function
    ''' <summary>
    ''' Picks one number from each of three fixed groups using digit sums over a string mixed from
    ''' n1 and strf. It then passes the three numbers and a parity to KFun.F_Sort_blue.
    ''' </summary>
    Public Function F_JH_k3blue(ByVal strf As String, ByVal lstb As String)
        Dim z, w As Integer
        Dim cntnum As Integer = 0
        Dim strT(2) As String
        strT(0) = "10 04 07 01 13"
        strT(1) = "05 02 08 11 14"
        strT(2) = "03 06 09 12 15 16"
        Dim n1 As String = "96215579716868974595874975135681642454979435789872864968975454898634367945125687945976595645787675878181267675843659716960428986323897"
        Dim str1, str2 As String
        str2 = ""
        ' For each z, appends the n1 digit paired with every later strf character. A strf of
        ' length L, no longer than n1, gives L(L-1) characters, so 17 gives 272.
        For z = 1 To n1.Length
            For w = 1 To strf.Length
                If w > z Then
                    str2 = str2 & Mid(n1, z, 1) & Mid(strf, w, 1)
                End If
            Next
        Next
        ' Val of a space or other non-digit is 0, and Mid past the end gives "", so spaces or a
        ' short strf only lower the sums.
        For w = 4 To 55
            cntnum = cntnum + Val(Mid(str2, w, 1))
        Next
        cntnum = cntnum Mod 2
        Dim intb(2) As Integer
        For w = 2 To 19
            intb(0) = intb(0) + Val(Mid(str2, w, 1))
        Next
        ' Counts down from four before the end to position 59. When str2 has fewer than 63
        ' characters, the loop does not run and intb(1) stays 0.
        For w = str2.Length - 4 To 59 Step -1
            intb(1) = intb(1) + Val(Mid(str2, w, 1))
        Next
        For w = 7 To 66
            intb(2) = intb(2) + Val(Mid(str2, w, 1))
        Next
        str2 = ""
        For w = 0 To intb.Length - 2
            intb(w) = intb(w) Mod 5 + 1
            ' (k - 1) * 2 + k is 3k - 2, the start of the k-th two-digit entry. intb(0) = 23 gives
            ' 23 Mod 5 + 1 = 4, position 10, which picks "01" from group 0.
            str1 = Mid(strT(w), ((intb(w) - 1) * 2 + intb(w)), 2)
            str2 = str2 & str1 & " "
        Next
        ' The third group has six entries, hence Mod 6. A sum of 17 gives 6, position 16, which
        ' picks "16".
        intb(2) = intb(2) Mod 6 + 1
        str1 = Mid(strT(2), ((intb(2) - 1) * 2 + intb(2)), 2)
        str2 = str2 & str1 & " "
        str2 = Trim(str2)
        ' cntnum, the parity of the digits at positions 4 to 55, is passed on as the last
        ' argument.
        str2 = KFun.F_Sort_blue(str2, "", 3, cntnum)
        F_JH_k3blue = Trim(str2)
    End Function
End Class
