Public Class OverviewTests
    Inherits ProgramTest

    <Fact>
    Public Sub Load_ReadsTheUsersDevicesAndModelFilesIntoTheModelList()
        Dim start = Mark()
        Dim main = LoginAs(1)
        ' User 1 has three devices; the model list holds the two model names in order, with the
        ' first one selected.
        Assert.Contains("Found device: 3", LogSince(start))
        Assert.Equal({"PM3P", "HT2"}, OnUi(Function() main.ToolStripCbModel.Items.Cast(Of String)().ToArray()))
        Assert.Equal(0, OnUi(Function() main.ToolStripCbModel.SelectedIndex))
    End Sub

    <Fact>
    Public Sub ChoosingAModel_ShowsOneLoadingCardPerDeviceOfThatModel()
        Dim main = LoginAs(1)
        Assert.Equal({"PM-001", "PM-002"}, OnUi(Function() Cards(main).Select(Function(c) c.LabelID.Text).ToArray()))
        Assert.Equal({"Main panel", "Workshop"}, OnUi(Function() Cards(main).Select(Function(c) c.LabelName.Text).ToArray()))
        ' Before any status line arrives, each card has four grid rows whose first cell reads
        ' "Loading...", and no device counts as online.
        Assert.All(OnUi(Function() Cards(main).Select(Function(c) Cell(c, 0, 0)).ToArray()), Sub(t) Assert.Equal("Loading...", t))
        Assert.Equal(4, OnUi(Function() Cards(main)(0).DataGridStatus.Rows.Count))
        Assert.Equal("Total=2: Online=0: MQTT connected", OnUi(Function() main.LabelStatus.Text))

        ' Choosing the second model rebuilds the cards, changes the window title and recounts the
        ' total.
        OnUi(Sub() main.ToolStripCbModel.SelectedIndex = 1)
        Assert.Equal({"HT-001"}, OnUi(Function() Cards(main).Select(Function(c) c.LabelID.Text).ToArray()))
        Assert.Equal("Loading...", OnUi(Function() Cell(Cards(main)(0), 0, 0)))
        Assert.EndsWith("| Overview | Humidity and Temperature", OnUi(Function() main.Text))
        Assert.StartsWith("Total=1: ", OnUi(Function() main.LabelStatus.Text))
    End Sub

    <Fact>
    Public Sub LiveStatus_FillsTheCardOrSaysInvalidFormat_AndCountsTheDeviceOnline()
        Dim main = LoginAs(1)
        Dim pm1 = Card(main, "PM-001")
        ' A full line of eight values fills the card two to a row: row 0 holds Va and Vb, and row
        ' 3 holds P and E. The text "E01" is shown as it is, with nothing after the space. Any
        ' line that arrives makes the device count as online.
        PublishUntil("PM3P/PM-001/status", "220.1,221.2,219.3,10.5,11.5,9.5,7.25,E01", Function() Cell(pm1, 0, 0) <> "Loading...")
        Assert.Equal({"Va = 220.1 V", "Vb = 221.2 V"}, OnUi(Function() {Cell(pm1, 0, 0), Cell(pm1, 0, 1)}))
        Assert.Equal({"P = 7.25 kW", "E = E01 "}, OnUi(Function() {Cell(pm1, 3, 0), Cell(pm1, 3, 1)}))
        Assert.Contains("Online=1: MQTT connected", OnUi(Function() main.LabelStatus.Text))

        Dim pm2 = Card(main, "PM-002")
        ' Two values instead of eight give "Invalid format" and an empty second cell, yet the
        ' device still counts as online.
        PublishUntil("PM3P/PM-002/status", "220.1,221.2", Function() Cell(pm2, 0, 0) <> "Loading...")
        Assert.Equal({"Invalid format", ""}, OnUi(Function() {Cell(pm2, 0, 0), Cell(pm2, 0, 1)}))
        Assert.Contains("Online=2", OnUi(Function() main.LabelStatus.Text))
    End Sub

    <Fact>
    Public Sub Reload_ReadsDevicesAndModelsAgain()
        Dim main = LoginAs(1)
        ' A device with id 9 and model file PM3P.json must appear as a third PM3P card after a
        ' reload; the Finally deletes it so other tests see two.
        Query("INSERT INTO user_device VALUES (9, 1, 'New meter', 'PM-009', 'PM3P.json', '2026-01-01 00:00:00')")
        Try
            Dim start = Mark()
            OnUi(Sub() main.ReloadToolStripMenuItem.PerformClick())
            WaitLog(start, "End...")
            WaitFor(Function() Cards(main).Count = 3, "a third PM3P card")
            Assert.StartsWith("Total=3: ", OnUi(Function() main.LabelStatus.Text))
            Assert.Equal({"PM3P", "HT2"}, OnUi(Function() main.ToolStripCbModel.Items.Cast(Of String)().ToArray()))

            start = Mark()
            ' Two reloads in one UI call overlap. After the last one ends and a further second
            ' passes, the model list must hold no duplicates and there must still be three cards.
            OnUi(Sub()
                     main.ReloadToolStripMenuItem.PerformClick()
                     main.ReloadToolStripMenuItem.PerformClick()
                 End Sub)
            WaitLog(start, "End...")
            Threading.Thread.Sleep(1000)
            Assert.Equal({"PM3P", "HT2"}, OnUi(Function() main.ToolStripCbModel.Items.Cast(Of String)().ToArray()))
            Assert.Equal(3, OnUi(Function() Cards(main).Count))
        Finally
            Query("DELETE FROM user_device WHERE id = 9")
        End Try
    End Sub

    <Fact>
    Public Sub Logout_ReturnsToTheLoginWindowWithNoUser()
        Dim main = LoginAs(1)
        Dim start = Mark()
        ' Logout must close the overview, subscribe the login window again, show its QR code and
        ' reset the user id to 0.
        OnUi(Sub() main.LogoutToolStripMenuItem.PerformClick())
        WaitFor(Function() OpenForm(Of FormMain2)() Is Nothing, "overview closed")
        WaitLog(start, "MQTT0 is subscribed.")
        Dim login = OpenForm(Of FormLogin)()
        Assert.True(OnUi(Function() login.Visible AndAlso login.PicQR.Visible))
        Assert.Equal(0, FormMain2.USER_ID)
    End Sub

    <Fact>
    Public Sub BackendErrors_ShowTheProgramsMessages()
        LoginAs(2)
        Assert.True(MessageSeen("Failed to read a XX9.json because the system has NotFound"))
        CloseAll()

        ' HOST_NET is a public shared field, set here through reflection to an address the harness
        ' serves nothing on, so the internet check fails and the overview must close. The Finally
        ' puts the saved value back.
        Dim field = GetType(Constant).GetField("HOST_NET")
        Dim hostNet = field.GetValue(Nothing)
        field.SetValue(Nothing, "http://127.0.0.1:9/")
        Try
            Settings.user_id = 1
            OnUi(Sub() Call New FormLogin().Show())
            WaitFor(Function() MessageSeen("No internet connection!"), "no internet message")
            WaitFor(Function() OpenForm(Of FormMain2)() Is Nothing, "overview closed")
        Finally
            field.SetValue(Nothing, hostNet)
        End Try
    End Sub

    <Fact>
    Public Sub BackendLostAfterTheInternetCheck_EachWindowSaysSoAndStaysOpen()
        Dim main = LoginAs(1)
        Dim log = OpenLog(main, "PM-001")
        ' Both read URLs are pointed away only after the windows are open, once the internet check
        ' has passed. The consumption read, the data log read and the reload must each show their
        ' own error while both windows stay open.
        Dim fields = {"READ_TABLE_URL", "GET_ELECTRICITY_CONSUMPTION_URL"}.Select(Function(n) GetType(Constant).GetField(n)).ToList()
        Dim saved = fields.Select(Function(f) f.GetValue(Nothing)).ToList()
        fields.ForEach(Sub(f) f.SetValue(Nothing, "http://127.0.0.1:9/"))
        Try
            Post(Sub() log.BtnKWhUse.PerformClick())
            WaitFor(Function() MessageSeen("Failed to read a data!"), "consumption read error")
            WaitFor(Function() Not OpenForm(Of FormElectricityConsumption)().PgBar.Visible, "progress bar hidden")
            OnUi(Sub() OpenForm(Of FormElectricityConsumption)().Close())

            OnUi(Sub() log.CbDays.SelectedIndex = 1)
            WaitFor(Function() MessageSeen("Failed to read a data log!"), "data log read error")

            Dim start = Mark()
            OnUi(Sub() main.ReloadToolStripMenuItem.PerformClick())
            WaitLog(start, "End...")
            Assert.True(MessageSeen("Failed to get the device list!"))
            Assert.True(OnUi(Function() main.Visible AndAlso log.Visible))
        Finally
            For i = 0 To fields.Count - 1
                fields(i).SetValue(Nothing, saved(i))
            Next
        End Try
    End Sub
End Class
