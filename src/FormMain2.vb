Imports System.Drawing.Drawing2D
Imports System.Net.Http
Imports MQTTnet.Client
Imports MQTTnet.Client.Disconnecting
Imports MQTTnet.Client.Connecting
Imports MQTTnet
Imports Newtonsoft.Json
Imports System.Drawing.Design

Public Class FormMain2
    ''' <summary>
    ''' Preferred card width and gap, handed to MyFunction.CalculateWidthOfItemInParent whenever the
    ''' flow panel is resized.
    ''' </summary>
    Const CW_DEFAULT = 420
    Const CH_DEFAULT = 320
    Const CW_MARGIN = 8
    ''' <summary>
    ''' DevViewW is the width given to new cards. FlowLayW is the last panel width handled; it
    ''' starts at 0 so the first resize to a real width always recalculates.
    ''' </summary>
    Private DevViewW As Integer = CW_DEFAULT
    Private FlowLayW As Integer = 0
    ''' <summary>
    ''' Ties a card to its device, so an incoming status topic can be matched to the card by device
    ''' id.
    ''' </summary>
    Private Class DeviceView
        Public Property View As DeviceOverview = Nothing
        Public Property Dev As Device
    End Class

    ''' <summary>
    ''' Matches the JSON layout of a downloaded model file: a top-level "task" and a "model" object.
    ''' Only model is read.
    ''' </summary>
    Private Class ModelFile
        Public Property task As Integer
        Public Property model As ModelData
    End Class

    ''' <summary>
    ''' Holds only the cards of the selected model and is rebuilt on every selection. LogViews holds
    ''' the open log windows, each named "LV_" plus a device id.
    ''' </summary>
    Private DeviceViews As List(Of DeviceView)
    Private LogViews As List(Of FormLog)
    ''' <summary>
    ''' Set when the form starts closing, so the disconnect handler does not start a reconnect.
    ''' </summary>
    Private IsClosed As Boolean = False
    Friend IsLogout As Boolean = False
    ''' <summary>
    ''' Devices holds all of the user's devices across every model, in the order the query returns
    ''' them. cModel is the selected model; its name is the first part of every subscribed topic.
    ''' </summary>
    Private Devices As List(Of Device)
    Private Models As List(Of ModelData)
    Private cModel As ModelData = Nothing
    Private MQTT As MqttClient = Nothing
    Private Factory As MqttFactory
    ''' <summary>
    ''' Put into the device query in GetDevicesAsync.
    ''' </summary>
    Public Shared USER_ID = 0
    ''' <summary>
    ''' RxCnt counts status messages matched to a card since the last connect or selection.
    ''' OnlineCnt counts devices seen online since the last reset.
    ''' </summary>
    Private RxCnt As Integer = 0
    Private OnlineCnt As Integer = 0
    Private LoadCnt As Integer = 0 ' reads started; only the last one fills the lists
    ''' <summary>
    ''' Only sets up the empty lists and the title. Data loading waits for Shown, so the lists exist
    ''' before the first read touches them.
    ''' </summary>
    Private Sub FormMain2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        DeviceViews = New List(Of DeviceView)
        Devices = New List(Of Device)
        Models = New List(Of ModelData)
        Factory = New MQTTnet.MqttFactory
        LogViews = New List(Of FormLog)
        IsLogout = False
        IsClosed = False
        Me.Text = Constant.APP_NAME + " | Overview"
    End Sub

    ''' <summary>
    ''' GetDevicesAsync is an Async Sub, so this returns at its first Await and the rest runs later.
    ''' </summary>
    Private Sub LoadData()
        ' The read resumes on the UI thread, where the device, model and card lists are used.
        GetDevicesAsync()

    End Sub

    ''' <summary>
    ''' Takes -2 to hide the bar, any other negative value for a marquee, and 0 to 100 for a plain
    ''' percentage. Calls from other threads are re-sent to the UI thread.
    ''' </summary>
    Private Sub SetProgress(pg As Integer)
        If PgBar.InvokeRequired Then
            Dim i As New InvokeWithInterger(AddressOf SetProgress)
            Me.Invoke(i, New Object() {pg})
        Else
            PgBar.Visible = (pg <> -2)
            If pg < 0 Then
                PgBar.Style = ProgressBarStyle.Marquee
                PgBar.MarqueeAnimationSpeed = 5
            Else
                PgBar.Style = ProgressBarStyle.Continuous
                PgBar.Value = pg
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes -1 as online to mean MQTT is down, with a red label, and 0 or more for connected, with
    ''' a blue label. For example, online=-1 with five cards gives "Total=5: Online=-1: MQTT
    ''' disconnected".
    ''' </summary>
    Private Sub SetLabelStatus(online As Integer, rx As Integer)
        If LabelStatus.InvokeRequired Then
            Dim i As New InvokeWithStatusBar(AddressOf SetLabelStatus)
            Me.Invoke(i, New Object() {online, rx})
        Else
            ' These statics keep the last shown values, so the text and colour are rewritten only
            ' when the online count, the card count or the mode changes.
            Static LastMode As Boolean = False
            Static LastOnline As Integer = -1
            Static LastTotal As Integer = -1
            If LastOnline <> online OrElse LastTotal <> FlowLayMain.Controls.Count Then
                LabelStatus.Text = $"Total={FlowLayMain.Controls.Count}: Online={online}: {If(online < 0, "MQTT disconnected", "MQTT connected")}"
                LastOnline = online
                LastTotal = FlowLayMain.Controls.Count
            End If
            Dim mode = (online < 0)
            If LastMode <> mode Then
                LabelStatus.BackColor = If(mode, Color.Red, Color.RoyalBlue)
                LastMode = mode
            End If
            ' A zero or negative count clears every device's online flag and OnlineCnt, so each
            ' device's next status message counts it online again.
            If online <= 0 Then
                For Each dev In Devices
                    dev.online = False
                Next
            End If
            If online <= 0 Then OnlineCnt = 0
        End If
    End Sub

    ''' <summary>
    ''' Has three modes chosen by the argument: Nothing clears the combo, the empty string selects
    ''' the first entry, and any other text is added as a new entry.
    ''' </summary>
    Private Sub AddCbModel(txt As String)
        If MenuStripMain.InvokeRequired Then
            Dim i As New InvokeWithString(AddressOf AddCbModel)
            Me.Invoke(i, New Object() {txt})
        Else
            If IsNothing(txt) Then
                ToolStripCbModel.Items.Clear()
            ElseIf txt Is "" Then
                If Models.Count > 0 Then
                    ' Selecting index 0 fires SelectedIndexChanged, which builds the cards and
                    ' starts MQTT.
                    ToolStripCbModel.SelectedIndex = 0
                End If
            Else
                ToolStripCbModel.Items.Add(txt)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the model at the combo index and rebuilds every card from scratch for devices whose
    ''' filename is that model's name plus ".json". It then starts MQTT on a pool thread without
    ''' waiting for it. The combo and Models are filled side by side in GetDevicesAsync, so index i
    ''' in one is item i in the other.
    ''' </summary>
    Private Sub ToolStripCbModel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripCbModel.SelectedIndexChanged
        Console.WriteLine("ToolStripCbModel_SelectedIndexChanged: {0}", ToolStripCbModel.SelectedIndex)
        If (ToolStripCbModel.SelectedIndex < 0) OrElse (ToolStripCbModel.SelectedIndex > Models.Count) Then
            Return
        End If
        cModel = Models(ToolStripCbModel.SelectedIndex)
        Me.Text = Constant.APP_NAME + " | Overview | " + cModel.group_name
        Dim fName = cModel.name + ".json"
        FlowLayMain.Controls.Clear()
        DeviceViews.Clear()
        For Each dev In Devices
            If dev.filename.Equals(fName) Then
                ' A device with no model of its own gets the shared cModel object, so values
                ' written by UpdateStatusData land in that model's log entries.
                If IsNothing(dev.model) Then dev.model = cModel
                Dim v As New DeviceOverview
                Console.WriteLine("Adding....." + dev.device_id)
                v.Width = DevViewW
                ' The "GV_" grid name lets DataGridStatus_Click get the device id back from the
                ' sender.
                v.Name = "View_" + dev.device_id
                v.LabelID.Text = dev.device_id
                v.LabelName.Text = dev.device_name
                v.DataGridStatus.Name = "GV_" + dev.device_id
                ' Log entries are shown two per row, so a model with six entries gets three rows.
                ' Each cell takes the random colour given to its entry at download.
                For i = 0 To dev.model.log.Count - 1 Step 2
                    Dim log0 = dev.model.log(i)
                    Dim log1 = dev.model.log(i + 1)
                    Dim idx = v.DataGridStatus.Rows.Add("", "")
                    v.DataGridStatus.Rows(idx).Cells(0).Style.ForeColor = log0.mColor
                    v.DataGridStatus.Rows(idx).Cells(1).Style.ForeColor = log1.mColor
                Next
                ' Row 0 shows a placeholder until the device's first status message fills the
                ' grid.
                v.DataGridStatus.Rows(0).Cells(0).Value = "Loading..."
                AddHandler v.DataGridStatus.Click, AddressOf DataGridStatus_Click
                DeviceViews.Add(New DeviceView With {.View = v, .Dev = dev})
                FlowLayMain.Controls.Add(v)
            End If
        Next
        ' Resets the counters, and SetLabelStatus(0, 0) marks every device offline for the new
        ' selection.
        RxCnt = 0
        SetLabelStatus(0, 0)
        Console.WriteLine("Total={0}", DeviceViews.Count)
        Dim task_mqtt As New Task(AddressOf RunMQTT)
        task_mqtt.Start()
    End Sub

    ''' <summary>
    ''' With no client or a dropped one, a new client is made and MQTT_OnConnected subscribes once
    ''' connected. With a live client, as on a model change, it subscribes to the new model's topics
    ''' at once.
    ''' </summary>
    Private Sub RunMQTT()
        If IsNothing(MQTT) OrElse (Not MQTT.IsConnected) Then
            Console.WriteLine("Connecting MQTT server...")
            Connect(Constant.MQTT_ID, Constant.MQTT_HOST, Constant.MQTT_USERNAME, Constant.MQTT_PASSWORD)
        Else
            SubscribeStatus()
        End If
    End Sub

    ''' <summary>
    ''' DisconnectAsync is not awaited here. FormClosing sets IsClosed first, so the disconnect
    ''' event that follows does not reconnect.
    ''' </summary>
    Private Sub CloseMQTT()
        Console.WriteLine("Closing MQTT server...{0}", DateTime.Now.ToString(Constant.TIME_FORMAT))
        If (Not IsNothing(MQTT)) AndAlso MQTT.IsConnected Then
            MQTT.DisconnectAsync()
        End If
        Console.WriteLine("MQTT closed...{0}", DateTime.Now.ToString(Constant.TIME_FORMAT))
    End Sub

    ''' <summary>
    ''' Subscribes to one topic per device of the selected model, shaped
    ''' "&lt;model&gt;/&lt;device_id&gt;/status"; for model "m1" and device "D01" that is
    ''' "m1/D01/status". If no device matches, no subscribe is sent.
    ''' </summary>
    Private Sub SubscribeStatus()
        Dim fName = cModel.name + ".json"
        Dim filters As New List(Of MqttTopicFilter)
        For Each dev In Devices
            If dev.filename.Equals(fName) Then
                filters.Add(New MqttTopicFilter With {.Topic = cModel.name + "/" + dev.device_id + "/status", .QualityOfServiceLevel = MQTTnet.Protocol.MqttQualityOfServiceLevel.AtMostOnce})
            End If
        Next
        If filters.Count > 0 Then
            MQTT.SubscribeAsync(filters.ToArray)
        End If
    End Sub

    Private Sub Connect(id As String, Server As String, User As String, Password As String)
        ' A fresh client is made on every connect. The handlers are attached before ConnectAsync
        ' so the connected event reaches MQTT_OnConnected.
        MQTT = Factory.CreateMqttClient()
        MQTT.UseApplicationMessageReceivedHandler(AddressOf MessageRecieved)
        MQTT.UseDisconnectedHandler(AddressOf MQTT_OnDisconnected)
        MQTT.UseConnectedHandler(AddressOf MQTT_OnConnected)

        Dim options As MQTTnet.Client.Options.MqttClientOptionsBuilder = New MQTTnet.Client.Options.MqttClientOptionsBuilder
        options.WithClientId(id).WithTcpServer(Server, Constant.MQTT_PORT)
        ' Credentials are added only when a user name is set; otherwise it connects without them.
        If Not String.IsNullOrEmpty(User) Then options.WithCredentials(User, Password)
        MQTT.ConnectAsync(options.Build(), Threading.CancellationToken.None).ConfigureAwait(False)
    End Sub

    ''' <summary>
    ''' Sends a text payload to a topic without waiting for the send to finish.
    ''' </summary>
    Private Sub Publish(topic As String, payload As String)
        MQTT.PublishAsync(topic, payload)
    End Sub

    Private Sub MessageRecieved(e As MQTTnet.MqttApplicationMessageReceivedEventArgs)
        ' The card and log window lists change on the UI thread, so they are read there too.
        If Me.InvokeRequired Then
            Me.Invoke(Sub() MessageRecieved(e))
            Return
        End If
        Dim msg As String = System.Text.Encoding.UTF8.GetString(e.ApplicationMessage.Payload)
        ' Only three-part topics whose first part is the selected model's name and whose last part
        ' is "status" are handled. Messages for other models are dropped.
        Dim topic = e.ApplicationMessage.Topic.Split("/")
        If (topic.Count = 3) AndAlso topic(0).Equals(cModel.name) AndAlso topic(2).Equals("status") Then
            For Each dev In DeviceViews
                If dev.Dev.device_id.Equals(topic(1)) Then
                    RxCnt += 1
                    ' A device counts toward OnlineCnt only on its first message since the last
                    ' reset.
                    If Not dev.Dev.online Then
                        dev.Dev.online = True
                        OnlineCnt += 1
                    End If
                    ' The payload is comma-separated values, fed both to the card and to that
                    ' device's open log window, if any.
                    Dim vals = msg.Split(",")
                    UpdateStatusData(dev, vals)
                    FormLog_Update(dev.Dev.device_id, vals)
                    Exit For
                End If
            Next
            SetLabelStatus(OnlineCnt, RxCnt)
        End If
    End Sub

    ''' <summary>
    ''' Maps values by position: row r shows log(2r) and log(2r+1) with data(2r) and data(2r+1).
    ''' With "12,3.4,E1,7", row 1 shows "key2 = E1 " with no unit, because values starting with "E"
    ''' drop the unit.
    ''' </summary>
    Private Sub UpdateStatusData(ByRef v As DeviceView, data As String())
        If v.View.InvokeRequired Then
            Dim i As New InvokeWithStatusDevice(AddressOf UpdateStatusData)
            Me.Invoke(i, New Object() {v, data})
        Else
            ' Fewer values than the selected model has log entries clears the grid and shows
            ' "Invalid format". Extra values are ignored.
            If data.Count < cModel.log.Count Then
                For Each row In v.View.DataGridStatus.Rows
                    row.Cells(0).Value = ""
                    row.Cells(1).Value = ""
                Next
                v.View.DataGridStatus.Rows(0).Cells(0).Value = "Invalid format"
                Return
            End If
            Dim idx = 0
            For Each row In v.View.DataGridStatus.Rows
                Dim log0 = v.Dev.model.log(idx)
                Dim log1 = v.Dev.model.log(idx + 1)
                ' The latest value is stored in the shared model log entry as well as shown in the
                ' grid.
                log0.now = data(idx)
                log1.now = data(idx + 1)
                row.Cells(0).Value = log0.key + " = " + log0.now + " " + If(log0.now.StartsWith("E"), "", log0.unit)
                row.Cells(1).Value = log1.key + " = " + log1.now + " " + If(log1.now.StartsWith("E"), "", log1.unit)
                idx += 2
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only a nonzero disconnect reason, while the form is still open, starts a reconnect. The
    ''' label turns red, this handler's thread waits 5 s, and RunMQTT builds a new client.
    ''' </summary>
    Private Sub MQTT_OnDisconnected(e As MqttClientDisconnectedEventArgs)
        Console.WriteLine("MQTT_disconnected: {0}", e.Reason)
        If (e.Reason > 0) And Not IsClosed Then
            SetLabelStatus(-1, RxCnt)
            Task.Delay(5000).Wait()
            Console.WriteLine("Reconnect...")
            RunMQTT()
        End If
    End Sub

    ''' <summary>
    ''' Each new connection resets the message count, shows the status as connected with nothing
    ''' online yet, and subscribes to the selected model's topics.
    ''' </summary>
    Private Sub MQTT_OnConnected(e As MqttClientConnectedEventArgs)
        Console.WriteLine("MQTT_connected")
        RxCnt = 0
        SetLabelStatus(0, 0)
        SubscribeStatus()
    End Sub

    Private Sub ReloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReloadToolStripMenuItem.Click
        ' Waits for the disconnect before reloading. When the reload selects a model, RunMQTT
        ' finds no live connection and connects again.
        If (Not IsNothing(MQTT)) AndAlso MQTT.IsConnected Then
            Console.WriteLine("Disconnect MQTT server...")
            Try
                MQTT.DisconnectAsync.Wait()
            Catch ex As Exception
                Console.WriteLine("Error: {0}", ex.Message)
            End Try
        End If
        LoadData()
    End Sub

    ''' <summary>
    ''' Gets the device id by stripping "GV_" from the clicked grid's name. An already open log
    ''' window for that device is focused instead of opening a second one.
    ''' </summary>
    Private Sub DataGridStatus_Click(sender As Object, e As EventArgs)
        Dim ctl = CType(sender, DataGridView)
        If Not IsNothing(ctl) Then
            Dim dev_id = ctl.Name.Replace("GV_", "")
            Console.WriteLine("Full reading...{0}", dev_id)

            Dim dev As Device = Nothing
            For Each d In Devices
                If d.device_id = dev_id Then
                    dev = d
                    Exit For
                End If
            Next
            If IsNothing(dev) Then Return
            For Each v In LogViews
                If v.Name.Equals("LV_" + dev_id) Then
                    v.Focus()
                    Return
                End If
            Next
            Dim fLog = New FormLog With {.Name = "LV_" + dev_id, .MyDevice = dev}
            ' Windows are tracked until they close, so FormLog_Update can feed them live values.
            AddHandler fLog.FormClosed, AddressOf FormLog_Closed
            LogViews.Add(fLog)
            fLog.Show()
        End If
    End Sub

    ''' <summary>
    ''' Taking the closed window off the list stops live updates to it and lets the next click open
    ''' a new one.
    ''' </summary>
    Private Sub FormLog_Closed(sender As Object, e As EventArgs)
        Try
            Dim fLog = CType(sender, FormLog)
            LogViews.Remove(fLog)
            Console.WriteLine("Removed")
        Catch ex As Exception
            Console.WriteLine("Remove error: {0}", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the values to the first open log window for the device only.
    ''' </summary>
    Private Sub FormLog_Update(device_id As String, data As String())
        For Each v In LogViews
            If v.MyDevice.device_id.Equals(device_id) Then
                v.RealtimeUpdate(data)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' IsClosed must be set before CloseMQTT so the disconnect handler does not reconnect.
    ''' </summary>
    Private Sub FormMain2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        IsClosed = True
        CloseMQTT()
    End Sub

    Private Sub FlowLayMain_SizeChanged(sender As Object, e As EventArgs) Handles FlowLayMain.SizeChanged
        ' Recalculates only when the width really changed and is above zero, taking padding on
        ' both sides off the usable width. Every existing card then gets the new width.
        If (FlowLayW <> FlowLayMain.Width) AndAlso (FlowLayMain.Width > 0) Then
            Console.WriteLine("FlowLayLog_SizeChanged...")
            DevViewW = MyFunction.CalculateWidthOfItemInParent(FlowLayMain.Width, 2 * FlowLayMain.Padding.All, CW_DEFAULT, CW_MARGIN)
            If (Not IsNothing(DeviceViews)) AndAlso (DeviceViews.Count > 0) Then
                For Each v In DeviceViews
                    v.View.Width = DevViewW
                Next
            End If
            FlowLayW = FlowLayMain.Width
        End If
    End Sub
    Private Sub LogoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogoutToolStripMenuItem.Click
        ' Set before closing so whatever shows this form can tell a logout from a plain close.
        IsLogout = True
        CloseApp()
    End Sub

    Private Sub FormMain2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        LoadData()
    End Sub

    ''' <summary>
    ''' Goes through Invoke so it can be called from code that is not on the UI thread.
    ''' </summary>
    Private Sub CloseApp()
        Me.Invoke(Sub()
                      Me.Close()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Each call takes a new LoadCnt value and checks it after its awaits, so a read overtaken by a
    ''' reload stops before touching the lists. It clears the lists and combo, checks connectivity
    ''' with a GET, posts a query for the user's devices, and then downloads one model file per
    ''' distinct filename.
    ''' </summary>
    Private Async Sub GetDevicesAsync()
        LoadCnt += 1
        Dim load = LoadCnt
        SetLabelStatus(-1, 0)
        SetProgress(-1)
        DeviceViews.Clear()
        Devices.Clear()
        Models.Clear()
        AddCbModel(Nothing)
        Using client = New HttpClient
            Try
                ' If this request fails, an error is shown and the app is closed.
                Await client.GetAsync(Constant.HOST_NET)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                MyFunction.ShowError("No internet connection!" + vbCrLf + vbCrLf + "We will close the app, you can try again later.")
                CloseApp()
                Return
            End Try

            'Get device infor
            Dim sql_cmd = "SELECT * FROM user_device WHERE user_id='" & USER_ID.ToString.Replace("'", "''") & "' ORDER BY filename DESC"
            Console.WriteLine("Getting: " & sql_cmd)
            Dim sqlParams As New List(Of KeyValuePair(Of String, String))
            sqlParams.Add(New KeyValuePair(Of String, String)("sql_message", sql_cmd))
            Dim content = New FormUrlEncodedContent(sqlParams)
            Try
                Using responseDev As HttpResponseMessage = Await client.PostAsync(Constant.READ_TABLE_URL, content)
                    Console.WriteLine("StatusCode: {0}", responseDev.StatusCode)
                    If responseDev.StatusCode = Net.HttpStatusCode.OK Then
                        Dim resDev As String = Await responseDev.Content.ReadAsStringAsync()
                        If load <> LoadCnt Then Return ' a reload started while this read ran
                        Console.WriteLine(resDev)
                        Dim Files As New List(Of String)
                        Try
                            Dim dev_list = JsonConvert.DeserializeObject(Of List(Of Device))(resDev)
                            Devices.AddRange(dev_list)
                            Dim cFilename = ""
                            ' The rows come back sorted by filename, so comparing each row with
                            ' the last new filename is enough to collect distinct files. For
                            ' example, b.json, a.json, a.json gives [b.json, a.json].
                            For Each d In Devices
                                If Not cFilename.Equals(d.filename) Then
                                    cFilename = d.filename
                                    Files.Add(cFilename)
                                End If
                            Next
                            Console.WriteLine($"Found device: {Devices.Count}")
                        Catch ex As Exception
                            Console.WriteLine("Get device error: " & ex.Message)
                        End Try
                        ' With the device list in, the status shows as connected with nothing
                        ' online until MQTT reports.
                        SetLabelStatus(0, 0)


                        Dim cIdx = 0
                        SetProgress(0)
                        For Each model In Files
                            Console.WriteLine("Downloading...{0} ", model)
                            Using response As HttpResponseMessage = Await client.GetAsync(Constant.MODELS_DIR + "/" + model)
                                resDev = Await response.Content.ReadAsStringAsync
                                ' A stale read also stops after each model download, so it adds no
                                ' models to a newer load.
                                If load <> LoadCnt Then Return
                                cIdx += 1
                                ' Progress is the share of files downloaded; with three files that
                                ' is 33, 67 and 100.
                                SetProgress(CInt((cIdx * 100) / Files.Count))
                                Console.WriteLine("StatusCode: {0}", response.StatusCode)
                                If response.StatusCode = Net.HttpStatusCode.OK Then
                                    Try
                                        Dim cfile = JsonConvert.DeserializeObject(Of ModelFile)(resDev)
                                        If Not IsNothing(cfile.model) Then
                                            ' Every log entry gets a random colour, later used for
                                            ' its grid cell.
                                            For Each log In cfile.model.log
                                                log.mColor = MyFunction.RandomCleanColor()
                                            Next
                                            ' Models and combo entries are added together in the
                                            ' same order, which keeps combo index i equal to
                                            ' Models(i).
                                            Me.Models.Add(cfile.model)
                                            AddCbModel(cfile.model.name)
                                            Console.WriteLine("Added: {0}", cfile.model.name)
                                        End If
                                    Catch ex As Exception
                                        Console.WriteLine("Error: {0}", ex.Message)
                                        MyFunction.ShowError("Json of " + model + " is invalid format!")
                                    End Try
                                Else
                                    MyFunction.ShowError("Failed to read a " + model + " because the system has " + response.StatusCode.ToString)
                                End If

                            End Using
                        Next
                    Else
                        MyFunction.ShowError("Failed to get the device list because the system has " + responseDev.StatusCode.ToString)
                    End If
                End Using
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                MyFunction.ShowError("Failed to get the device list!" + vbCrLf + vbCrLf + ex.Message)
            End Try
        End Using
        Console.WriteLine("End...")
        ' Hides the bar. Selecting the first model then builds the cards and starts MQTT.
        SetProgress(-2)
        If Models.Count > 0 Then
            AddCbModel("")
        End If
    End Sub

    ''' <summary>
    ''' Signatures used with Invoke to re-send calls to the UI thread.
    ''' </summary>
    Private Delegate Sub InvokeWithString(text As String)
    Private Delegate Sub InvokeWithInterger(value As Integer)
    Private Delegate Sub InvokeWithBoolean(value As Boolean)
    Private Delegate Sub InvokeWithTextColor(text As String, value As Color)
    Private Delegate Sub InvokeWithDataGridViewEvents(values As List(Of String), insert As Boolean)
    Private Delegate Sub InvokeWithDataGridViewValue(row As Integer, col As Integer, value As Object)
    Private Delegate Sub InvokeWithNothing()
    Private Delegate Sub InvokeWithStatusBar(online As Integer, rx As Integer)
    Private Delegate Sub InvokeWithChartPoint(name As String, x As Object, y As Object)
    ''' <summary>
    ''' Keeps ByRef so it matches the signature of UpdateStatusData.
    ''' </summary>
    Private Delegate Sub InvokeWithStatusDevice(ByRef v As DeviceView, data As String())
End Class
