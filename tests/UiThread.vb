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
                Worker = New Thread(AddressOf Loop_) With {.IsBackground = True}
                Worker.SetApartmentState(ApartmentState.STA)
                Worker.Start()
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

    Private Sub Loop_()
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

    ''' <summary>Starts the program as it starts itself: the splash, then the main window.</summary>
    Public Sub StartProgram(Optional ByVal before As Action = Nothing)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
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
End Module
