Option Compare Text

'号码字符串的常用函数: 号码为两位数字, 以一个空格分隔 (如 "01 05 12 20 28 33")。
Public Class KFUN

    ''' <summary>信息提示框</summary>
    Public Sub S_MsgA(ByVal s As String)
        MsgBox(s, MsgBoxStyle.Information, "提示...")
    End Sub

End Class
