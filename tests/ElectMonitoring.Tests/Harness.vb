Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs the tests: points the program at this machine, starts the MQTT broker and the backend
''' stand-in, gives the forms one UI thread, answers modal boxes, and prints "N passed, N failed".
''' </summary>
Public Module Harness
    Public Const BACKEND_PORT As Integer = 8765
    Private ReadOnly Buffer As New StringWriter()
    ''' <summary>What the program and the servers print, kept for the tests to read.</summary>
    Public ReadOnly Output As TextWriter = TextWriter.Synchronized(Buffer)
    Private Broker, Backend As Process
    Private Marshal As Control

    Function Main() As Integer
        Environment.SetEnvironmentVariable("EMONITOR_HOST", $"http://127.0.0.1:{BACKEND_PORT}/")
        Environment.SetEnvironmentVariable("EMONITOR_HOST_NET", $"http://127.0.0.1:{BACKEND_PORT}/")
        Environment.SetEnvironmentVariable("EMONITOR_MQTT_HOST", "127.0.0.1")
        Dim stdout = Console.Out
        Console.SetOut(Output)
        StartBroker()
        If Listens(BACKEND_PORT) Then Throw New InvalidOperationException($"port {BACKEND_PORT} is taken: stop the server that holds it")
        Backend = StartProcess("mono", $"Backend.exe {BACKEND_PORT}")
        WaitPort(BACKEND_PORT)
        StartUi()
        Dim passed = 0, failed = 0
        Dim finished As New ManualResetEvent(False)
        Using runner = AssemblyRunner.WithoutAppDomain(Assembly.GetExecutingAssembly().Location)
            runner.OnTestPassed = Sub(i)
                                      passed += 1
                                      stdout.WriteLine("PASS " & i.TestDisplayName)
                                  End Sub
            runner.OnTestFailed = Sub(i)
                                      failed += 1
                                      stdout.WriteLine("FAIL " & i.TestDisplayName & ": " & i.ExceptionMessage & vbLf & i.ExceptionStackTrace)
                                  End Sub
            runner.OnExecutionComplete = Sub(i) finished.Set()
            runner.OnTestFinished = Sub(i) SaveOutput()
            runner.Start(parallel:=False)
            finished.WaitOne()
            While runner.Status <> AssemblyRunnerStatus.Idle
                Thread.Sleep(100)
            End While
        End Using
        StopProcess(Broker)
        StopProcess(Backend)
        stdout.WriteLine("The output of the program and the servers is in program-output.log beside the tests.")
        stdout.WriteLine($"{passed} passed, {failed} failed")
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function

    Private Sub SaveOutput()
        IO.File.WriteAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "program-output.log"), Printed())
    End Sub

    Public Function Printed() As String
        SyncLock Output
            Return Buffer.ToString()
        End SyncLock
    End Function

    Public Sub StartBroker()
        If Listens(1883) Then Throw New InvalidOperationException("port 1883 is taken: stop the broker that holds it")
        Broker = StartProcess("mosquitto", "-p 1883")
        WaitPort(1883)
    End Sub

    Public Sub StopBroker()
        StopProcess(Broker)
    End Sub

    ''' <summary>Starts a program beside the tests, its output going to Output; a home folder
    ''' keeps its own settings apart.</summary>
    Public Function StartProcess(file As String, args As String, Optional home As String = Nothing) As Process
        Dim info As New ProcessStartInfo(file, args) With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        If home IsNot Nothing Then info.EnvironmentVariables("HOME") = home
        Dim p = Process.Start(info)
        AddHandler p.OutputDataReceived, Sub(s, e) Output.WriteLine(e.Data)
        AddHandler p.ErrorDataReceived, Sub(s, e) Output.WriteLine(e.Data)
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Return p
    End Function

    Public Sub StopProcess(p As Process)
        If Not p.HasExited Then p.Kill()
        p.WaitForExit()
    End Sub

    Private Function Listens(port As Integer) As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Sub WaitPort(port As Integer)
        For i = 1 To 100
            If Listens(port) Then Return
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("nothing listens on port " & port)
    End Sub

    Private Sub StartUi()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Marshal = New Control()
                                Marshal.CreateControl()
                                ready.Set()
                                Application.Run()
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
        Dim watcher As New Thread(AddressOf AnswerDialogs) With {.IsBackground = True}
        watcher.Start()
    End Sub

    ''' <summary>Runs f on the UI thread and returns its result; fails, and does not hang, when the
    ''' UI thread is stuck.</summary>
    Public Function OnUi(Of T)(f As Func(Of T)) As T
        If Not Marshal.InvokeRequired Then Return f()
        Dim pending = Marshal.BeginInvoke(f)
        If Not pending.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("the UI thread does not answer")
        Return CType(Marshal.EndInvoke(pending), T)
    End Function

    Public Sub OnUi(a As Action)
        OnUi(Function()
                 a()
                 Return True
             End Function)
    End Sub

    ''' <summary>Runs the action on the UI thread without waiting, for one that opens a modal window.</summary>
    Public Sub Post(a As Action)
        Marshal.BeginInvoke(a)
    End Sub

    ''' <summary>Waits, checking on the UI thread, until the condition holds.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), what As String, Optional seconds As Integer = 20)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not OnUi(condition)
            If DateTime.Now > until Then Throw New TimeoutException("waited in vain for: " & what)
            Thread.Sleep(100)
        End While
    End Sub

    Public Function OpenForm(Of T As Form)() As T
        Return OnUi(Function() Application.OpenForms.OfType(Of T)().LastOrDefault())
    End Function

    ''' <summary>Closes every window the test left open.</summary>
    Public Sub CloseAll()
        OnUi(Sub()
                 For Each f In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                     f.Close()
                 Next
             End Sub)
        Thread.Sleep(300)
    End Sub

    ''' <summary>Text of each message box shown so far, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The full path a save dialog is given; Nothing cancels it.</summary>
    Public SaveAs As String

    Public Function MessageSeen(part As String) As Boolean
        SyncLock Messages
            Return Messages.Any(Function(m) m.Contains(part))
        End SyncLock
    End Function

    Public Sub ClearMessages()
        SyncLock Messages
            Messages.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Mono's message box and file dialog are forms of its own: a message box is recorded and
    ''' answered with its last button (OK, or No); a save dialog gets SaveAs and its Save button.
    ''' </summary>
    Private Sub AnswerDialogs()
        Const Hidden = BindingFlags.Instance Or BindingFlags.NonPublic
        Do
            Thread.Sleep(200)
            Dim forms As Form()
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As InvalidOperationException
                Continue Do
            End Try
            For Each f In forms
                Dim type = f.GetType()
                If type.Name = "MessageBoxForm" AndAlso f.Visible Then
                    Dim text = CStr(type.GetField("msgbox_text", Hidden).GetValue(f))
                    Dim buttons = CType(type.GetField("buttons", Hidden).GetValue(f), Button())
                    SyncLock Messages
                        Messages.Add(text)
                    End SyncLock
                    f.Invoke(Sub() buttons.Last(Function(b) b IsNot Nothing).PerformClick())
                ElseIf type.Name = "DialogForm" AndAlso f.Visible Then
                    Dim dialog = type.GetField("owner", Hidden).GetValue(f)
                    Dim fileType = GetType(FileDialog)
                    Dim name = CType(fileType.GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox)
                    Dim save = CType(fileType.GetField("openSaveButton", Hidden).GetValue(dialog), Button)
                    Dim cancel = CType(fileType.GetField("cancelButton", Hidden).GetValue(dialog), Button)
                    f.Invoke(Sub()
                                 If SaveAs Is Nothing Then
                                     cancel.PerformClick()
                                 Else
                                     name.Text = SaveAs
                                     save.PerformClick()
                                 End If
                             End Sub)
                End If
            Next
        Loop
    End Sub
End Module
