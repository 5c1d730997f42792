Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Each test drives the forms through ProgramTest helpers. It checks the consumption charts and
''' exports against sums taken directly from the daily tables with Query.
''' </summary>
Public Class ConsumptionTests
    Inherits ProgramTest

    ''' <summary>
    ''' Adds kwh over the rows of log_pm3p_pm_001_daily, grouped by the key that of_ makes from each
    ''' day's text. Passing d itself keeps one key a day, the first seven characters give one key a
    ''' month, and the first four give one a year.
    ''' </summary>
    Private Shared Function Sums(of_ As Func(Of String, String)) As Dictionary(Of String, Double)
        Dim result As New Dictionary(Of String, Double)
        For Each r In Query("SELECT day, kwh FROM log_pm3p_pm_001_daily ORDER BY day")
            Dim key = of_(CStr(r("day")))
            ' A key met for the first time starts from 0. For example, two rows of one month with
            ' 1.5 and 2 kwh give that month 3.5.
            result(key) = If(result.ContainsKey(key), result(key), 0) + CDbl(r("kwh"))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Reads the first series through OnUi and turns each X back from an OLE Automation date into a
    ''' Date, so points compare as (date, value) pairs.
    ''' </summary>
    Private Shared Function Points(chart As Chart) As List(Of (x As Date, y As Double))
        Return OnUi(Function() chart.Series(0).Points.Cast(Of DataPoint)().Select(Function(p) (Date.FromOADate(p.XValue), p.YValues(0))).ToList())
    End Function

    <Fact>
    Public Sub Consumption_ShowsDailyRowsAndSumsThemByMonthAndYearAcrossTheirEnds()
        Dim log = OpenLog(LoginAs(1), "PM-001")
        Dim use = OpenConsumption(log)
        Assert.Equal("Electricity Consumption of PM-001 | Main panel", OnUi(Function() use.Text))
        Dim daily = Sums(Function(d) d)
        ' The daily chart must hold exactly one point per daily row, with X parsed from the row's
        ' day text.
        Assert.Equal(daily.Select(Function(d) (Date.Parse(d.Key), d.Value)), Points(use.ChartDaily))
        ' A day such as 2025-12-28 gives 2025-12, and adding -01 makes 2025-12-01, which
        ' Date.Parse reads as the first of that month.
        Dim monthly = Sums(Function(d) d.Substring(0, 7) & "-01")
        ' The seeded PM-001 rows span three months across a year end, the same 12/2025 to 02/2026
        ' that the export test expects.
        Assert.Equal(3, monthly.Count)
        ' Rounding to 6 places lets sums that add the same values in another order still compare
        ' equal.
        Assert.Equal(monthly.Select(Function(m) (Date.Parse(m.Key), Math.Round(m.Value, 6))), Points(use.ChartMonthly).Select(Function(p) (p.x, Math.Round(p.y, 6))))
        Dim yearly = Sums(Function(d) d.Substring(0, 4))
        ' Yearly points are checked in two parts: their values against the sums here, and their X
        ' only by year on the next line. This way the day within the year that the form uses for a
        ' yearly point does not matter.
        Assert.Equal(yearly.Select(Function(y) Math.Round(y.Value, 6)), Points(use.ChartYearly).Select(Function(p) Math.Round(p.y, 6)))
        Assert.Equal({2025, 2026}, Points(use.ChartYearly).Select(Function(p) p.x.Year))
    End Sub

    <Fact>
    Public Sub ConsumptionExport_WritesDailyMonthlyAndYearlyRows()
        Dim use = OpenConsumption(OpenLog(LoginAs(1), "PM-001"))
        Dim daily = Export(Sub() use.DailyToolStripMenuItem.PerformClick())
        Assert.Equal("Date,Total (kWh),Phase A,Phase B,Phase C", daily(0))
        Assert.Equal(13, daily.Length)
        ' Day rows begin with the date as dd/MM/yyyy, and the earliest seeded day is 28/12/2025.
        Assert.StartsWith("28/12/2025,", daily(1))
        Dim monthly = Export(Sub() use.MonthlyToolStripMenuItem.PerformClick())
        Assert.Equal({"12/2025", "01/2026", "02/2026"}, monthly.Skip(1).Select(Function(l) l.Split(","c)(0)))
        Dim yearly = Export(Sub() use.YearlyToolStripMenuItem.PerformClick())
        Assert.Equal({"2025", "2026"}, yearly.Skip(1).Select(Function(l) l.Split(","c)(0)))
    End Sub

    <Fact>
    Public Sub ConsumptionReloadAndShowLabel()
        Dim use = OpenConsumption(OpenLog(LoginAs(1), "PM-001"))
        ' The mark is taken before the reload click and passed to WaitConsumption, which ties the
        ' wait to this reload.
        Dim start = Mark()
        OnUi(Sub() use.ReloadToolStripMenuItem.PerformClick())
        WaitConsumption(start)
        ' The counts 12, 3 and 2 are the days, months and years of the seeded PM-001 rows. They
        ' show that a reload neither drops nor doubles points.
        Assert.Equal({12, 3, 2}, OnUi(Function() {use.ChartDaily, use.ChartMonthly, use.ChartYearly}.Select(Function(c) c.Series(0).Points.Count).ToArray()))

        ' The checkbox must switch IsValueShownAsLabel of the daily series both on and off.
        OnUi(Sub() use.CbDailyLabel.Checked = True)
        Assert.True(OnUi(Function() use.ChartDaily.Series(0).IsValueShownAsLabel))
        OnUi(Sub() use.CbDailyLabel.Checked = False)
        Assert.False(OnUi(Function() use.ChartDaily.Series(0).IsValueShownAsLabel))
    End Sub

    <Fact>
    Public Sub Consumption_OnlyPM3PDevicesOffersIt_AndTheSameMonthOfTwoYearsStaysApart()
        Dim main = LoginAs(1)
        ' This test relies on index 1 of the model box listing HT-001. That device is not a PM3P
        ' model, so its log form must hide BtnKWhUse.
        OnUi(Sub() main.ToolStripCbModel.SelectedIndex = 1)
        Dim ht = OpenLog(main, "HT-001")
        Assert.False(OnUi(Function() ht.BtnKWhUse.Visible))
        CloseAll()

        ' The PM-002 table is rewritten with one row in January of each of two years, holding 3
        ' and 6 kWh.
        Query("DELETE FROM log_pm3p_pm_002_daily")
        Query("INSERT INTO log_pm3p_pm_002_daily VALUES ('2025-01-20', 3, 1, 1, 1), ('2026-01-10', 6, 2, 2, 2)")
        Dim use = OpenConsumption(OpenLog(LoginAs(1), "PM-002"))
        ' Grouping by year and month keeps 2025-01 and 2026-01 apart, giving two monthly points of
        ' 3 and 6 rather than one of 9.
        Assert.Equal({(New Date(2025, 1, 1), 3.0), (New Date(2026, 1, 1), 6.0)}, Points(use.ChartMonthly))
        Assert.Equal({3.0, 6.0}, Points(use.ChartYearly).Select(Function(p) p.y))
    End Sub
End Class
