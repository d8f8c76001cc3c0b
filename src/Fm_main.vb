Option Compare Text
Imports System.IO

Public Class Fm_main
    '投注结果表 (投注号码, 整数): TmpTB 为当前投注结果, TTB 为合并时的临时表
    Public TmpTB As DataTable = F_TzTB()
    Public TTB As DataTable = F_TzTB()

    Private Shared Function F_TzTB() As DataTable
        Dim t As New DataTable
        t.Columns.Add("tz", GetType(String))
        t.Columns.Add("n", GetType(Integer))
        Return t
    End Function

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
            dgw.Rows.Add(i + 1, TmpTB.Rows(i).Item(0))
        Next
        TabControl1.SelectedTab = TabPage2
        lb_wning.Text = "投注结果: " & TmpTB.Rows.Count & " 注"
    End Sub

    ''' <summary>去掉每注的蓝球, 只留六个红球 (前 17 个字符)</summary>
    Public Sub S_delhou()
        For i = 0 To TmpTB.Rows.Count - 1
            TmpTB.Rows(i).Item(0) = Mid(TmpTB.Rows(i).Item(0), 1, 17)
        Next
        S_cal_result()
    End Sub

    ''' <summary>从文本文件导入投注结果, 每行一注</summary>
    Public Sub S_impTZ(ByVal fname As String)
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

    Private Sub Button86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button86.Click
        Fm_award.Show()
    End Sub

    Private Sub Button87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button87.Click
        Fm_fasthq.Show()
    End Sub

    Private Sub Tsb_imp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_imp.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "文本文件(*.txt)|*.txt|所有文件(*.*)|*.*"
        If ofd.ShowDialog() = DialogResult.OK Then S_impTZ(ofd.FileName)
    End Sub

    Private Sub Tsb_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_add.Click
        Dim tb As DataTable = Fm_start.ZalvizoDataSet.tb
        tb.Rows.Add(CStr(Val(tb.Rows(tb.Rows.Count - 1).Item(0)) + 1), "", "")
        S_setQ()
    End Sub

    Private Sub Tsb_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_save.Click
        Fm_start.S_MdbUp()
        S_setQ()
        lb_wning.Text = "开奖数据已保存..."
    End Sub

    Private Sub Tsb_reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_reg.Click
        fm_zhregs.Show()
    End Sub

    Private Sub Tsb_about_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsb_about.Click
        Fm_about.Show()
    End Sub
End Class
