' Shows draw results from the table bound to Dgw_d in a second grid, Dgw_v, and chooses which
' analysis view to show from a three-level TreeView. On load the grid is bound and S_AddTVWiteam
' builds the tree. Selecting the tree's first leaf then raises TVW_AfterSelect, which stores the
' leaf text in Nodestr and passes it to S_changcQ, the dispatcher that calls the matching builder.
' Changing the period count in Cmb_d_q re-runs S_changcQ with the stored Nodestr, so each builder
' reads the combo text itself. Option Compare Text makes the string comparisons in this file
' case-insensitive, including the node-text dispatch.
Option Compare Text
Option Explicit On

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output grid that each view clears and rebuilds; it is never the data source.
    ''' </summary>
    Friend WithEvents Dgw_v As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Its text sets how many recent draws a view shows: empty or "-----" means 50, "全部" means
    ''' every filled row, and any other text is read with Val.
    ''' </summary>
    Friend WithEvents Cmb_d_q As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Status text naming the current item, set after a leaf is selected.
    ''' </summary>
    Friend WithEvents lb_wn_data As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TVW As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Source grid bound in Fm_data_Load; the builders read column 0 as the period, column 1 as the
    ''' red balls and column 2 as the blue ball.
    ''' </summary>
    Friend WithEvents Dgw_d As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Used here to show the message raised when there are too few media records.
    ''' </summary>
    Dim KFun As New KFUN
    ' 合数含-- 开奖结果数列新增一列
    Private Sub S_addcolumn_zs(ByVal colu As Integer)
        ' VB array bounds are upper indexes, so colu + 1 columns are created; colu must be at
        ' least 1 because columns 0 and 1 are styled below.
        Dim column(colu) As DataGridViewTextBoxColumn
        ' Rows are cleared before columns so the previous view's layout is fully removed, and
        ' Me.Update repaints the emptied grid before the rebuild.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Me.Update()
        Dim J As Integer, Nums As Integer = 0, Nrows As Integer = 0
        For I = 0 To column.Length - 1
            column(I) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(column(I))
        Next
        Dgw_v.Columns(0).Width = 60 : Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1 : Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise : Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).HeaderText = "期号" : Dgw_v.Columns(1).HeaderText = "开奖红球"
        ' Nums counts source rows with a non-empty red-ball cell; a database null turns into an
        ' empty string through ToString, which VB treats as equal to Nothing, so those rows are
        ' not counted.
        For I = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then Nums += 1
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            J = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            J = Nums
        Else
            J = Val(Cmb_d_q.Text)
        End If
        ' Keeps only the last J filled rows: Nrows counts filled rows in source order, and a row
        ' is added once Nrows exceeds Nums - J. For example, with Nums 120 and J 50, rows 71 to
        ' 120 are shown. When J is at least Nums every filled row is shown, and a non-numeric
        ' combo text gives Val 0, so nothing is shown.
        For I = 0 To Dgw_d.RowCount - 1
            Dim str_q, str_d As String
            str_q = "" : str_d = ""
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                Nrows += 1
                str_q = Dgw_d.Rows(I).Cells(0).Value : str_d = Dgw_d.Rows(I).Cells(1).Value.ToString
                If Nrows > Nums - J Then Dgw_v.Rows.Add(str_q, str_d)
            End If
        Next
        ' Header clicks cannot reorder the columns, but the explicit Sort call below still runs.
        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable : Dgw_v.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorts ascending by period; the periods were added as strings, so the order is textual.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub
    ' 合数含--蓝球新增一列
    Private Sub S_addcolumn_zs_h(ByVal colu As Integer)
        ' Works like S_addcolumn_zs but builds three columns, so colu must be at least 2. It
        ' counts and filters on the blue-ball cell, so a row with red balls but no blue ball is
        ' skipped.
        Dim column(colu) As DataGridViewTextBoxColumn
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Me.Update()
        Dim J As Integer, Nums As Integer = 0, Nrows As Integer = 0
        For I = 0 To column.Length - 1
            column(I) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(column(I))
        Next
        Dgw_v.Columns(0).Width = 60 : Dgw_v.Columns(1).Width = 120 : Dgw_v.Columns(2).Width = 50
        Dgw_v.Columns(0).DividerWidth = 1 : Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号" : Dgw_v.Columns(1).HeaderText = "开奖红球" : Dgw_v.Columns(2).HeaderText = "蓝球"
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red : Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue : Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        For I = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(I).Cells(2).Value.ToString <> Nothing Then Nums += 1
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            J = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            J = Nums
        Else
            J = Val(Cmb_d_q.Text)
        End If

        For I = 0 To Dgw_d.RowCount - 1
            Dim str_q, str_d, str_h As String
            str_q = "" : str_d = "" : str_h = ""
            If Dgw_d.Rows(I).Cells(2).Value.ToString <> Nothing Then
                Nrows += 1
                str_q = Dgw_d.Rows(I).Cells(0).Value : str_d = Dgw_d.Rows(I).Cells(1).Value : str_h = Dgw_d.Rows(I).Cells(2).Value
                If Nrows > Nums - J Then Dgw_v.Rows.Add(str_q, str_d, str_h)
            End If
        Next
        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable : Dgw_v.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub
    ' 窗体载入: 开奖数据与主窗体同表 (当前行各自独立), 建立目录, 显示红球开奖
    Private Sub Fm_data_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Bound before the tree is built, because selecting the first leaf immediately renders a
        ' view that reads Dgw_d.
        Dgw_d.DataSource = Fm_start.ZalvizoDataSet.tb
        S_AddTVWiteam()
        ' Setting SelectedNode raises AfterSelect, which stores Nodestr and shows "红球开奖", the
        ' first entry of S_TvwZS; this fixed path depends on the layout built by S_AddTVWiteam.
        TVW.SelectedNode = TVW.Nodes(0).Nodes(0).Nodes(0)
    End Sub
    ' 更改统计期数: 重新打开当前项
    Private Sub Cmb_d_q_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmb_d_q.SelectedIndexChanged
        ' Re-renders the stored item with the new period count. Before any leaf has been chosen
        ' Nodestr is Nothing, which matches no item, so nothing happens.
        S_changcQ(Nodestr)
    End Sub
    ' 设置 dataGridView 最后一行: 列 c_s 至 c_e (0 为至最后一列) 着色; 有数据时依次填入 C_data(0), C_data(1) ...
    Private Sub S_setDgwData(ByVal Dgw As DataGridView, ByVal c_s As Integer, ByVal c_e As Integer, ByVal b_Color As Color, ByVal f_Color As Color, ByVal C_data() As Integer)
        ' Example: in a grid with 5 columns, c_s 2 and c_e 0 become cells 2 to 4, filled from
        ' C_data(0) to C_data(2). A supplied C_data needs at least c_e - c_s + 1 entries, while
        ' Nothing only recolors the cells.
        If c_e = 0 Then c_e = Dgw.ColumnCount - 1
        For i As Integer = c_s To c_e
            ' Always writes the current last row, so call it right after the row is added.
            If C_data IsNot Nothing Then Dgw.Rows(Dgw.RowCount - 1).Cells(i).Value = C_data(i - c_s)
            Dgw.Rows(Dgw.RowCount - 1).Cells(i).Style.BackColor = b_Color
            Dgw.Rows(Dgw.RowCount - 1).Cells(i).Style.ForeColor = f_Color
        Next
    End Sub
    '+++++++++++++++++++tvw-treeview++++++++++++++++++++
    Dim Nodestr As String
    ' 建立目录
    Private Sub S_AddTVWiteam()
        ' Clearing first keeps a rebuild from duplicating nodes.
        TVW.Nodes.Clear()
        ' The "----------" entries are separators; AfterSelect ignores them because they match a
        ' caption in Twstr.
        Dim S_TvwZS(47) As String '走势
        S_TvwZS(0) = "红球开奖" : S_TvwZS(1) = "----------" : S_TvwZS(2) = "红球遗漏" : S_TvwZS(3) = "对号遗漏" : S_TvwZS(4) = "----------" : S_TvwZS(5) = "出尾遗漏" : S_TvwZS(6) = "尾余遗漏"
        S_TvwZS(7) = "----------" : S_TvwZS(8) = "位号余数" : S_TvwZS(9) = "位尾余数" : S_TvwZS(10) = "----------" : S_TvwZS(11) = "常规个数" : S_TvwZS(12) = "特殊个数"
        S_TvwZS(13) = "----------" : S_TvwZS(14) = "冷热温号" : S_TvwZS(15) = "连号位置" : S_TvwZS(16) = "区间分布" : S_TvwZS(17) = "----------" : S_TvwZS(18) = "AC值" : S_TvwZS(19) = "边距"
        S_TvwZS(20) = "----------" : S_TvwZS(21) = "散度" : S_TvwZS(22) = "偏度" : S_TvwZS(23) = "跨度" : S_TvwZS(24) = "----------" : S_TvwZS(25) = "和值分组" : S_TvwZS(26) = "号码分段"
        S_TvwZS(27) = "----------" : S_TvwZS(28) = "间距合" : S_TvwZS(29) = "尾位积合" : S_TvwZS(30) = "----------" : S_TvwZS(31) = "开奖合" : S_TvwZS(32) = "1/6位合" : S_TvwZS(33) = "前3位合" : S_TvwZS(34) = "中4位合" : S_TvwZS(35) = "后3位合"
        S_TvwZS(36) = "----------" : S_TvwZS(37) = "1/6尾差" : S_TvwZS(38) = "3/4位差"
        S_TvwZS(39) = "----------" : S_TvwZS(40) = "向心指数" : S_TvwZS(41) = "对称指数" : S_TvwZS(42) = "聚合指数" : S_TvwZS(43) = "----------" : S_TvwZS(44) = "同位波动指数" : S_TvwZS(45) = "综合复杂指数" : S_TvwZS(46) = "----------"
        S_TvwZS(47) = "五行"
        Dim S_TvwTJ(49) As String '统计
        S_TvwTJ(0) = "常规" : S_TvwTJ(1) = "----------" : S_TvwTJ(2) = "两位和" : S_TvwTJ(3) = "三位和" : S_TvwTJ(4) = "四位和" : S_TvwTJ(5) = "五位和" : S_TvwTJ(6) = "----------"
        S_TvwTJ(7) = "两位合" : S_TvwTJ(8) = "三位合" : S_TvwTJ(9) = "四位合" : S_TvwTJ(10) = "五位合" : S_TvwTJ(11) = "----------" : S_TvwTJ(12) = "两位遗漏和" : S_TvwTJ(13) = "三位遗漏和"
        S_TvwTJ(14) = "四位遗漏和" : S_TvwTJ(15) = "五位遗漏和" : S_TvwTJ(16) = "----------" : S_TvwTJ(17) = "两位遗漏合" : S_TvwTJ(18) = "三位遗漏合" : S_TvwTJ(19) = "四位遗漏合" : S_TvwTJ(20) = "五位遗漏合"
        S_TvwTJ(21) = "----------" : S_TvwTJ(22) = "默认过滤" : S_TvwTJ(23) = "尾组重现" : S_TvwTJ(24) = "----------" : S_TvwTJ(25) = "对号个数" : S_TvwTJ(26) = "红球次数" : S_TvwTJ(27) = "红尾次数"
        S_TvwTJ(28) = "----------" : S_TvwTJ(29) = "红AC值" : S_TvwTJ(30) = "红散度" : S_TvwTJ(31) = "红偏度" : S_TvwTJ(32) = "红跨度" : S_TvwTJ(33) = "----------" : S_TvwTJ(34) = "红和值" : S_TvwTJ(35) = "红3/4位差"
        S_TvwTJ(36) = "----------" : S_TvwTJ(37) = "红球合" : S_TvwTJ(38) = "红1/6位合" : S_TvwTJ(39) = "红前3位合" : S_TvwTJ(40) = "红中4位合" : S_TvwTJ(41) = "红后3位合" : S_TvwTJ(42) = "----------"
        S_TvwTJ(43) = "五项重合" : S_TvwTJ(44) = "默认合" : S_TvwTJ(45) = "----------" : S_TvwTJ(46) = "常规个数重出" : S_TvwTJ(47) = "特殊个数重出" : S_TvwTJ(48) = "----------" : S_TvwTJ(49) = "自定号组"

        Dim S_TvwZs_H(6) As String
        S_TvwZs_H(0) = "蓝球开奖" : S_TvwZs_H(1) = "蓝球遗漏" : S_TvwZs_H(2) = "蓝尾遗漏" : S_TvwZs_H(3) = "----------" : S_TvwZs_H(4) = "蓝球形态" : S_TvwZs_H(5) = "蓝球分组" : S_TvwZs_H(6) = "蓝球五行"
        Dim S_TvwTj_H(2) As String
        S_TvwTj_H(0) = "蓝球次数" : S_TvwTj_H(1) = "蓝尾次数" : S_TvwTj_H(2) = "分组统计"
        Dim S_TvwYC(13) As String '预测
        S_TvwYC(0) = "红4胆(实验项)" : S_TvwYC(1) = "----------" : S_TvwYC(2) = "红球1-5项" : S_TvwYC(3) = "红球6-10项" : S_TvwYC(4) = "红球11-15项" : S_TvwYC(5) = "----------"
        S_TvwYC(6) = "红预测总容错" : S_TvwYC(7) = "蓝球预测项" : S_TvwYC(8) = "----------" : S_TvwYC(9) = "媒体测红" : S_TvwYC(10) = "媒体测蓝" : S_TvwYC(11) = "----------" : S_TvwYC(12) = "红球分类容错" : S_TvwYC(13) = "热出预测验证"

        ' Roots 0 and 1 each get a red and a blue subgroup, while root 2 holds its prediction
        ' items directly with no subgroup.
        TVW.Nodes.Add("走势") : TVW.Nodes.Add("统计") : TVW.Nodes.Add("预测")
        TVW.Nodes(0).Nodes.Add("红球走势图") : TVW.Nodes(0).Nodes.Add("蓝球走势图")
        TVW.Nodes(1).Nodes.Add("红球统计表") : TVW.Nodes(1).Nodes.Add("蓝球统计表")
        For I As Integer = 0 To S_TvwZS.Length - 1
            TVW.Nodes(0).Nodes(0).Nodes.Add(S_TvwZS(I))
        Next
        For I As Integer = 0 To S_TvwZs_H.Length - 1
            TVW.Nodes(0).Nodes(1).Nodes.Add(S_TvwZs_H(I))
        Next
        '-------------- 红球 蓝球--------------
        If Fm_main.Mprg = 0 Then
            For I As Integer = 0 To S_TvwTJ.Length - 3
                TVW.Nodes(1).Nodes(0).Nodes.Add(S_TvwTJ(I))
            Next
        Else
            For I As Integer = 0 To S_TvwTJ.Length - 1
                TVW.Nodes(1).Nodes(0).Nodes.Add(S_TvwTJ(I))
            Next
        End If

        For I As Integer = 0 To S_TvwTj_H.Length - 1
            TVW.Nodes(1).Nodes(1).Nodes.Add(S_TvwTj_H(I))
        Next
        '-------------- 预测--------------
        If Fm_main.Mprg = 0 Then
            For I As Integer = 0 To S_TvwYC.Length - 4
                TVW.Nodes(2).Nodes.Add(S_TvwYC(I))
            Next
        Else
            For I As Integer = 0 To S_TvwYC.Length - 1
                TVW.Nodes(2).Nodes.Add(S_TvwYC(I))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Turns a tree selection into a view change; group captions, separators and media items
    ''' without enough data leave the current view and Nodestr untouched.
    ''' </summary>
    Private Sub TVW_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW.AfterSelect
        Dim TWi As Integer
        Dim Twstr(10 - 1) As String
        ' Root and subgroup captions plus the separator text; a node with any of these texts is
        ' not a view.
        Twstr(0) = "走势" : Twstr(1) = "统计" : Twstr(2) = "预测" : Twstr(3) = "红球走势图" : Twstr(4) = "红球统计表" : Twstr(5) = "蓝球走势图" : Twstr(6) = "蓝球统计表" : Twstr(7) = "红球预测" : Twstr(8) = "蓝球预测" : Twstr(9) = "----------"
        Dim str As String = e.Node.Text
        ' Checked before the caption test. With fewer than 8 entries in Fm_main.C_Med_Y the
        ' message is shown and the method returns early.
        If (str = "媒体测红" Or str = "媒体测蓝") AndAlso Fm_main.C_Med_Y.Count < 8 Then
            KFun.S_Msg_mediadata() : Exit Sub
        End If
        For TWi = 0 To Twstr.Length - 1
            If str = Twstr(TWi) Then Exit Sub
        Next
        ' Nodestr is set before S_changcQ runs so that a later period change re-opens this item.
        Nodestr = e.Node.Text : S_changcQ(Nodestr) : lb_wn_data.Text = "当前:" + Nodestr
    End Sub
    ' 正式界面内更项
    Private Sub S_changcQ(ByVal str As String)
        ' Each If block tests different literal texts, so at most one builder runs per call, and
        ' unmatched text does nothing. The texts must match the tree labels exactly, apart from
        ' case.
        If str = "红球开奖" Then S_zs_jb()
        If str = "红球遗漏" Then
            S_zs_yl()
        ElseIf str = "对号遗漏" Then
            S_zs_fixedYl()
        End If
        ' The builder for this item depends on Fm_main.Mprg.
        If str = "出尾遗漏" Then
            If Fm_main.Mprg = 0 Then
                S_zs_weiyilou()
            Else
                S_zs_weiyilou_me()
            End If
        ElseIf str = "尾余遗漏" Then
            S_zs_weiyilou_me_yushu()
        End If
        If str = "位号余数" Then
            S_zs_wei012yl()
        ElseIf str = "位尾余数" Then
            S_zs_w012yl()
        End If
        If str = "常规个数" Then
            S_zs_numsA()
        ElseIf str = "特殊个数" Then
            S_zs_numsB()
        End If

        If str = "冷热温号" Then
            S_zs_CWH()
        ElseIf str = "连号位置" Then
            S_zs_linkseat()
        ElseIf str = "区间分布" Then
            S_zs_interval()
        End If
        If str = "AC值" Then
            S_zs_ac()
        ElseIf str = "边距" Then
            S_zs_bju()
        End If
        If str = "散度" Then
            S_zs_scatter()
        ElseIf str = "偏度" Then
            S_zs_slant()
        ElseIf str = "跨度" Then
            S_zs_kuadu()
        End If

        If str = "和值分组" Then
            S_zs_heFenzu()
        ElseIf str = "号码分段" Then
            S_zs_haoDuan()
        End If
        ' S_zs_allhe takes one index per item: 0 开奖合, 1 1/6位合, 2 前3位合, 3 中4位合, 4 后3位合, 5 尾位积合, 6
        ' 间距合 and 7 1/6尾差.
        If str = "间距合" Then
            S_zs_allhe(6)
        ElseIf str = "尾位积合" Then
            S_zs_allhe(5)
        End If
        If str = "开奖合" Then
            S_zs_allhe(0)
        ElseIf str = "1/6位合" Then
            S_zs_allhe(1)
        ElseIf str = "前3位合" Then
            S_zs_allhe(2)
        ElseIf str = "中4位合" Then
            S_zs_allhe(3)
        ElseIf str = "后3位合" Then
            S_zs_allhe(4)
        End If

        If str = "1/6尾差" Then
            S_zs_allhe(7)
        ElseIf str = "3/4位差" Then
            S_zs_34ca()
        End If

        ' The indexes 0 to 4 follow the order of these items in the tree.
        If str = "向心指数" Then
            S_zs_ToHeart(0)
        ElseIf str = "对称指数" Then
            S_zs_ToHeart(1)
        ElseIf str = "聚合指数" Then
            S_zs_ToHeart(2)
        ElseIf str = "同位波动指数" Then
            S_zs_ToHeart(3)
        ElseIf str = "综合复杂指数" Then
            S_zs_ToHeart(4)
        End If

        If str = "五行" Then S_zs_wx()

        ' 统计区域
        If str = "常规" Then S_tj_offen()

        '   红球合数项--------------
        If str = "两位和" Then
            S_TJ_weiHe(2, 0)
        ElseIf str = "三位和" Then
            S_TJ_weiHe(3, 0)
        ElseIf str = "四位和" Then
            S_TJ_weiHe(4, 0)
        ElseIf str = "五位和" Then
            S_TJ_weiHe(5, 0)
        End If

        If str = "两位合" Then
            S_TJ_weiHe(2, 1)
        ElseIf str = "三位合" Then
            S_TJ_weiHe(3, 1)
        ElseIf str = "四位合" Then
            S_TJ_weiHe(4, 1)
        ElseIf str = "五位合" Then
            S_TJ_weiHe(5, 1)
        End If

        If str = "两位遗漏和" Then
            S_TJ_weiylHe(2, 0)
        ElseIf str = "三位遗漏和" Then
            S_TJ_weiylHe(3, 0)
        ElseIf str = "四位遗漏和" Then
            S_TJ_weiylHe(4, 0)
        ElseIf str = "五位遗漏和" Then
            S_TJ_weiylHe(5, 0)
        End If

        If str = "两位遗漏合" Then
            S_TJ_weiylHe(2, 1)
        ElseIf str = "三位遗漏合" Then
            S_TJ_weiylHe(3, 1)
        ElseIf str = "四位遗漏合" Then
            S_TJ_weiylHe(4, 1)
        ElseIf str = "五位遗漏合" Then
            S_TJ_weiylHe(5, 1)
        End If
        '   默认过滤项
        If str = "默认过滤" Then
            S_TJ_DefaultFilter()
        ElseIf str = "尾组重现" Then
            S_TJ_hiscwei()
        ElseIf str = "自定号组" Then
            S_TJ_NunZu()
        End If
        If str = "对号个数" Then
            S_TJ_FixdNumZu()
        ElseIf str = "红球次数" Then
            S_tj_nc()
        ElseIf str = "红尾次数" Then
            S_tj_ncw()
        End If

        If str = "红AC值" Then
            S_TJ_AC()
        ElseIf str = "红散度" Then
            S_TJ_Scatter()
        ElseIf str = "红偏度" Then
            S_TJ_Slant()
        ElseIf str = "红跨度" Then
            S_TJ_kuadu()
        End If

        If str = "红和值" Then
            S_TJ_he()
        ElseIf str = "红3/4位差" Then
            S_TJ_24ca()
        End If

        If str = "红球合" Then
            S_TJ_warhe()
        ElseIf str = "红1/6位合" Then
            S_TJ_15hew()
        ElseIf str = "红前3位合" Then
            S_TJ_123hew()
        ElseIf str = "红中4位合" Then
            S_TJ_234hew()
        ElseIf str = "红后3位合" Then
            S_TJ_345hew()
        End If

        If str = "五项重合" Then
            S_TJ_fiveHe()
        ElseIf str = "默认合" Then
            S_TJ_SixteenHe()
        End If

        If str = "常规个数重出" Then
            S_TJ_cguiNum()
        ElseIf str = "特殊个数重出" Then
            S_TJ_tsuNum()
        End If
        ' 蓝球
        If str = "蓝球开奖" Then
            S_zs_jb_h()
        ElseIf str = "蓝球遗漏" Then
            S_zs_yl_h()
        ElseIf str = "蓝尾遗漏" Then
            S_zs_weiyl_h()
        ElseIf str = "蓝球形态" Then
            S_zs_xt_h()
        ElseIf str = "蓝球分组" Then
            S_zs_fenzuYl()
        End If

        If str = "蓝球五行" Then S_zs_wx_h()

        If str = "蓝球次数" Then
            S_zs_nc_h()
        ElseIf str = "蓝尾次数" Then
            S_zs_ncw_h()
        ElseIf str = "分组统计" Then
            S_TJ_fzu_h()
        End If
        '  预测 预测区域中有红蓝球的项目
        If str = "红4胆(实验项)" Then S_YC_TestDan()
        If str = "红球1-5项" Then
            S_YC_N1a5()
        ElseIf str = "红球6-10项" Then
            S_YC_N6a10()
        ElseIf str = "红球11-15项" Then
            S_YC_N11a15()
        ElseIf str = "红预测总容错" Then
            S_JH_RC()
        ElseIf str = "蓝球预测项" Then
            S_YC_Nblue()
        End If

        ' Reached only after AfterSelect has confirmed at least 8 media records.
        If str = "媒体测红" Then
            S_YC_media_red()
        ElseIf str = "媒体测蓝" Then
            S_YC_media_blue()
        End If
        If str = "红球分类容错" Then
            S_JH_KindRC()
        ElseIf str = "热出预测验证" Then
            S_YC_TestHot()
        End If
    End Sub

End Class
