Option Compare Text
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' Fm_main keeps the current bet list in TmpTB and shows it in dgw, and reads the draw table from
''' Fm_start.ZalvizoDataSet.tb.
''' </summary>
Public Class Fm_main
    '投注结果表 (投注号码, 整数): TmpTB 为当前投注结果, TTB 为合并时的临时表
    Public TmpTB As DataTable = F_TzTB()
    ''' <summary>
    ''' Each field gets its own table from F_TzTB, so clearing TTB leaves TmpTB untouched. Both
    ''' tables have a text column "tz" and an integer column "n".
    ''' </summary>
    Public TTB As DataTable = F_TzTB()

    Private Shared Function F_TzTB() As DataTable
        Dim t As New DataTable
        t.Columns.Add("tz", GetType(String))
        t.Columns.Add("n", GetType(Integer))
        Return t
    End Function

    ''' <summary>
    ''' S_setQ runs after the grid is bound and sets Cmb_q.Text. When that text changes, TextChanged
    ''' runs S_getMedia before S_regSoft is called.
    ''' </summary>
    Private Sub Fm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dgw_d.DataSource = Fm_start.TbBindingSource
        S_setQ()
        Fm_start.S_regSoft()
    End Sub

    Private Sub Fm_main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '启动窗体 Fm_start 为程序主窗体(隐藏), 关闭它即结束程序
        Fm_start.Close()
    End Sub

    ''' <summary>期号列表; 默认为最后一个已开奖期之后的待开奖期</summary>
    Private Sub S_setQ()
        ' Picks the first blank-result issue after the last filled draw. With A filled, B blank, C
        ' filled, D blank and E blank, q is reset at C and ends as D. If no row is blank it falls
        ' back to the last issue, and an empty table leaves the box blank. A DBNull result counts
        ' as blank because its ToString is "".
        Dim tb As DataTable = Fm_start.ZalvizoDataSet.tb
        Dim q As String = ""
        Cmb_q.Items.Clear()
        For i = 0 To tb.Rows.Count - 1
            Cmb_q.Items.Add(tb.Rows(i).Item(0).ToString)
            If tb.Rows(i).Item(1).ToString <> "" Then q = ""
            If tb.Rows(i).Item(1).ToString = "" And q = "" Then q = tb.Rows(i).Item(0).ToString
        Next
        If q = "" And tb.Rows.Count > 0 Then q = tb.Rows(tb.Rows.Count - 1).Item(0).ToString
        Cmb_q.Text = q
    End Sub

    Public Sub S_cln_TTB()
        TTB.Rows.Clear()
    End Sub

    Public Sub S_cln_TmpTB()
        TmpTB.Rows.Clear()
    End Sub

    ''' <summary>在 dgw 中显示 TmpTB 的投注结果</summary>
    Public Sub S_cal_result()
        dgw.Rows.Clear()
        For i = 0 To TmpTB.Rows.Count - 1
            ' Column 0 is a 1-based serial and column 1 is the bet text; the grid is rebuilt from
            ' TmpTB on every call.
            dgw.Rows.Add(i + 1, TmpTB.Rows(i).Item(0))
        Next
        TabControl1.SelectedTab = TabPage2
        lb_wning.Text = "投注结果: " & TmpTB.Rows.Count & " 注"
    End Sub

    ''' <summary>去掉每注的蓝球, 只留六个红球 (前 17 个字符)</summary>
    Public Sub S_delhou()
        For i = 0 To TmpTB.Rows.Count - 1
            ' Six two-digit numbers with five spaces take exactly 17 characters, so "01 02 03 04
            ' 05 06 07" becomes "01 02 03 04 05 06"; shorter entries stay as they are.
            TmpTB.Rows(i).Item(0) = Mid(TmpTB.Rows(i).Item(0), 1, 17)
        Next
        S_cal_result()
    End Sub

    ''' <summary>从文本文件导入投注结果, 每行一注</summary>
    Public Sub S_impTZ(ByVal fname As String)
        ' Clearing first makes an import replace the bet list rather than add to it. Each bet
        ' starts with n = 0, and a failure in File.ReadAllLines is not caught here.
        S_cln_TmpTB()
        For Each s As String In File.ReadAllLines(fname)
            If Trim(s) <> "" Then TmpTB.Rows.Add(Trim(s), 0)
        Next
        S_cal_result()
    End Sub

    ''' <summary>注册码输入框关闭输入法</summary>
    Public Sub s_ime(ByVal s As TextBox)
        s.ImeMode = ImeMode.Off
    End Sub

    Private Sub Btn_award_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_award.Click
        Fm_award.Show()
    End Sub

    Private Sub Btn_fasthq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_fasthq.Click
        Fm_fasthq.Show()
    End Sub

    Private Sub Tsb_imp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_imp.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "文本文件(*.txt)|*.txt|所有文件(*.*)|*.*"
        If ofd.ShowDialog() = DialogResult.OK Then S_impTZ(ofd.FileName)
    End Sub

    Private Sub Tsb_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_add.Click
        Dim tb As DataTable = Fm_start.ZalvizoDataSet.tb
        ' The new issue is the last row's issue plus one, so "1000150" gives "1000151", with both
        ' result columns blank. S_setQ then picks this row as the default unless a run of blank
        ' rows already ends the table.
        tb.Rows.Add(CStr(Val(tb.Rows(tb.Rows.Count - 1).Item(0)) + 1), "", "")
        S_setQ()
    End Sub

    Private Sub Tsb_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_save.Click
        Fm_start.S_MdbUp()
        ' Refreshing after the save keeps the issue list and its default in step with the saved
        ' table.
        S_setQ()
        lb_wning.Text = "开奖数据已保存..."
    End Sub

    Private Sub Tsb_reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_reg.Click
        fm_zhregs.Show()
    End Sub

    Private Sub Tsb_about_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_about.Click
        Fm_about.Show()
    End Sub

    Private Sub Tsb_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_data.Click
        Fm_data.Show()
    End Sub

#Region "数据分析"
    '注册版标记: 0 为未注册 (本版始终为 0), 非 0 时数据分析多出自定号组等项
    Public Mprg As Integer = 0
    '媒体预测: C_Med_Y 为 Cmb_q 上一期, C_Med_T 为 Cmb_q 当期; 每项为 "名称 十二个红球两位数连写三个蓝球两位数"
    Public C_Med_Y As New Collection
    Public C_Med_T As New Collection
    Private KFun As New KFUN

    ''' <summary>
    ''' 从升级服务器的媒体预测页面 media.htm 读入媒体预测, 每行 "期号 媒体名称 十二红三蓝":
    ''' Cmb_q 当期的入 C_Med_T, 其上一期 (开奖数据中的上一行) 的入 C_Med_Y; 窗体启动 (S_setQ) 及换期时读入
    ''' </summary>
    Private Sub S_getMedia() Handles Cmb_q.TextChanged
        Dim tb As DataTable = Fm_start.ZalvizoDataSet.tb
        Dim q_y As String = ""
        Dim s_m As String = "\b\d{7}\s{1}\S{1,}\s{1}\d{30}[<].{2,}"       '匹配页面中需要的内容
        Dim s_g = "[<].{2,}"       '过滤页面中需要的内容
        Dim req As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing
        ' Both collections are emptied before the request, so picks for a previously selected
        ' issue never remain.
        C_Med_Y.Clear() : C_Med_T.Clear()
        ' The loop starts at 1 so row i - 1 exists. If Cmb_q.Text is the first issue or is not in
        ' the table, q_y stays "" and C_Med_Y gets nothing, since a matched line always begins
        ' with seven digits.
        For i = 1 To tb.Rows.Count - 1
            If tb.Rows(i).Item(0).ToString = Cmb_q.Text Then q_y = tb.Rows(i - 1).Item(0).ToString
        Next
        Try
            req = DirectCast(DirectCast(WebRequest.Create(My.Settings.UpServer & "media.htm"), HttpWebRequest).GetResponse(), HttpWebResponse)
            sr = New StreamReader(req.GetResponseStream())
            While sr.Peek >= 0
                Dim re As Match = Regex.Match(Trim(sr.ReadLine), s_m)
                If re.Success Then
                    ' s_g cuts from the first "<" that has at least two characters after it,
                    ' leaving "issue name digits". Mid from 9 skips the seven-digit issue and its
                    ' one separator, so "1000150 NameX 0102...<br>" stores "NameX 0102...".
                    Dim s_v As String = Regex.Replace(re.Value, s_g, "")
                    If Mid(s_v, 1, 7) = Cmb_q.Text Then C_Med_T.Add(Mid(s_v, 9))
                    If Mid(s_v, 1, 7) = q_y Then C_Med_Y.Add(Mid(s_v, 9))
                End If
            End While
        Catch ex As Exception

        End Try
        ' Closing sits after the Try and is null-checked because a failed request leaves req or sr
        ' as Nothing. Any error inside the Try is swallowed, and lines read before it stay in the
        ' collections.
        If sr IsNot Nothing Then sr.Close()
        If req IsNot Nothing Then req.Close()
    End Sub

    ' 33 个红球每行 6 个排成表 (行 1 "01 02 03 04 05 06", 列 1 "01 07 13 19 25 31"), 各行, 元素 0 不用
    Public Function F_RowsT() As String()
        Return F_TableT(F_GridT(False), True)
    End Function
    ' 同上表的各列
    Public Function F_CouT() As String()
        Return F_TableT(F_GridT(False), False)
    End Function
    ' 33 个红球从同一表的左上角起顺时针螺旋排列, 各行
    Public Function F_SpiralRowT() As String()
        Return F_TableT(F_GridT(True), True)
    End Function
    ' 螺旋排列的各列
    Public Function F_SpiralCouT() As String()
        Return F_TableT(F_GridT(True), False)
    End Function
    ' 6 x 6 表 (下标 1-6), 按行依次或顺时针螺旋放入 1-33, 余位为 0
    Private Function F_GridT(ByVal Spiral As Boolean) As Integer(,)
        ' Indexes 1 to 6 give 36 cells for 33 numbers, so three cells keep 0. In row order these
        ' are the last three of row 6.
        Dim g(6, 6) As Integer
        Dim r As Integer = 1, c As Integer = 1, dr As Integer = 0, dc As Integer = 1, k As Integer
        For n As Integer = 1 To 33
            If Spiral Then
                g(r, c) = n
                '出界或已占则右转
                If r + dr < 1 OrElse r + dr > 6 OrElse c + dc < 1 OrElse c + dc > 6 OrElse g(r + dr, c + dc) <> 0 Then
                    ' (dr, dc) turns (0,1) → (1,0) → (0,-1) → (-1,0), that is right, down, left,
                    ' up. Row 1 gets 1-6 and column 6 gets 7-11, and 33 ends at (3,3), leaving 0
                    ' at (3,4), (4,3) and (4,4).
                    k = dr : dr = dc : dc = -k
                End If
                r += dr : c += dc
            Else
                ' For example, n = 7 goes to row (6 \ 6) + 1 = 2, column 0 + 1 = 1.
                g((n - 1) \ 6 + 1, (n - 1) Mod 6 + 1) = n
            End If
        Next
        Return g
    End Function
    ' 表的各行 (ByRow) 或各列, 号码升序, 两位数空格分隔
    Private Function F_TableT(ByVal g(,) As Integer, ByVal ByRow As Boolean) As String()
        Dim t() As String = {"", "", "", "", "", "", ""}
        For i As Integer = 1 To 6
            ' b flags each number present in the line, so the output comes out ascending whatever
            ' the grid order. Empty cells set b(0), which the loop from 1 skips. Spiral row 3
            ' holds 19, 32, 33, 0, 25, 8 and yields "08 19 25 32 33".
            Dim b(33) As Integer
            For j As Integer = 1 To 6
                If ByRow Then b(g(i, j)) = 1 Else b(g(j, i)) = 1
            Next
            For n As Integer = 1 To 33
                If b(n) = 1 Then t(i) = Trim(t(i) & " " & n.ToString("00"))
            Next
        Next
        Return t
    End Function

    ' 一注红球的各种合 (和值的个位): 投注合, 大码合 (17-33), 小码合, 奇码合, 偶码合, 质码合, 合码合,
    ' 大尾合 (尾 5-9), 小尾合, 奇尾合, 偶尾合, 合尾合, 质尾合, 跨度合, 间距合, 尾位积合; 空号码为 0
    Public Function F_spec_allhe(ByVal hm As String, ByVal s_name As String) As Integer
        Dim h As Integer = 0, n, w, mx, mn As Integer
        If Trim(hm) = "" Then Return 0
        ' These two names use KFun's result, keep only its last digit and skip the loop.
        If s_name = "间距合" Then Return KFun.F_jianqu(hm, 1, 1) Mod 10
        If s_name = "尾位积合" Then Return KFun.F_WeiWeijihe(hm, 1, 1) Mod 10
        mx = 0 : mn = 99
        ' Numbers sit three characters apart. For "03 08 12 17 25 33", 投注合 sums to 98 and returns
        ' 8, and 大码合 adds 17 + 25 + 33 = 75 and returns 5.
        For i As Integer = 1 To hm.Length Step 3
            n = Val(Mid(hm, i, 2)) : w = n Mod 10
            If n > mx Then mx = n
            If n < mn Then mn = n
            Select Case s_name
                Case "投注合" : h += n
                Case "大码合" : If n > 16 Then h += n
                Case "小码合" : If n <= 16 Then h += n
                Case "奇码合" : If n Mod 2 = 1 Then h += n
                Case "偶码合" : If n Mod 2 = 0 Then h += n
                Case "质码合" : If KFun.F_zh_int(n) = 1 Then h += n
                ' 质码合 and 合码合 split numbers on whether F_zh_int returns 1, so each number feeds
                ' exactly one of them; the tail pair splits the same way.
                Case "合码合" : If KFun.F_zh_int(n) <> 1 Then h += n
                Case "大尾合" : If w >= 5 Then h += w
                Case "小尾合" : If w < 5 Then h += w
                Case "奇尾合" : If w Mod 2 = 1 Then h += w
                Case "偶尾合" : If w Mod 2 = 0 Then h += w
                Case "合尾合" : If KFun.F_zh_int(w) <> 1 Then h += w
                Case "质尾合" : If KFun.F_zh_int(w) = 1 Then h += w
            End Select
        Next
        ' 跨度合 ignores h and uses max minus min, so the example gives 33 - 3 = 30 and returns 0. A
        ' name not listed leaves h at 0 and returns 0.
        If s_name = "跨度合" Then h = mx - mn
        Return h Mod 10
    End Function
#End Region
End Class
