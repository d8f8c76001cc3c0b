<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_fasthq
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Rad_blue = New System.Windows.Forms.RadioButton()
        Me.Rad_all = New System.Windows.Forms.RadioButton()
        Me.Gbx_02 = New System.Windows.Forms.GroupBox()
        Me.Btn_11 = New System.Windows.Forms.Button()
        Me.Btn_03 = New System.Windows.Forms.Button()
        Me.Btn_cln_alltzunum = New System.Windows.Forms.Button()
        Me.Btn_12 = New System.Windows.Forms.Button()
        Me.Btn_01 = New System.Windows.Forms.Button()
        Me.Btn_02 = New System.Windows.Forms.Button()
        Me.Btn_05 = New System.Windows.Forms.Button()
        Me.Btn_04 = New System.Windows.Forms.Button()
        Me.Btn_06 = New System.Windows.Forms.Button()
        Me.Btn_09 = New System.Windows.Forms.Button()
        Me.Btn_16 = New System.Windows.Forms.Button()
        Me.Btn_15 = New System.Windows.Forms.Button()
        Me.Btn_14 = New System.Windows.Forms.Button()
        Me.Btn_13 = New System.Windows.Forms.Button()
        Me.Btn_10 = New System.Windows.Forms.Button()
        Me.Btn_08 = New System.Windows.Forms.Button()
        Me.Btn_07 = New System.Windows.Forms.Button()
        Me.Btn_touzu = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Rad_m3 = New System.Windows.Forms.RadioButton()
        Me.Rad_m2 = New System.Windows.Forms.RadioButton()
        Me.Rad_m1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.Gbx_02.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Rad_blue)
        Me.GroupBox1.Controls.Add(Me.Rad_all)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox1.Location = New System.Drawing.Point(12, 113)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(100, 86)
        Me.GroupBox1.TabIndex = 591
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "2、合并方式"
        '
        'Rad_blue
        '
        Me.Rad_blue.AutoSize = True
        Me.Rad_blue.Checked = True
        Me.Rad_blue.ForeColor = System.Drawing.Color.Black
        Me.Rad_blue.Location = New System.Drawing.Point(9, 27)
        Me.Rad_blue.Name = "Rad_blue"
        Me.Rad_blue.Size = New System.Drawing.Size(83, 16)
        Me.Rad_blue.TabIndex = 590
        Me.Rad_blue.TabStop = True
        Me.Rad_blue.Text = "仅蓝球循环"
        Me.Rad_blue.UseVisualStyleBackColor = True
        '
        'Rad_all
        '
        Me.Rad_all.AutoSize = True
        Me.Rad_all.ForeColor = System.Drawing.Color.Black
        Me.Rad_all.Location = New System.Drawing.Point(9, 55)
        Me.Rad_all.Name = "Rad_all"
        Me.Rad_all.Size = New System.Drawing.Size(83, 16)
        Me.Rad_all.TabIndex = 589
        Me.Rad_all.Text = "红蓝全循环"
        Me.Rad_all.UseVisualStyleBackColor = True
        '
        'Gbx_02
        '
        Me.Gbx_02.Controls.Add(Me.Btn_11)
        Me.Gbx_02.Controls.Add(Me.Btn_03)
        Me.Gbx_02.Controls.Add(Me.Btn_cln_alltzunum)
        Me.Gbx_02.Controls.Add(Me.Btn_12)
        Me.Gbx_02.Controls.Add(Me.Btn_01)
        Me.Gbx_02.Controls.Add(Me.Btn_02)
        Me.Gbx_02.Controls.Add(Me.Btn_05)
        Me.Gbx_02.Controls.Add(Me.Btn_04)
        Me.Gbx_02.Controls.Add(Me.Btn_06)
        Me.Gbx_02.Controls.Add(Me.Btn_09)
        Me.Gbx_02.Controls.Add(Me.Btn_16)
        Me.Gbx_02.Controls.Add(Me.Btn_15)
        Me.Gbx_02.Controls.Add(Me.Btn_14)
        Me.Gbx_02.Controls.Add(Me.Btn_13)
        Me.Gbx_02.Controls.Add(Me.Btn_10)
        Me.Gbx_02.Controls.Add(Me.Btn_08)
        Me.Gbx_02.Controls.Add(Me.Btn_07)
        Me.Gbx_02.ForeColor = System.Drawing.Color.Maroon
        Me.Gbx_02.Location = New System.Drawing.Point(12, 12)
        Me.Gbx_02.Name = "Gbx_02"
        Me.Gbx_02.Size = New System.Drawing.Size(290, 88)
        Me.Gbx_02.TabIndex = 590
        Me.Gbx_02.TabStop = False
        Me.Gbx_02.Text = "1、选择蓝球"
        '
        'Btn_11
        '
        Me.Btn_11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_11.ForeColor = System.Drawing.Color.Black
        Me.Btn_11.Location = New System.Drawing.Point(14, 49)
        Me.Btn_11.Name = "Btn_11"
        Me.Btn_11.Size = New System.Drawing.Size(25, 25)
        Me.Btn_11.TabIndex = 521
        Me.Btn_11.Text = "11"
        Me.Btn_11.UseVisualStyleBackColor = False
        '
        'Btn_03
        '
        Me.Btn_03.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_03.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_03.ForeColor = System.Drawing.Color.Black
        Me.Btn_03.Location = New System.Drawing.Point(74, 20)
        Me.Btn_03.Name = "Btn_03"
        Me.Btn_03.Size = New System.Drawing.Size(25, 25)
        Me.Btn_03.TabIndex = 513
        Me.Btn_03.Text = "03"
        Me.Btn_03.UseVisualStyleBackColor = False
        '
        'Btn_cln_alltzunum
        '
        Me.Btn_cln_alltzunum.FlatAppearance.BorderSize = 0
        Me.Btn_cln_alltzunum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_cln_alltzunum.ForeColor = System.Drawing.Color.Blue
        Me.Btn_cln_alltzunum.Location = New System.Drawing.Point(257, 36)
        Me.Btn_cln_alltzunum.Name = "Btn_cln_alltzunum"
        Me.Btn_cln_alltzunum.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Btn_cln_alltzunum.Size = New System.Drawing.Size(22, 23)
        Me.Btn_cln_alltzunum.TabIndex = 524
        Me.Btn_cln_alltzunum.Text = "全"
        Me.Btn_cln_alltzunum.UseVisualStyleBackColor = True
        '
        'Btn_12
        '
        Me.Btn_12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_12.ForeColor = System.Drawing.Color.Black
        Me.Btn_12.Location = New System.Drawing.Point(44, 49)
        Me.Btn_12.Name = "Btn_12"
        Me.Btn_12.Size = New System.Drawing.Size(25, 25)
        Me.Btn_12.TabIndex = 522
        Me.Btn_12.Text = "12"
        Me.Btn_12.UseVisualStyleBackColor = False
        '
        'Btn_01
        '
        Me.Btn_01.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_01.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_01.ForeColor = System.Drawing.Color.Black
        Me.Btn_01.Location = New System.Drawing.Point(14, 20)
        Me.Btn_01.Name = "Btn_01"
        Me.Btn_01.Size = New System.Drawing.Size(25, 25)
        Me.Btn_01.TabIndex = 511
        Me.Btn_01.Text = "01"
        Me.Btn_01.UseVisualStyleBackColor = False
        '
        'Btn_02
        '
        Me.Btn_02.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_02.ForeColor = System.Drawing.Color.Black
        Me.Btn_02.Location = New System.Drawing.Point(44, 20)
        Me.Btn_02.Name = "Btn_02"
        Me.Btn_02.Size = New System.Drawing.Size(25, 25)
        Me.Btn_02.TabIndex = 512
        Me.Btn_02.Text = "02"
        Me.Btn_02.UseVisualStyleBackColor = False
        '
        'Btn_05
        '
        Me.Btn_05.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_05.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_05.ForeColor = System.Drawing.Color.Black
        Me.Btn_05.Location = New System.Drawing.Point(134, 20)
        Me.Btn_05.Name = "Btn_05"
        Me.Btn_05.Size = New System.Drawing.Size(25, 25)
        Me.Btn_05.TabIndex = 515
        Me.Btn_05.Text = "05"
        Me.Btn_05.UseVisualStyleBackColor = False
        '
        'Btn_04
        '
        Me.Btn_04.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_04.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_04.ForeColor = System.Drawing.Color.Black
        Me.Btn_04.Location = New System.Drawing.Point(104, 20)
        Me.Btn_04.Name = "Btn_04"
        Me.Btn_04.Size = New System.Drawing.Size(25, 25)
        Me.Btn_04.TabIndex = 514
        Me.Btn_04.Text = "04"
        Me.Btn_04.UseVisualStyleBackColor = False
        '
        'Btn_06
        '
        Me.Btn_06.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_06.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_06.ForeColor = System.Drawing.Color.Black
        Me.Btn_06.Location = New System.Drawing.Point(164, 20)
        Me.Btn_06.Name = "Btn_06"
        Me.Btn_06.Size = New System.Drawing.Size(25, 25)
        Me.Btn_06.TabIndex = 516
        Me.Btn_06.Text = "06"
        Me.Btn_06.UseVisualStyleBackColor = False
        '
        'Btn_09
        '
        Me.Btn_09.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_09.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_09.ForeColor = System.Drawing.Color.Black
        Me.Btn_09.Location = New System.Drawing.Point(194, 49)
        Me.Btn_09.Name = "Btn_09"
        Me.Btn_09.Size = New System.Drawing.Size(25, 25)
        Me.Btn_09.TabIndex = 519
        Me.Btn_09.Text = "09"
        Me.Btn_09.UseVisualStyleBackColor = False
        '
        'Btn_16
        '
        Me.Btn_16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_16.ForeColor = System.Drawing.Color.Black
        Me.Btn_16.Location = New System.Drawing.Point(164, 49)
        Me.Btn_16.Name = "Btn_16"
        Me.Btn_16.Size = New System.Drawing.Size(25, 25)
        Me.Btn_16.TabIndex = 520
        Me.Btn_16.Text = "16"
        Me.Btn_16.UseVisualStyleBackColor = False
        '
        'Btn_15
        '
        Me.Btn_15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_15.ForeColor = System.Drawing.Color.Black
        Me.Btn_15.Location = New System.Drawing.Point(134, 49)
        Me.Btn_15.Name = "Btn_15"
        Me.Btn_15.Size = New System.Drawing.Size(25, 25)
        Me.Btn_15.TabIndex = 520
        Me.Btn_15.Text = "15"
        Me.Btn_15.UseVisualStyleBackColor = False
        '
        'Btn_14
        '
        Me.Btn_14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_14.ForeColor = System.Drawing.Color.Black
        Me.Btn_14.Location = New System.Drawing.Point(104, 49)
        Me.Btn_14.Name = "Btn_14"
        Me.Btn_14.Size = New System.Drawing.Size(25, 25)
        Me.Btn_14.TabIndex = 520
        Me.Btn_14.Text = "14"
        Me.Btn_14.UseVisualStyleBackColor = False
        '
        'Btn_13
        '
        Me.Btn_13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_13.ForeColor = System.Drawing.Color.Black
        Me.Btn_13.Location = New System.Drawing.Point(74, 49)
        Me.Btn_13.Name = "Btn_13"
        Me.Btn_13.Size = New System.Drawing.Size(25, 25)
        Me.Btn_13.TabIndex = 520
        Me.Btn_13.Text = "13"
        Me.Btn_13.UseVisualStyleBackColor = False
        '
        'Btn_10
        '
        Me.Btn_10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_10.ForeColor = System.Drawing.Color.Black
        Me.Btn_10.Location = New System.Drawing.Point(224, 49)
        Me.Btn_10.Name = "Btn_10"
        Me.Btn_10.Size = New System.Drawing.Size(25, 25)
        Me.Btn_10.TabIndex = 520
        Me.Btn_10.Text = "10"
        Me.Btn_10.UseVisualStyleBackColor = False
        '
        'Btn_08
        '
        Me.Btn_08.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_08.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_08.ForeColor = System.Drawing.Color.Black
        Me.Btn_08.Location = New System.Drawing.Point(224, 20)
        Me.Btn_08.Name = "Btn_08"
        Me.Btn_08.Size = New System.Drawing.Size(25, 25)
        Me.Btn_08.TabIndex = 518
        Me.Btn_08.Text = "08"
        Me.Btn_08.UseVisualStyleBackColor = False
        '
        'Btn_07
        '
        Me.Btn_07.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Btn_07.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_07.ForeColor = System.Drawing.Color.Black
        Me.Btn_07.Location = New System.Drawing.Point(194, 20)
        Me.Btn_07.Name = "Btn_07"
        Me.Btn_07.Size = New System.Drawing.Size(25, 25)
        Me.Btn_07.TabIndex = 517
        Me.Btn_07.Text = "07"
        Me.Btn_07.UseVisualStyleBackColor = False
        '
        'Btn_touzu
        '
        Me.Btn_touzu.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_touzu.ForeColor = System.Drawing.Color.Red
        Me.Btn_touzu.Location = New System.Drawing.Point(226, 142)
        Me.Btn_touzu.Name = "Btn_touzu"
        Me.Btn_touzu.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Btn_touzu.Size = New System.Drawing.Size(73, 40)
        Me.Btn_touzu.TabIndex = 589
        Me.Btn_touzu.Text = "红/蓝合并"
        Me.Btn_touzu.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Rad_m3)
        Me.GroupBox2.Controls.Add(Me.Rad_m2)
        Me.GroupBox2.Controls.Add(Me.Rad_m1)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(120, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(100, 86)
        Me.GroupBox2.TabIndex = 592
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "3、红蓝分隔符"
        '
        'Rad_m3
        '
        Me.Rad_m3.AutoSize = True
        Me.Rad_m3.ForeColor = System.Drawing.Color.Black
        Me.Rad_m3.Location = New System.Drawing.Point(36, 63)
        Me.Rad_m3.Name = "Rad_m3"
        Me.Rad_m3.Size = New System.Drawing.Size(29, 16)
        Me.Rad_m3.TabIndex = 643
        Me.Rad_m3.Text = "-"
        Me.Rad_m3.UseVisualStyleBackColor = True
        '
        'Rad_m2
        '
        Me.Rad_m2.AutoSize = True
        Me.Rad_m2.ForeColor = System.Drawing.Color.Black
        Me.Rad_m2.Location = New System.Drawing.Point(36, 41)
        Me.Rad_m2.Name = "Rad_m2"
        Me.Rad_m2.Size = New System.Drawing.Size(29, 16)
        Me.Rad_m2.TabIndex = 593
        Me.Rad_m2.Text = ","
        Me.Rad_m2.UseVisualStyleBackColor = True
        '
        'Rad_m1
        '
        Me.Rad_m1.AutoSize = True
        Me.Rad_m1.Checked = True
        Me.Rad_m1.ForeColor = System.Drawing.Color.Black
        Me.Rad_m1.Location = New System.Drawing.Point(36, 19)
        Me.Rad_m1.Name = "Rad_m1"
        Me.Rad_m1.Size = New System.Drawing.Size(29, 16)
        Me.Rad_m1.TabIndex = 593
        Me.Rad_m1.TabStop = True
        Me.Rad_m1.Text = "+"
        Me.Rad_m1.UseVisualStyleBackColor = True
        '
        'Fm_fasthq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 211)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Gbx_02)
        Me.Controls.Add(Me.Btn_touzu)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Fm_fasthq"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "快速添加蓝球..."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Gbx_02.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_blue As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_all As System.Windows.Forms.RadioButton
    Friend WithEvents Gbx_02 As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_11 As System.Windows.Forms.Button
    Friend WithEvents Btn_03 As System.Windows.Forms.Button
    Friend WithEvents Btn_cln_alltzunum As System.Windows.Forms.Button
    Friend WithEvents Btn_12 As System.Windows.Forms.Button
    Friend WithEvents Btn_01 As System.Windows.Forms.Button
    Friend WithEvents Btn_02 As System.Windows.Forms.Button
    Friend WithEvents Btn_05 As System.Windows.Forms.Button
    Friend WithEvents Btn_04 As System.Windows.Forms.Button
    Friend WithEvents Btn_06 As System.Windows.Forms.Button
    Friend WithEvents Btn_09 As System.Windows.Forms.Button
    Friend WithEvents Btn_10 As System.Windows.Forms.Button
    Friend WithEvents Btn_08 As System.Windows.Forms.Button
    Friend WithEvents Btn_07 As System.Windows.Forms.Button
    Friend WithEvents Btn_touzu As System.Windows.Forms.Button
    Friend WithEvents Btn_16 As System.Windows.Forms.Button
    Friend WithEvents Btn_15 As System.Windows.Forms.Button
    Friend WithEvents Btn_14 As System.Windows.Forms.Button
    Friend WithEvents Btn_13 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Rad_m2 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_m1 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_m3 As System.Windows.Forms.RadioButton
End Class
