<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_data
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

    '控件 TVW, Dgw_v, Dgw_d, Cmb_d_q, lb_wn_data (Fm_data.vb) 与 Bar (Fm_data.RedGaps.vb) 在别处声明, 在此创建
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TVW = New System.Windows.Forms.TreeView()
        Me.Dgw_v = New System.Windows.Forms.DataGridView()
        Me.Dgw_d = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Cmb_d_q = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lb_wn_data = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Bar = New System.Windows.Forms.ToolStripProgressBar()
        CType(Me.Dgw_v, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TVW
        '
        Me.TVW.Dock = System.Windows.Forms.DockStyle.Left
        Me.TVW.HideSelection = False
        Me.TVW.Location = New System.Drawing.Point(0, 30)
        Me.TVW.Name = "TVW"
        Me.TVW.Size = New System.Drawing.Size(170, 508)
        Me.TVW.TabIndex = 1
        '
        'Dgw_v
        '
        Me.Dgw_v.AllowUserToAddRows = False
        Me.Dgw_v.AllowUserToDeleteRows = False
        Me.Dgw_v.AllowUserToResizeRows = False
        Me.Dgw_v.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgw_v.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Dgw_v.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgw_v.Location = New System.Drawing.Point(170, 30)
        Me.Dgw_v.Name = "Dgw_v"
        Me.Dgw_v.ReadOnly = True
        Me.Dgw_v.RowHeadersVisible = False
        Me.Dgw_v.Size = New System.Drawing.Size(730, 508)
        Me.Dgw_v.TabIndex = 2
        '
        'Dgw_d: 开奖数据 (期号, 红球, 蓝球), 与 Fm_main.Dgw_d 同一数据表, 不共用当前行, 不显示
        '
        Me.Dgw_d.AllowUserToAddRows = False
        Me.Dgw_d.AllowUserToDeleteRows = False
        Me.Dgw_d.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgw_d.Location = New System.Drawing.Point(0, 0)
        Me.Dgw_d.Name = "Dgw_d"
        Me.Dgw_d.ReadOnly = True
        Me.Dgw_d.Size = New System.Drawing.Size(10, 10)
        Me.Dgw_d.TabIndex = 4
        Me.Dgw_d.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Cmb_d_q)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 30)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.Text = "统计期数:"
        '
        'Cmb_d_q: "-----" 为 50 期, "全部" 为所有已开奖期
        '
        Me.Cmb_d_q.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_d_q.Items.AddRange(New Object() {"-----", "10期", "20期", "30期", "50期", "100期", "200期", "500期", "全部"})
        Me.Cmb_d_q.Location = New System.Drawing.Point(70, 4)
        Me.Cmb_d_q.Name = "Cmb_d_q"
        Me.Cmb_d_q.Size = New System.Drawing.Size(90, 20)
        Me.Cmb_d_q.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_wn_data, Me.Bar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 538)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(900, 22)
        Me.StatusStrip1.TabIndex = 3
        '
        'lb_wn_data
        '
        Me.lb_wn_data.Name = "lb_wn_data"
        Me.lb_wn_data.Size = New System.Drawing.Size(300, 17)
        Me.lb_wn_data.Text = "就绪..."
        '
        'Bar
        '
        Me.Bar.Name = "Bar"
        Me.Bar.Size = New System.Drawing.Size(150, 16)
        Me.Bar.Visible = False
        '
        'Fm_data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.Dgw_v)
        Me.Controls.Add(Me.TVW)
        Me.Controls.Add(Me.Dgw_d)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "Fm_data"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据分析"
        CType(Me.Dgw_v, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
End Class
