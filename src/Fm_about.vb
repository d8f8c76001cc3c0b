' Fills the about box from the main form: its title supplies the product name and version, and one
' of its labels decides the registration text. Each link opens through the shell's default mail or
' web handler.
Option Compare Text
Public Class Fm_about

    Private Sub about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '防抖闪
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' Title "Foo 1.2.3" (length 9) gives the name "Foo" and the version "1.2.3"; a title under
        ' five characters makes Mid raise an error.
        Lb_softname.Text = Trim(Mid(Fm_main.Text, 1, Fm_main.Text.Length - 5))
        lb_vesion.Text = Trim(Mid(Fm_main.Text, Fm_main.Text.Length - 4, Fm_main.Text.Length))
        ' Registration shows as registered only when the main form's label holds exactly this
        ' caption.
        If Fm_main.Lb_r.Text = "近期开奖" Then
            Me.L_reg.Text = "授权状态:已注册."
        Else
            Me.L_reg.Text = "授权状态:未注册."
        End If

        ' Focus starts on the picture box rather than on a link.
        Me.Pbox_about.Select()
    End Sub

    Private Sub Link_email_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_email.LinkClicked
        Process.Start("mailto:service@ixlalin.example")
    End Sub

    Private Sub Link_web_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_web.LinkClicked
        Process.Start("http://www.ixlalin.example")
    End Sub

    Private Sub Link_taobao_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_taobao.LinkClicked
        Process.Start("http://shop.ixlalin.example/")
    End Sub
End Class
