Imports System.Threading

''' <summary>
''' Tests the login window: the QR code of its topic, a user id published on that topic, a missing
''' or refusing broker, and a user remembered across starts.
''' </summary>
Public Class LoginTests
    Inherits ProgramTest

    <Fact>
    Public Sub Start_OpensTheLoginWindowWithAQrCodeOfTheLoginTopic()
        ' A fresh HOME keeps the settings of this separate program process apart from those of the
        ' program running inside the tests.
        Dim home = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(home)
        Dim start = Mark()
        Dim program = StartProcess("mono", "ElectMonitoring.exe", home)
        Try
            WaitLog(start, "MQTT0 is subscribed.")
            Dim topic = PrintedTopic(start)
            Assert.StartsWith("YOUR_SECURITY_KEY/login/", topic)
            ' The title comes from xdotool. zbarimg reads the QR code from a screenshot of the
            ' whole screen and prints "QR-Code:" before the decoded text, which must be the
            ' printed topic.
            Assert.Equal("Elect Monitoring V1.0.0.0 | Login", Run("xdotool", "search --name Login getwindowname").Trim())
            Dim shot = IO.Path.Combine(home, "shot.png")
            Run("import", $"-window root {shot}")
            Assert.Equal("QR-Code:" & topic, Run("zbarimg", $"-q {shot}").Trim())
        Finally
            StopProcess(program)
            IO.Directory.Delete(home, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a tool to its end and gives back its standard output; reading to the end before waiting
    ''' keeps a full pipe from blocking the tool.
    ''' </summary>
    Private Shared Function Run(file As String, args As String) As String
        Using p = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    <Fact>
    Public Sub QrLogin_AUserIdOnTheTopicOpensTheOverview_OtherTextIsIgnored()
        Dim topic As String = Nothing
        Dim login = ShowLogin(topic)
        ' Text that is not a user id must leave the login window shown and open no overview; the
        ' pause gives the program time to act on it.
        Publish(topic, "not a user")
        Thread.Sleep(1000)
        Assert.Null(OpenForm(Of FormMain2)())
        Assert.True(OnUi(Function() login.Visible))

        Dim start = Mark()
        ' "2" on the same topic logs in as user 2, shown by the "End..." line, by
        ' FormMain2.USER_ID and by the hidden login window.
        Publish(topic, "2")
        WaitLog(start, "End...")
        Assert.Equal(2, FormMain2.USER_ID)
        Assert.False(OnUi(Function() login.Visible))
    End Sub

    <Fact>
    Public Sub LoginWithoutBroker_ShowsTheErrorAndRefreshTriesAgain()
        ' The Finally restarts the broker even when an assert fails, so the refresh below, and
        ' later tests, find one listening on 1883.
        StopBroker()
        Try
            Dim login = OpenLogin()
            WaitFor(Function() login.GbError.Visible AndAlso login.LabelError.Text = "MQTT connection error!", "connection error")
            Assert.True(MessageSeen("Failed to connect MQTT server!"))
            Assert.False(OnUi(Function() login.PicQR.Visible))
        Finally
            StartBroker()
        End Try
        Dim login2 = OpenForm(Of FormLogin)()
        Dim start = Mark()
        OnUi(Sub() login2.BtnRefresh.PerformClick())
        WaitLog(start, "MQTT0 is subscribed.")
        Assert.True(OnUi(Function() login2.PicQR.Visible AndAlso Not login2.GbError.Visible))
    End Sub

    ''' <summary>A broker that refuses the first subscription and grants the next ones.</summary>
    Private Shared Sub RefusingBroker(listener As Net.Sockets.TcpListener)
        ' Serves one client, reading one packet per turn: a header byte, then a length in 7-bit
        ' groups, low group first, where a byte above 127 means more follows. For example, bytes
        ' 193 and 2 give 65 + 2*128 = 321. The end of the stream ends the loop.
        Using c = listener.AcceptTcpClient(), s = c.GetStream()
            Dim code As Byte = &H80
            Do
                Dim h = s.ReadByte(), n = 0, m = 1, b As Integer
                If h < 0 Then Return
                Do
                    b = s.ReadByte() : n += (b And 127) * m : m *= 128
                Loop While b > 127
                Dim p(n - 1) As Byte, got = 0
                While got < n
                    got += s.Read(p, got, n - got)
                End While
                ' A connect header gets a fixed four-byte answer. A subscribe header gets an
                ' answer that echoes the packet id from the first two payload bytes, followed by
                ' code, which is &H80 on the first answer and 0 on every later one.
                If h = &H10 Then s.Write(New Byte() {&H20, 2, 0, 0}, 0, 4)
                If h = &H82 Then
                    s.Write(New Byte() {&H90, 3, p(0), p(1), code}, 0, 5)
                    code = 0
                End If
            Loop
        End Using
    End Sub

    <Fact>
    Public Sub SubscribeRefused_ShowsTheErrorAndRefreshSubscribesAgainWithTheQrShown()
        StopBroker()
        ' Holding port 1883 makes the program connect to RefusingBroker instead of mosquitto.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 1883)
        listener.Start()
        Try
            Call New Thread(Sub() RefusingBroker(listener)) With {.IsBackground = True}.Start()
            Dim login = OpenLogin()
            WaitFor(Function() login.GbError.Visible, "subscribe error")
            Assert.StartsWith("MQTT subscribe error!", OnUi(Function() login.LabelError.Text))
            Dim start = Mark()
            Post(Sub() login.BtnRefresh.PerformClick())
            ' Waits off the UI thread, which a subscription that waits for it would hold.
            For i = 1 To 100
                If LogSince(start).Contains("MQTT0 is subscribed.") Then Exit For
                Thread.Sleep(100)
            Next
            ' The loop above ends on success or after about ten seconds; this assert turns the
            ' second case into a failure.
            Assert.Contains("MQTT0 is subscribed.", LogSince(start))
            Assert.True(OnUi(Function() login.PicQR.Visible AndAlso Not login.GbError.Visible))
        Finally
            ' The listener must free port 1883 first, as StartBroker throws while anything listens
            ' there.
            listener.Stop()
            StartBroker()
        End Try
    End Sub

    <Fact>
    Public Sub RememberedLogin_ClosingSavesTheUserAndTheNextStartOpensTheOverview()
        Dim topic As String = Nothing
        ShowLogin(topic)
        Dim start = Mark()
        Publish(topic, "1")
        WaitLog(start, "End...")
        ' Closing the overview also closes the login window and saves user 1; Reload reads the
        ' stored settings back, so the assert checks what was saved.
        OnUi(Sub() OpenForm(Of FormMain2)().Close())
        WaitFor(Function() OpenForm(Of FormLogin)() Is Nothing, "login window closed")
        Settings.Reload()
        Assert.Equal(1, Settings.user_id)

        ' A start with the saved id goes straight to the overview, and the login window then holds
        ' no QR image.
        LoginAs(Settings.user_id)
        Assert.Equal(1, FormMain2.USER_ID)
        Assert.Null(OnUi(Function() OpenForm(Of FormLogin)().PicQR.Image))
    End Sub
End Class
