Option Compare Text
Imports System.IO
Imports Microsoft.Win32
Imports System.Net
Imports System.Text.RegularExpressions

Public Class Fm_start
    Dim KFUN As New KFUN
    ''' <summary>
    ''' Counts TimerA ticks while the splash form is shown. It is checked before it is incremented,
    ''' so the hand-off happens on the 91st tick, when the count is 90.
    ''' </summary>
    Dim tmsA As Integer = 0
    ''' <summary>
    ''' Shown in the main form's title and compared numerically with the server's version in
    ''' S_upSoft.
    ''' </summary>
    Public Softversion As String = "8.95"
    ''' <summary>
    ''' The database is expected beside the executable. Form load ends the application if it is
    ''' absent.
    ''' </summary>
    Dim p2 As String = Application.StartupPath & "\zalvizo.mdb"

    Private Sub Fm_start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' The update check runs before the database file check. The title is set and the network
        ' request is made even when the program then exits.
        S_upSoft()
        If My.Computer.FileSystem.FileExists(p2) = False Then
            TimerA.Stop()
            MsgBox("程序的相关文件已损坏或不存在!" & vbNewLine & "请重新安装程序后再试,或与作者联系!", MsgBoxStyle.Critical, "抱歉...")
            Application.Exit()
            ' Application.Exit does not end this handler. Without Exit Sub, the Fill below would
            ' run against the missing database.
            Exit Sub
        End If
        Me.TbTableAdapter.Fill(Me.ZalvizoDataSet.tb)
        TimerA.Start()
    End Sub

    Private Sub TimerA_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerA.Tick

        If tmsA = 90 Then
            PictureBox1.Enabled = False
            TimerA.Stop()
            Me.Visible = False
            Fm_main.Visible = True
        End If
        tmsA = tmsA + 1
    End Sub
    ''' <summary>
    ''' The order matters. Validate commits the focused control's edit, EndEdit pushes pending
    ''' binding-source changes into the dataset, and only then does UpdateAll write the dataset
    ''' back.
    ''' </summary>
    Public Sub S_MdbUp()
        Me.Validate()
        Me.TbBindingSource.EndEdit()
        Me.TableAdapterManager.UpdateAll(Me.ZalvizoDataSet)
    End Sub
    ''检测升级
    Public Sub S_upSoft()
        fm_main.Text = "大亨双色球高级算号器" & Space(1) & "v" & Softversion

        '得到最新版本
        Dim a_str As String = "kssq"
        Dim ss = My.Settings.UpServer & "sfvsion.htm"
        ' This matches the token, one whitespace character and at least two more characters. s_g
        ' then strips everything from the first "<" to the end of the line.
        Dim s_sfv = a_str & "\s{1}.{2,}"       '匹配页面中需要的内容
        Dim s_g = "[<].{2,}"       '过滤页面中需要的内容
        Dim newsfvsion As String
        Dim re As Match = Nothing
        newsfvsion = ""
        Dim req As HttpWebResponse = Nothing
        Dim s As Stream = Nothing
        Dim sr As StreamReader = Nothing
        Try
            req = DirectCast(DirectCast(WebRequest.Create(ss), HttpWebRequest).GetResponse(), HttpWebResponse)
            If (req.StatusCode = HttpStatusCode.OK) Then
                s = req.GetResponseStream()
            End If
            sr = New StreamReader(s)
            ' The loop never exits early, so the last matching line of the page supplies the
            ' version.
            While sr.Peek >= 0
                re = Regex.Match(Trim(sr.ReadLine), s_sfv)
                If (re.Success) Then
                    newsfvsion = Regex.Replace(re.Value, s_g, "")
                End If
            End While
        Catch ex As Exception

        Finally
            If sr IsNot Nothing Then sr.Close()
            If req IsNot Nothing Then req.Close()
        End Try
        ' Mid is 1-based and IndexOf is 0-based, so +2 starts just after the first "v". For
        ' example, "kssq v9.01" has "v" at index 5, and Mid from position 7 gives "9.01".
        newsfvsion = Mid(newsfvsion, newsfvsion.IndexOf("v") + 2, newsfvsion.Length)
        If newsfvsion <> Nothing Then
            ' The comparison is numeric, not textual. A server value of "9.01" against "8.95"
            ' gives 0.06 > 0, so the notice is shown.
            If CSng(newsfvsion) - CSng(softversion) > 0 Then            '升级提示
                MsgBox("大亨提醒:" & Environment.NewLine & Environment.NewLine & _
                "    新版[v" & newsfvsion & "]已发布,请及时更新!" & Environment.NewLine & Environment.NewLine & _
                "    > 注册用户请从注册邮箱收取邮件;" & Environment.NewLine & _
                "    > 试用版可从官网直接下载。", MsgBoxStyle.Information, "新版可用...")
            End If
        End If
    End Sub
    ''在线检测注册失效
    Public Sub S_regSoft()
        Dim userid As String = fm_zhregs.T_rg1.Text
        Dim a_str As String = "kssq"
        Dim ss = My.Settings.UpServer & "regblack.htm"
        ' s_v is the subkey path relative to LocalMachine, used to create the key. s_lmv is the
        ' full path used by GetValue and SetValue.
        Dim s_v As String = "software\microsoft\windows\CurrentVersion\" & a_str & "\version"
        Dim s_lmv As String = "HKEY_LOCAL_MACHINE\software\microsoft\windows\CurrentVersion\" & a_str & "\version"
        Dim rgstr As String = ""
        ' This matches at least 15 digits, an "l", at least 2 digits and then a "<". s_sb matches
        ' a "k", non-digits and at least 8 digits before the "<". After stripping from "<", each
        ' match is trimmed and compared with userid.
        Dim s_s As String = "\b\d{15,}[l]\d{2,}[<].{2,}"       '匹配页面中需要的内容
        Dim s_sb As String = "\b[k]\D{1,}\d{8,}[<].{2,}"       '匹配页面中需要的内容
        Dim s_g = "[<].{2,}"       '过滤页面中需要的内容
        Dim req As HttpWebResponse = Nothing
        Dim s As Stream = Nothing
        Dim sr As StreamReader = Nothing
        Dim re As Match = Nothing
        Dim reb As Match = Nothing
        Dim suc As Integer = 0
        Try
            rgstr = My.Computer.Registry.GetValue(s_lmv, "novison", Nothing)           '设置全局
        Catch ex As Exception

        End Try
        ' A stored marker equal to the current id means this id was already revoked. The download
        ' is skipped and cleanup is reached with sr and req still Nothing.
        If rgstr = userid Then suc = 1 : GoTo 12
        Try
            req = DirectCast(DirectCast(WebRequest.Create(ss), HttpWebRequest).GetResponse(), HttpWebResponse)
            If (req.StatusCode = HttpStatusCode.OK) Then
                s = req.GetResponseStream()
            End If
            sr = New StreamReader(s)
            While sr.Peek >= 0
                Dim ss2 As String = Trim(sr.ReadLine)
                re = Regex.Match(ss2, s_s)
                reb = Regex.Match(ss2, s_sb)
                If re.Success = True Then
                    If Trim(Regex.Replace(re.Value, s_g, "")) = userid Then
                        suc = 1
                        Exit While
                    End If
                End If
                If reb.Success = True Then
                    If Trim(Regex.Replace(reb.Value, s_g, "")) = userid Then
                        suc = 1
                        Exit While
                    End If
                End If
            End While
        Catch ex As Exception

        End Try
12:     If sr IsNot Nothing Then sr.Close()
        If req IsNot Nothing Then req.Close()
        ' On a match, the main form's controls are disabled and the id is written under HKLM. The
        ' next call then matches the stored value without going online.
        If suc > 0 Then
            fm_main.Timer1.Stop()
            fm_main.TabControl1.Enabled = False
            fm_main.Panel2.Enabled = False
            fm_main.Dgw_d.Enabled = False
            fm_main.Btn_fasthq.Enabled = False
            fm_main.Btn_award.Enabled = False
            fm_main.ToolStrip1.Enabled = False
            My.Computer.Registry.LocalMachine.CreateSubKey(s_v)
            My.Computer.Registry.SetValue(s_lmv, "novison", userid)
            KFUN.S_MsgA("此机器的注册码已经注销," & vbNewLine & "如需注册,可与作者联系!")
        End If

    End Sub

End Class
