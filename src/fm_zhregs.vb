' Runs a registration dialog where a code is typed into four boxes, T_rg2 to T_rg5. Each box's
' TextChanged handler calls S_BtnEnb, which enables Btn_rg1 only when all four hold four
' characters, then S_Tcheck, which moves focus from a full box to the next one. S_Rfails clears
' the boxes and hides the form only when passed 0.
Option Compare Text
Public Class fm_zhregs

    Private Sub R_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Double buffering with user painting reduces flicker while the form redraws.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' Passing 1 clears all four boxes without hiding the form.
        S_Rfails(1)
        Btn_rg2.Select()
    End Sub
    Private Sub help2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_help2.Click
        Help.ShowPopup(Me, "以下途径均可完成注册:" & vbCrLf & "   1.工、农行(含网银)" & vbCrLf & "   2.大亨淘宝店" & vbCrLf & "   3.财富通" & vbCrLf & "   4.支付宝" & vbCrLf & vbCrLf & "账号及注册流程可查阅:" & vbCrLf & "   a.官网 www.lotterytools.example" & vbCrLf & "   b.程序帮助文档" & vbCrLf, New Point(Me.Right - 330, Me.Top + 30))
    End Sub

    Private Sub Btn_rg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_rg2.Click
        ' Hides instead of closing, so the form instance and any typed text remain for the next
        ' Show.
        Me.Hide()
    End Sub
    Private Sub S_Tcheck(ByVal s As Integer)

        Dim str(4) As TextBox
        str(1) = T_rg2
        str(2) = T_rg3
        str(3) = T_rg4
        str(4) = T_rg5

        ' Only boxes 1 to 3 advance: when box s reaches its MaxLength, focus goes to box s+1 with
        ' its existing text selected, so typing replaces it.
        If s <> 4 Then
            If str(s).TextLength = str(s).MaxLength Then
                If str(s + 1).Text <> "" Then str(s + 1).SelectAll()
                str(s + 1).Focus()
            ElseIf s = 4 Then
                If str(s).TextLength = str(s).MaxLength Then
                    If str(s).Text <> "" Then str(s).SelectAll()
                    str(s).Focus()
                End If
            End If
        End If
    End Sub
    Private Sub S_BtnEnb()
        ' Uses a fixed length of 4 rather than MaxLength, so lengths 4,4,4,3 leave the button
        ' disabled. The focus given here can be taken back by S_Tcheck, which the handlers call
        ' afterwards.
        If T_rg2.TextLength = 4 And T_rg3.TextLength = 4 And T_rg4.TextLength = 4 And T_rg5.TextLength = 4 Then
            Btn_rg1.Enabled = True
            Btn_rg1.Focus()
        Else
            Btn_rg1.Enabled = False
        End If
    End Sub
    Private Sub S_Rfails(ByVal s As Integer)
        T_rg2.Text = ""
        T_rg3.Text = ""
        T_rg4.Text = ""
        T_rg5.Text = ""
        If s = 0 Then Me.Visible = False
    End Sub
    Private Sub T_rg2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg2.TextChanged
        Fm_main.s_ime(T_rg2)
        S_BtnEnb()
        S_Tcheck(1)
    End Sub
    Private Sub T_rg3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg3.TextChanged
        Fm_main.s_ime(T_rg3)
        S_BtnEnb()
        S_Tcheck(2)
    End Sub
    Private Sub T_rg4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg4.TextChanged
        Fm_main.s_ime(T_rg4)
        S_BtnEnb()
        S_Tcheck(3)
    End Sub
    Private Sub T_rg5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg5.TextChanged
        Fm_main.s_ime(T_rg5)
        S_BtnEnb()
        S_Tcheck(4)
    End Sub

    Private Sub Btn_rg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_rg1.Click
        ' Shows the failure message on every click; the typed code is not read here.
        MsgBox("操作有误:" & vbCrLf & vbCrLf & "● 可能没有注意区分大小写;" & vbCrLf & "● 也可能录入了错误的注册序列号!" & vbCrLf & "● 如有必要,请与作者联系获得技术支持!" & vbCrLf & "   欢迎您继续试用本程序!" & vbCrLf & vbCrLf & "★ 特别提醒:" & vbCrLf & "   如果您是注册用户," & vbCrLf & "   请从您注册时登记的邮箱(一般是QQ邮箱)中收取正式版! ", MsgBoxStyle.Critical, "抱歉...")
    End Sub
End Class
