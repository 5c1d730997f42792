Imports System.Net.Http
Imports System.Reflection
Imports Newtonsoft.Json.Linq

''' <summary>What a person does with the program, done through its own windows.</summary>
Public Module Kit
    Friend ReadOnly Settings As Global.ElectMonitoring.My.MySettings = Global.ElectMonitoring.My.MySettings.Default

    Public Function Mark() As Integer
        Return Printed().Length
    End Function

    Public Function LogSince(start As Integer) As String
        Return Printed().Substring(start)
    End Function

    Public Sub WaitLog(start As Integer, text As String)
        WaitFor(Function() LogSince(start).Contains(text), "output " & text)
    End Sub

    ''' <summary>Publishes as a phone or a device would.</summary>
    Public Sub Publish(topic As String, payload As String)
        Process.Start(New ProcessStartInfo("mosquitto_pub", $"-h 127.0.0.1 -t ""{topic}"" -m ""{payload}""") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>Publishes until the program shows it, as the subscription may still be on its way.</summary>
    Public Sub PublishUntil(topic As String, payload As String, shown As Func(Of Boolean))
        For i = 1 To 40
            Publish(topic, payload)
            Threading.Thread.Sleep(250)
            If OnUi(shown) Then Return
        Next
        Throw New TimeoutException($"{topic} {payload} was not shown")
    End Sub

    ''' <summary>Raises a control's Click as a mouse click does.</summary>
    Public Sub Click(c As Control)
        OnUi(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty}))
    End Sub

    ''' <summary>Runs SQL on the backend stand-in, as the program's read-table request does.</summary>
    Public Function Query(sql As String) As JArray
        Using client As New HttpClient()
            Dim form As New FormUrlEncodedContent({New KeyValuePair(Of String, String)("sql_message", sql)})
            Dim answer = client.PostAsync($"http://127.0.0.1:{BACKEND_PORT}/app/read-table.php", form).Result
            Return JArray.Parse(answer.Content.ReadAsStringAsync().Result)
        End Using
    End Function

    ''' <summary>Starts the login window with no remembered user, waits for its subscription and
    ''' gives the topic it printed.</summary>
    Public Function ShowLogin(Optional ByRef topic As String = Nothing) As FormLogin
        Dim start = Mark()
        Dim login = OpenLogin()
        WaitLog(start, "MQTT0 is subscribed.")
        topic = PrintedTopic(start)
        Return login
    End Function

    ''' <summary>Starts the login window with no remembered user.</summary>
    Public Function OpenLogin() As FormLogin
        Settings.user_id = 0
        Return OnUi(Function()
                        Dim f As New FormLogin()
                        f.Show()
                        Return f
                    End Function)
    End Function

    ''' <summary>The login topic printed after the mark.</summary>
    Public Function PrintedTopic(start As Integer) As String
        Return Text.RegularExpressions.Regex.Match(LogSince(start), "MQTT topic for login: (\S+)").Groups(1).Value
    End Function

    ''' <summary>Starts the program with a remembered user and waits until the overview has read
    ''' the devices and models and shows the first model's cards.</summary>
    Public Function LoginAs(userId As Integer) As FormMain2
        Settings.user_id = userId
        Dim start = Mark()
        OnUi(Sub() Call New FormLogin().Show())
        WaitLog(start, "End...")
        Dim main = OpenForm(Of FormMain2)()
        WaitFor(Function() main.ToolStripCbModel.Items.Count = 0 OrElse Cards(main).Any(), "overview cards")
        Return main
    End Function

    ''' <summary>The device cards, without the designer's sample card.</summary>
    Public Function Cards(main As FormMain2) As List(Of DeviceOverview)
        Return main.FlowLayMain.Controls.OfType(Of DeviceOverview)().Where(Function(c) c.Name.StartsWith("View_")).ToList()
    End Function

    Public Function Card(main As FormMain2, deviceId As String) As DeviceOverview
        Return OnUi(Function() Cards(main).First(Function(c) c.LabelID.Text = deviceId))
    End Function

    Public Function Cell(card As DeviceOverview, row As Integer, col As Integer) As String
        Return CStr(card.DataGridStatus.Rows(row).Cells(col).Value)
    End Function

    ''' <summary>Clicks a device card and waits for its data-log window to finish loading.</summary>
    Public Function OpenLog(main As FormMain2, deviceId As String) As FormLog
        Dim start = Mark()
        Click(Card(main, deviceId).DataGridStatus)
        WaitLoaded(start)
        Return OnUi(Function() Application.OpenForms.OfType(Of FormLog)().First(Function(f) f.Name = "LV_" & deviceId))
    End Function

    ''' <summary>Waits for the data log's read that started after the mark to end.</summary>
    Public Sub WaitLoaded(start As Integer)
        WaitFor(Function() LogSince(start).Contains("Column=") OrElse LogSince(start).Contains("Found: 0 points"), "data log read")
        Threading.Thread.Sleep(300)
    End Sub

    Public Function ChartCards(log As FormLog) As List(Of LogView)
        Return OnUi(Function() log.FlowLayLog.Controls.OfType(Of LogView)().ToList())
    End Function

    ''' <summary>Sets the start date and days as a person picks them, and waits for each read.</summary>
    Public Sub ShowRange(log As FormLog, start As Date, days As Integer)
        Dim begin = Mark()
        If OnUi(Function() log.DateTimePickerStart.Value <> start) Then
            OnUi(Sub() log.DateTimePickerStart.Value = start)
            WaitLoaded(begin)
            begin = Mark()
        End If
        If OnUi(Function() log.CbDays.SelectedIndex <> days - 1) Then
            OnUi(Sub() log.CbDays.SelectedIndex = days - 1)
            WaitLoaded(begin)
        End If
    End Sub

    ''' <summary>Clicks the consumption button (a modal window) and waits for its charts.</summary>
    Public Function OpenConsumption(log As FormLog) As FormElectricityConsumption
        Dim start = Mark()
        Post(Sub() log.BtnKWhUse.PerformClick())
        WaitConsumption(start)
        Return OpenForm(Of FormElectricityConsumption)()
    End Function

    ''' <summary>Waits for the consumption read that started after the mark to end.</summary>
    Public Sub WaitConsumption(start As Integer)
        WaitLog(start, "Reading: ")
        WaitFor(Function()
                    Dim use = OpenForm(Of FormElectricityConsumption)()
                    Return use.ChartYearly.Series(0).Points.Count > 0 AndAlso Not use.PgBar.Visible
                End Function, "consumption charts")
    End Sub

    ''' <summary>Lets the action open a modal dialog, saved as the given file, and returns its lines.</summary>
    Public Function Export(action As Action) As String()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
        SaveAs = path
        Dim start = Mark()
        Post(action)
        WaitFor(Function() LogSince(start).Contains("saved ") AndAlso MessageSeen(path), "export to " & path)
        Dim lines = IO.File.ReadAllLines(path)
        IO.File.Delete(path)
        Return lines
    End Function
End Module

''' <summary>Each test starts from no open window and no messages, and leaves none.</summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        CloseAll()
        ClearMessages()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        Settings.user_id = 0
        FormMain2.USER_ID = 0
    End Sub
End Class
