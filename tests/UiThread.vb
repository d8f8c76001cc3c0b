Imports System.Threading
Imports zalvizo.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one thread of their own, as the program does: its default form
''' instances belong to the thread that made them. Message boxes are closed as they open, and their
''' captions and texts are kept in Shown.
''' </summary>
Public Module UiThread
    Private ReadOnly Jobs As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private Worker As Thread
    Private Closer As System.Windows.Forms.Timer
    Public ReadOnly Shown As New List(Of String)

    Public Sub Run(ByVal job As Action)
        SyncLock Jobs
            If Worker Is Nothing Then
                Worker = New Thread(AddressOf RunJobs) With {.IsBackground = True}
                Worker.SetApartmentState(ApartmentState.STA)
                Worker.Start()
                AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf CloseAtEnd
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim
            Jobs.Add(Sub()
                         Try
                             job()
                         Catch ex As Exception
                             err = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    Private Sub RunJobs()
        Closer = New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Closer.Tick, AddressOf CloseBoxes
        Closer.Start()
        For Each job In Jobs.GetConsumingEnumerable()
            job()
        Next
    End Sub

    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim t = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                SyncLock Shown
                    Shown.Add(f.Text & ":" & If(t Is Nothing, "", CStr(t.GetValue(f))))
                End SyncLock
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Lets the forms work for the given time.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim till = DateTime.Now.AddMilliseconds(ms)
        Do While DateTime.Now < till
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Disposes every form of the program, shown or not, so that the next start makes new ones.</summary>
    Private Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' forms made but never shown (e.g. fm_zhregs, read by the revocation check) start anew too
        For Each fi In MyProject.Forms.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim f = TryCast(fi.GetValue(MyProject.Forms), Form)
            If f IsNot Nothing Then f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Disposes the forms left at the end on their own thread: under Mono the finalizers of their
    ''' painted progress bars fail when the test domain unloads.
    ''' </summary>
    Private Sub CloseAtEnd(ByVal sender As Object, ByVal e As EventArgs)
        Using done As New ManualResetEventSlim
            Jobs.Add(Sub()
                         Try
                             CloseAll()
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait(5000)
        End Using
    End Sub

    ''' <summary>Starts the program as it starts itself: the splash, then the main window.</summary>
    Public Sub StartProgram(Optional ByVal before As Action = Nothing)
        CloseAll()
        If before IsNot Nothing Then before()
        SyncLock Shown
            Shown.Clear()
        End SyncLock
        Dim start = MyProject.Forms.Fm_start
        start.Show()
        Dim till = DateTime.Now.AddSeconds(30)
        Do Until (MyProject.Forms.Fm_main.Visible AndAlso MyProject.Forms.Fm_main.Dgw_d.RowCount > 0) OrElse DateTime.Now > till OrElse start.IsDisposed
            Pump(50)
        Loop
        Pump(100)
    End Sub

    ''' <summary>Whether a message box holding this text was shown since the program started.</summary>
    Public Function Said(ByVal part As String) As Boolean
        SyncLock Shown
            Return Shown.Exists(Function(s) s.Contains(part))
        End SyncLock
    End Function

    ''' <summary>Starts the program with this Mprg and opens the analysis window from the main window's button.</summary>
    Public Function OpenData(Optional ByVal mprg As Integer = 0) As zalvizo.Fm_data
        StartProgram()
        MyProject.Forms.Fm_main.Mprg = mprg
        MyProject.Forms.Fm_main.Tsb_data.PerformClick()
        Pump(100)
        Return MyProject.Forms.Fm_data
    End Function

    ''' <summary>The first tree node with this text, searched depth first, or Nothing.</summary>
    Public Function FindNode(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim c = FindNode(n.Nodes, text)
            If c IsNot Nothing Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>Selects the tree node with this text as a user does, so TVW_AfterSelect runs, and returns f.Dgw_v.</summary>
    Public Function View(ByVal f As zalvizo.Fm_data, ByVal text As String) As DataGridView
        Dim n = FindNode(f.TVW.Nodes, text)
        Assert.NotNull(n)
        f.TVW.SelectedNode = n
        Return f.Dgw_v
    End Function

    ''' <summary>View, asserting that the window opened it: its label reads "当前:" and the text.</summary>
    Public Function OpenView(ByVal f As zalvizo.Fm_data, ByVal text As String) As DataGridView
        Dim g = View(f, text)
        Assert.Equal("当前:" & text, f.lb_wn_data.Text)
        Return g
    End Function

    ''' <summary>The first row whose cell 0 reads period exactly (not trimmed), or Nothing.</summary>
    Public Function RowOf(ByVal g As DataGridView, ByVal period As String) As DataGridViewRow
        For Each r As DataGridViewRow In g.Rows
            If CStr(r.Cells(0).Value) = period Then Return r
        Next
        Return Nothing
    End Function
End Module
