Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs each test the way MCP.exe runs: on one thread with a Windows Forms message context, where
''' the default instance frmServer is shown, autoconfigures and starts the server. Mono's context
''' posts to the thread that first made one, so every test uses that same thread.
''' </summary>
Module Panel

    ''' <summary>Captions of the message boxes answered so far in this test.</summary>
    Public Boxes As New List(Of String)

    ''' <summary>The answer given to the next message boxes.</summary>
    Public Answer As DialogResult = DialogResult.OK

    Private ReadOnly Work As New BlockingCollection(Of Action)

    Private ReadOnly UiThread As Thread = StartUiThread()

    Public ReadOnly Property Form As Braretia.frmServer
        Get
            Return Braretia.My.MyProject.Forms.frmServer
        End Get
    End Property

    Private Function StartUiThread() As Thread
        Dim thread As New Thread(
            Sub()
                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                Dim answering As New Windows.Forms.Timer With {.Interval = 20}
                AddHandler answering.Tick, AddressOf AnswerBoxes
                answering.Start()
                For Each job In Work.GetConsumingEnumerable()
                    job()
                Next
            End Sub) With {.IsBackground = True}
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    ''' <summary>
    ''' Shows a new panel in a new working folder, after the optional setup there, runs the body,
    ''' then exits through Exit All so that the port is free for the next test.
    ''' </summary>
    Sub Run(body As Action, Optional before As Action = Nothing)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(
            Sub()
                Boxes.Clear()
                Dim shown = Form
                Try
                    Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
                    If before IsNot Nothing Then before()
                    shown.Show()
                    Student.WaitFor(Function() Boxes.Count > 0) ' the autoconfiguration box, then the server starts
                    ResetServer()
                    body()
                Catch ex As Exception
                    failure = ExceptionDispatchInfo.Capture(ex)
                Finally
                    Answer = DialogResult.OK
                    If Not shown.IsDisposed Then shown.btnExit.PerformClick()
                    Pump(100)
                    done.Set()
                End Try
            End Sub)
        done.Wait()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>Handles the window messages for a while, as the program's message loop does.</summary>
    Sub Pump(milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While DateTime.Now < until
    End Sub

    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f IsNot Form).ToList
            Boxes.Add(box.Text)
            box.DialogResult = Answer
        Next
    End Sub

End Module
