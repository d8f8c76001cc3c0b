' Lets the user pick blue-ball numbers 01 to 16 and append them to the red-ball combinations held
' in Fm_main.TmpTB. Selection lives only in each button's BackColor: LightSkyBlue means chosen and
' WhiteSmoke means not, and the ball click handlers and the select-all toggle flip it. Btn_touzu
' picks a separator from the three mode radios and calls s_merger. s_merger collects the chosen
' ball texts, then either crosses every red row with every blue or gives each red row one blue in
' rotation, and finally has Fm_main recompute its results. Text comparisons such as the 全/清 checks
' are case-insensitive under Option Compare Text.
Option Compare Text

Public Class Fm_fasthq
    ''' <summary>
    ''' In the shown code KFun is used only to show warning messages through S_MsgA.
    ''' </summary>
    Dim KFun As New KFUN

    Private Sub Fm_fasthq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '蓝球按钮
        For i As Integer = 0 To F_tzbtn.length - 1
            F_tzbtn(i).BackColor = Color.WhiteSmoke
        Next i
        Btn_cln_alltzunum.Text = "全"
    End Sub
#Region "蓝球"
    ''' <summary>
    ''' Returns a fresh array on each call, in ball order 01 to 16, so index i is ball i+1.
    ''' </summary>
    Function F_tzbtn()
        Return New Button() {Btn_01, Btn_02, Btn_03, Btn_04, Btn_05, Btn_06, Btn_07, Btn_08, _
                             Btn_09, Btn_10, Btn_11, Btn_12, Btn_13, Btn_14, Btn_15, Btn_16}
    End Function
    Public Sub s_btn_ball(ByVal s As Button)
        ' Only these two colours toggle, so a button with any other BackColor stays as it is, and
        ' s_merger does not count it as chosen.
        If s.BackColor = Color.WhiteSmoke Then
            s.BackColor = Color.LightSkyBlue
        ElseIf s.BackColor = Color.LightSkyBlue Then
            s.BackColor = Color.WhiteSmoke
        End If
    End Sub
    Private Sub Btn_01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_01.Click
        s_btn_ball(Btn_01)
    End Sub
    Private Sub Btn_02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_02.Click
        s_btn_ball(Btn_02)
    End Sub
    Private Sub Btn_03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_03.Click
        s_btn_ball(Btn_03)
    End Sub
    Private Sub Btn_04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_04.Click
        s_btn_ball(Btn_04)
    End Sub
    Private Sub Btn_05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_05.Click
        s_btn_ball(Btn_05)
    End Sub
    Private Sub Btn_06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_06.Click
        s_btn_ball(Btn_06)
    End Sub
    Private Sub Btn_07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_07.Click
        s_btn_ball(Btn_07)
    End Sub
    Private Sub Btn_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_08.Click
        s_btn_ball(Btn_08)
    End Sub
    Private Sub Btn_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_09.Click
        s_btn_ball(Btn_09)
    End Sub
    Private Sub Btn_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_10.Click
        s_btn_ball(Btn_10)
    End Sub
    Private Sub Btn_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_11.Click
        s_btn_ball(Btn_11)
    End Sub
    Private Sub Btn_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_12.Click
        s_btn_ball(Btn_12)
    End Sub
    Private Sub Btn_13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_13.Click
        s_btn_ball(Btn_13)
    End Sub
    Private Sub Btn_14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_14.Click
        s_btn_ball(Btn_14)
    End Sub
    Private Sub Btn_15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_15.Click
        s_btn_ball(Btn_15)
    End Sub
    Private Sub Btn_16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_16.Click
        s_btn_ball(Btn_16)
    End Sub
    Private Sub Btn_cln_alltzunum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_cln_alltzunum.Click
        Dim i As Integer
        ' The button's own text holds its state: 全 selects all 16 balls and switches to 清, and 清
        ' clears them and switches back. Single ball clicks do not update this text, so it can
        ' differ from the actual selection.
        If Btn_cln_alltzunum.Text = "全" Then
            For i = 0 To F_tzbtn.length - 1
                F_tzbtn(i).BackColor = Color.LightSkyBlue
            Next i
            Btn_cln_alltzunum.Text = "清"
        ElseIf Btn_cln_alltzunum.Text = "清" Then
            For i = 0 To F_tzbtn.length - 1
                F_tzbtn(i).BackColor = Color.WhiteSmoke
            Next i
            Btn_cln_alltzunum.Text = "全"
        End If
    End Sub
#End Region
#Region "自动组合"
    ''' <summary>
    ''' s picks the separator between red and blue parts: 0 gives "+", 1 gives ",", and any other
    ''' value gives "-".
    ''' </summary>
    Public Sub s_merger(ByVal s As Integer)
        Dim i, j, x, y As Integer
        x = 0
        y = 0
        Dim stmp As String = ""
        Dim tmpstr() As String
        ' The first pass counts the chosen balls to size tmpstr. The second pass fills it in ball
        ' order, so tmpstr(0) is the lowest chosen number.
        For i = 0 To F_tzbtn.length - 1
            If F_tzbtn(i).BackColor = Color.LightSkyBlue Then
                x = x + 1
            End If
        Next i
        If x = 0 Then
            KFun.S_MsgA("必须至少选择1个蓝球号码!")
            Return
        End If
        ReDim tmpstr(x - 1)
        '在这里赋值(下标从0开始)
        For i = 0 To F_tzbtn.length - 1
            If F_tzbtn(i).BackColor = Color.LightSkyBlue Then
                y = y + 1
                tmpstr(y - 1) = F_tzbtn(i).text
            End If
        Next i
        ' snum keeps the chosen-ball count before y is reused as the mode code, where 1 means
        ' cross every row and 2 means rotate.
        Dim snum As Integer = y
        y = 0
        If Rad_all.Checked = True Then
            y = 1
        ElseIf Rad_blue.Checked = True Then
            y = 2
        ElseIf Rad_all.Checked = False And Rad_blue.Checked = False Then
            y = 0
        End If
        If y = 0 Then
            KFun.S_MsgA("请选择一种合并方式!")
            Return
        End If
        ' A first-row second cell longer than 17 characters is taken to mean blue numbers are
        ' already appended. OK runs Fm_main.S_delhou before merging. Cancel jumps to AA and leaves
        ' both forms untouched, with this form still open.
        If Fm_main.dgw.Rows(0).Cells(1).Value.ToString.Length > 17 Then
            If MsgBox("提醒:" & vbCrLf & vbCrLf & "   " & "红球投注结果中已经存在蓝球号码!" & _
                      vbCrLf & vbCrLf & "　  ● 先清除蓝球再合并,请点击‘确定’;" & _
                      vbCrLf & "　  ● 不想合并,请点击‘取消’!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + _
                      MsgBoxStyle.Question, "谨慎操作...") = MsgBoxResult.Ok Then
                Fm_main.S_delhou()
            Else
                GoTo AA '以下代码不再执行
            End If
        End If
        If Rad_all.Checked = True Then
            Fm_main.S_cln_TTB()
            Fm_main.Bar1.Visible = True
            Fm_main.Bar1.Value = 0
            ' The bar steps once per 100 rows produced. For example, 250 red rows with 2 blues
            ' make 500 rows, so Maximum is 5 + 1 = 6 and the bar ends at 5.
            Fm_main.Bar1.Maximum = CInt(Int(Fm_main.TmpTB.Rows.Count * snum / 100) + 1)
            Fm_main.Update()

            x = 0
            y = 0
            ' New strings go to TTB first because TmpTB is still being read. After the loops,
            ' TmpTB is cleared and refilled from TTB with 0 in each second column, and TTB is
            ' cleared again.
            For i = 0 To Fm_main.TmpTB.Rows.Count - 1
                For j = 0 To tmpstr.Length - 1
                    y = y + 1
                    'j表示蓝球循环 ,i表示红球循环
                    If s = 0 Then
                        stmp = Fm_main.TmpTB.Rows(i)(0) & "+" & tmpstr(j)
                    ElseIf s = 1 Then
                        stmp = Fm_main.TmpTB.Rows(i)(0) & "," & tmpstr(j)
                    Else
                        stmp = Fm_main.TmpTB.Rows(i)(0) & "-" & tmpstr(j)
                    End If
                    Fm_main.TTB.Rows.Add(stmp, 0)
                    If y Mod 100 = 0 Then '每完成100行进度条更新一次
                        x = x + 1
                        Fm_main.Bar1.Value = x
                    End If
                Next j
            Next i
            Fm_main.S_cln_TmpTB()
            For i = 0 To Fm_main.TTB.Rows.Count - 1
                Fm_main.TmpTB.Rows.Add(Fm_main.TTB.Rows(i)(0), 0)
            Next i
            Fm_main.S_cln_TTB()
            Fm_main.S_cal_result()
        ElseIf Rad_blue.Checked = True Then
            x = 0
            Fm_main.Update()
            ' (i - j) Mod n is zero for exactly one j per row, namely j = i Mod n, so this count
            ' equals the red row count.
            For i = 0 To Fm_main.TmpTB.Rows.Count - 1
                For j = 0 To tmpstr.Length - 1
                    If (i - j) Mod tmpstr.Length = 0 Then
                        x = x + 1
                    End If
                Next j
            Next i
            Fm_main.Bar1.Visible = True
            Fm_main.Bar1.Value = 0
            ' CInt rounds halves to even, so 250 rows give 3.5 and a Maximum of 4.
            Fm_main.Bar1.Maximum = CInt(x / 100 + 1)
            x = 0
            y = 0
            ' Rows are edited in place, with each red row getting the blues in rotation. With 3
            ' blues, rows 0 to 4 get tmpstr 0, 1, 2, 0, 1.
            For i = 0 To Fm_main.TmpTB.Rows.Count - 1
                For j = 0 To tmpstr.Length - 1
                    'j表示蓝球循环 ,i表示红球循环
                    If (i - j) Mod tmpstr.Length = 0 Then
                        y = y + 1
                        If s = 0 Then
                            Fm_main.TmpTB.Rows(i)(0) = Fm_main.TmpTB.Rows(i)(0) & "+" & tmpstr(j)
                        ElseIf s = 1 Then
                            Fm_main.TmpTB.Rows(i)(0) = Fm_main.TmpTB.Rows(i)(0) & "," & tmpstr(j)
                        Else
                            Fm_main.TmpTB.Rows(i)(0) = Fm_main.TmpTB.Rows(i)(0) & "-" & tmpstr(j)
                        End If
                        If y Mod 100 = 0 Then '每完成100行进度条更新一次
                            x = x + 1
                            Fm_main.Bar1.Value = x
                        End If
                    End If
                Next j
            Next i
            Fm_main.S_cal_result()
        End If
        ' Both modes reach this point; the form then closes and focus returns to Fm_main.
        Fm_main.Bar1.Visible = False
        Fm_main.Bar1.Value = 0
        Me.Close()
        Fm_main.Activate()
        Fm_main.Update()
        Fm_main.lb_wning.Text = "红/蓝合并完成..."
AA:
    End Sub
    Private Sub Btn_touzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_touzu.Click
        ' If none of the three separator radios is checked, the click does nothing.
        If Rad_m1.Checked Then
            s_merger(0)
        ElseIf Rad_m2.Checked Then
            s_merger(1)
        ElseIf Rad_m3.Checked Then
            s_merger(2)
        End If
    End Sub
#End Region
End Class
