Public Class DataLogTests
    Inherits ProgramTest

    ''' <summary>
    ''' Counts rows from today's midnight to tomorrow's, with both ends included by BETWEEN; on
    ''' 2025-11-15 that is '2025-11-15 00:00:00' to '2025-11-16 00:00:00'. The tests compare this
    ''' count with what the window shows right after opening.
    ''' </summary>
    Private Shared Function TodaysRows(table As String) As Integer
        Dim today = Date.Today.ToString("yyyy-MM-dd")
        Return CInt(Query($"SELECT count(*) AS n FROM {table} WHERE time BETWEEN '{today} 00:00:00' AND '{Date.Today.AddDays(1):yyyy-MM-dd} 00:00:00'")(0)("n"))
    End Function

    <Fact>
    Public Sub ACard_OpensItsDataLogWindowOncePerDevice()
        Dim main = LoginAs(1)
        Dim log = OpenLog(main, "PM-001")
        Assert.Equal("Data log of PM-001 | Main panel", OnUi(Function() log.Text))
        ' A second click on the same card must not make another window; the pause gives a second
        ' window time to appear before the single-window check.
        Click(Card(main, "PM-001").DataGridStatus)
        Threading.Thread.Sleep(500)
        Assert.Single(OnUi(Function() Application.OpenForms.OfType(Of FormLog)().ToList()))
    End Sub

    <Fact>
    Public Sub DataLog_ShowsAChartPerLogKeyAndTheRows_OrSaysNotFound()
        Dim log = OpenLog(LoginAs(1), "PM-001")
        Dim views = ChartCards(log)
        Assert.Equal({"Va | Voltage A", "Vb | Voltage B", "Vc | Voltage C", "Ia | Current A", "Ib | Current B", "Ic | Current C", "P | Active Power", "E | Energy"},
                     OnUi(Function() views.Select(Function(v) v.LabelTitle.Text).ToArray()))
        Dim rows = TodaysRows("log_pm3p_pm_001")
        Assert.Equal(rows, OnUi(Function() log.DataGridLog.Rows.Count))
        Assert.Equal(rows, OnUi(Function() views(0).ChartLog.Series(0).Points.Count))
        Assert.True(OnUi(Function() log.BtnKWhUse.Visible))

        ' A one-day range on a date with no rows must report "Not found data!" and clear both the
        ' charts and the grid.
        ShowRange(log, New Date(2020, 1, 1), 1)
        Assert.True(MessageSeen("Not found data!"))
        Assert.Empty(ChartCards(log))
        Assert.Equal(0, OnUi(Function() log.DataGridLog.Rows.Count))
    End Sub

    <Fact>
    Public Sub ChangingTheDaysDuringARead_ShowsOnlyTheLastReadsChartsAndRows()
        Dim log = OpenLog(LoginAs(1), "PM-001")
        Dim start = Mark()
        ' Two index changes in one UI call start a second read while the first still runs. Two
        ' "StatusCode: " lines, which split into three parts, mean both reads have answered; only
        ' the last read's eight charts and its rows may remain.
        OnUi(Sub()
                 log.CbDays.SelectedIndex = 1
                 log.CbDays.SelectedIndex = 0
             End Sub)
        WaitFor(Function() LogSince(start).Split({"StatusCode: "}, StringSplitOptions.None).Length = 3, "both reads")
        WaitLoaded(start)
        Assert.Equal(8, ChartCards(log).Count)
        Assert.Equal(TodaysRows("log_pm3p_pm_001"), OnUi(Function() log.DataGridLog.Rows.Count))
    End Sub

    <Fact>
    Public Sub DataLogLive_AStatusLineAddsAPointAndARow()
        Dim main = LoginAs(1)
        Dim log = OpenLog(main, "PM-001")
        Dim va = ChartCards(log)(0)
        Dim points = OnUi(Function() va.ChartLog.Series(0).Points.Count)
        Dim rows = OnUi(Function() log.DataGridLog.Rows.Count)
        ' Va shows 230.06 rounded to one decimal as "230.1 V", which is the sign that the line
        ' arrived; the grid row added at index rows keeps the raw 230.06 in column 1, after the
        ' time.
        PublishUntil("PM3P/PM-001/status", "230.06,221.2,219.3,10.5,11.5,9.5,7.25,1234.5", Function() va.LabelValue.Text = "230.1 V")
        Assert.Equal(points + 1, OnUi(Function() va.ChartLog.Series(0).Points.Count))
        Assert.Equal(rows + 1, OnUi(Function() log.DataGridLog.Rows.Count))
        Assert.Equal(230.06, OnUi(Function() CDbl(log.DataGridLog.Rows(rows).Cells(1).Value)))
    End Sub

    <Fact>
    Public Sub FullScreen_TogglesAChartCardsSize()
        Dim log = OpenLog(LoginAs(1), "PM-001")
        Dim view = ChartCards(log)(1)
        Dim normal = OnUi(Function() view.Size)
        Click(view.PicFullScreen)
        ' Full screen fills the flow panel less a 24 by 36 margin, and a second click restores the
        ' size recorded before.
        Assert.Equal(OnUi(Function() New Drawing.Size(log.FlowLayLog.Width - 24, log.FlowLayLog.Height - 36)), OnUi(Function() view.Size))
        Click(view.PicFullScreen)
        Assert.Equal(normal, OnUi(Function() view.Size))
    End Sub

    <Fact>
    Public Sub Export_WritesTheHeaderAndTheRows()
        Dim log = OpenLog(LoginAs(1), "PM-001")
        Dim lines = Export(Sub() log.BtnExport.PerformClick())
        Assert.Equal("time,Va,Vb,Vc,Ia,Ib,Ic,P,E", lines(0))
        Assert.Equal(TodaysRows("log_pm3p_pm_001"), lines.Length - 1)
        Assert.Equal(9, lines(1).Split(","c).Count(Function(f) f <> ""))
        Assert.True(MessageSeen("บันทึกไฟล์สำเร็จ"))
    End Sub

    <Fact>
    Public Sub XAxisFormat_GrowsWithTheDaysMonthsAndYearsTheRangeSpans()
        ' Three rows at fixed dates give every range below some data, so that charts exist whose
        ' axis format can be read.
        Query("INSERT INTO log_pm3p_pm_001 VALUES ('2025-11-15 12:00:00',1,2,3,4,5,6,7,8), ('2025-11-30 12:00:00',1,2,3,4,5,6,7,8), ('2025-12-31 12:00:00',1,2,3,4,5,6,7,8)")
        Dim log = OpenLog(LoginAs(1), "PM-001")
        ' Each case is start, days and expected format. One day shows the time only, and two days
        ' within November add the day. From 2025-11-30, two days cross into December and add the
        ' month; from 2025-12-31 they cross into the next year and add the year.
        For Each c In {(New Date(2025, 11, 15), 1, "HH:mm"), (New Date(2025, 11, 15), 2, "dd HH:mm"), (New Date(2025, 11, 30), 2, "MM-dd HH:mm"), (New Date(2025, 12, 31), 2, "yyyy-MM-dd HH:mm")}
            ShowRange(log, c.Item1, c.Item2)
            Assert.Equal(c.Item3, OnUi(Function() ChartCards(log)(0).ChartLog.ChartAreas(0).AxisX.LabelStyle.Format))
        Next
    End Sub
End Class
