Option Strict On
Option Explicit On

Namespace My.Resources

    '程序的图片资源: My Project\Resources 下的 kStart.png、logo_ixlalin.png、issq.ico,
    '均为空白占位图,作为程序集嵌入资源载入。
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private Function F_Res(ByVal name As String) As Global.System.IO.Stream
            Return GetType(Resources).Assembly.GetManifestResourceStream(name)
        End Function

        Friend ReadOnly Property kStart() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(F_Res("kStart.png"))
            End Get
        End Property

        Friend ReadOnly Property logo_ixlalin() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(F_Res("logo_ixlalin.png"))
            End Get
        End Property

        Friend ReadOnly Property issq() As Global.System.Drawing.Icon
            Get
                Return New Global.System.Drawing.Icon(F_Res("issq.ico"))
            End Get
        End Property
    End Module
End Namespace
