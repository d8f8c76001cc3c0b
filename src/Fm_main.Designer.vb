<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Tsb_imp = New System.Windows.Forms.ToolStripButton()
        Me.Tsb_add = New System.Windows.Forms.ToolStripButton()
        Me.Tsb_save = New System.Windows.Forms.ToolStripButton()
        Me.Tsb_reg = New System.Windows.Forms.ToolStripButton()
        Me.Tsb_about = New System.Windows.Forms.ToolStripButton()
        Me.Tsb_data = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lb_wning = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Bar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Lb_r = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Cmb_q = New System.Windows.Forms.ComboBox()
        Me.Btn_award = New System.Windows.Forms.Button()
        Me.Btn_fasthq = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Dgw_d = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgw = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tsb_imp, Me.Tsb_add, Me.Tsb_save, Me.Tsb_reg, Me.Tsb_about, Me.Tsb_data})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(560, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'Tsb_imp
        '
        Me.Tsb_imp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tsb_imp.Name = "Tsb_imp"
        Me.Tsb_imp.Text = "导入投注"
        '
        'Tsb_add
        '
        Me.Tsb_add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tsb_add.Name = "Tsb_add"
        Me.Tsb_add.Text = "添加开奖"
        '
        'Tsb_save
        '
        Me.Tsb_save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tsb_save.Name = "Tsb_save"
        Me.Tsb_save.Text = "保存数据"
        '
        'Tsb_reg
        '
        Me.Tsb_reg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tsb_reg.Name = "Tsb_reg"
        Me.Tsb_reg.Text = "注册"
        '
        'Tsb_about
        '
        Me.Tsb_about.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tsb_about.Name = "Tsb_about"
        Me.Tsb_about.Text = "关于"
        '
        'Tsb_data
        '
        Me.Tsb_data.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tsb_data.Name = "Tsb_data"
        Me.Tsb_data.Text = "数据分析"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_wning, Me.Bar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 418)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(560, 22)
        Me.StatusStrip1.TabIndex = 3
        '
        'lb_wning
        '
        Me.lb_wning.Name = "lb_wning"
        Me.lb_wning.Size = New System.Drawing.Size(300, 17)
        Me.lb_wning.Text = "就绪..."
        '
        'Bar1
        '
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(150, 16)
        Me.Bar1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Lb_r)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Cmb_q)
        Me.Panel2.Controls.Add(Me.Btn_award)
        Me.Panel2.Controls.Add(Me.Btn_fasthq)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(560, 36)
        Me.Panel2.TabIndex = 1
        '
        'Lb_r
        '
        Me.Lb_r.AutoSize = True
        Me.Lb_r.Location = New System.Drawing.Point(8, 12)
        Me.Lb_r.Name = "Lb_r"
        Me.Lb_r.Text = "试用版"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(90, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "当前期号:"
        '
        'Cmb_q
        '
        Me.Cmb_q.Location = New System.Drawing.Point(160, 8)
        Me.Cmb_q.Name = "Cmb_q"
        Me.Cmb_q.Size = New System.Drawing.Size(100, 20)
        Me.Cmb_q.TabIndex = 0
        '
        'Btn_award
        '
        Me.Btn_award.Location = New System.Drawing.Point(280, 6)
        Me.Btn_award.Name = "Btn_award"
        Me.Btn_award.Size = New System.Drawing.Size(120, 24)
        Me.Btn_award.TabIndex = 1
        Me.Btn_award.Text = "中奖查询"
        '
        'Btn_fasthq
        '
        Me.Btn_fasthq.Location = New System.Drawing.Point(410, 6)
        Me.Btn_fasthq.Name = "Btn_fasthq"
        Me.Btn_fasthq.Size = New System.Drawing.Size(120, 24)
        Me.Btn_fasthq.TabIndex = 2
        Me.Btn_fasthq.Text = "红/蓝合并"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Dgw_d)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "开奖数据"
        '
        'Dgw_d
        '
        Me.Dgw_d.AllowUserToAddRows = False
        Me.Dgw_d.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Dgw_d.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgw_d.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgw_d.Name = "Dgw_d"
        Me.Dgw_d.RowHeadersWidth = 24
        Me.Dgw_d.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgw)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "投注结果"
        '
        'dgw
        '
        Me.dgw.AllowUserToAddRows = False
        Me.dgw.AllowUserToDeleteRows = False
        Me.dgw.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgw.Name = "dgw"
        Me.dgw.ReadOnly = True
        Me.dgw.RowHeadersVisible = False
        Me.dgw.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "序号"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.HeaderText = "投注号码"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 240
        '
        'Fm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 440)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "Fm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Tsb_imp As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsb_add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsb_save As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsb_reg As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsb_about As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsb_data As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lb_wning As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Bar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Lb_r As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cmb_q As System.Windows.Forms.ComboBox
    Friend WithEvents Btn_award As System.Windows.Forms.Button
    Friend WithEvents Btn_fasthq As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Dgw_d As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgw As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
