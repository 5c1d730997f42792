' Shows one device's electricity use as daily, monthly and yearly tables and charts, and exports
' each table to CSV. Load builds the three tables and formats the three charts, then LoadData
' clears them and starts GetDataAsync. GetDataAsync posts the device's daily log table name to a
' web service and parses the returned JSON list of days. It fills the daily rows directly, and
' rolls the days up into monthly and yearly rows through RawData.Sum and AddRowTable. LoadCnt is
' shared by every read so that a reload can make an older read drop its result.
Imports System.Globalization
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Windows.Forms.DataVisualization.Charting

Public Class FormElectricityConsumption
    Friend MyDevice As Device = Nothing ' Get From Parrent Backend
    Private DailyT, MonthlyT, YearlyT As DataTable
    Private ReadOnly COLs() As String = {"Date", "Total (kWh)", "Phase A", "Phase B", "Phase C"}
    Private Const D_FORMAT As String = "dd'/'MM'/'yyyy"
    Private Const M_FORMAT As String = "MM'/'yyyy"
    Private Const Y_FORMAT As String = "yyyy"
    Private LoadCnt As Integer = 0 ' reads started; only the last one fills the tables and charts

    Private Sub FormElectricityConsumption_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form cannot build a title or a table name without a device, so it closes before any
        ' table or chart exists.
        If IsNothing(MyDevice) Then
            MyFunction.ShowError("Please enter device_id!")
            Me.Close()
            Return
        End If

        ' The tables are passed ByRef because InitialTable assigns each field a new DataTable; the
        ' fields hold Nothing until these calls.
        InitialTable(DailyT)
        InitialTable(MonthlyT)
        InitialTable(YearlyT)

        InitialChart(ChartDaily, D_FORMAT)
        InitialChart(ChartMonthly, M_FORMAT)
        InitialChart(ChartYearly, Y_FORMAT)

        Me.Text = "Electricity Consumption of " + MyDevice.device_id + " | " + MyDevice.device_name
        ' The split is set from the current size, so the top half holds one part and the lower
        ' split gives its left side 60 percent.
        SplitContainer1.SplitterDistance = SplitContainer1.Height * 0.5
        SplitContainer2.SplitterDistance = SplitContainer2.Width * 0.6

        LoadData()
    End Sub

    ''' <summary>
    ''' Column 0 is a preformatted date string and the other four are Doubles. The keys come from
    ''' COLs, so AddRowTable and GetDataAsync must index rows with the same array.
    ''' </summary>
    Private Sub InitialTable(ByRef t As DataTable)
        t = New DataTable
        t.Columns.Add(COLs(0), GetType(String))
        t.Columns.Add(COLs(1), GetType(Double))
        t.Columns.Add(COLs(2), GetType(Double))
        t.Columns.Add(COLs(3), GetType(Double))
        t.Columns.Add(COLs(4), GetType(Double))
    End Sub

    ''' <summary>
    ''' X values are typed as dates, so each axis label uses the period format passed in, such as
    ''' "MM'/'yyyy" for the monthly chart.
    ''' </summary>
    Private Sub InitialChart(ByRef chart As Chart, xFormat As String)
        chart.ChartAreas(0).AxisX.LabelStyle.Format = xFormat
        chart.ChartAreas(0).AxisY.LabelStyle.Format = "#,###"
        chart.Series(0).XValueType = ChartValueType.Date
        chart.Series(0).Color = MyFunction.RandomCleanColor()
    End Sub

    Private Sub LoadData()
        ' Tables and points are cleared before the read starts, so a reload never appends to old
        ' data.
        DailyT.Rows.Clear()
        MonthlyT.Rows.Clear()
        YearlyT.Rows.Clear()
        ChartDaily.Series(0).Points.Clear()
        ChartMonthly.Series(0).Points.Clear()
        ChartYearly.Series(0).Points.Clear()

        ' GetDataAsync starts and resumes on the UI thread, so the tables and charts are changed
        ' there, and a reload that starts meanwhile keeps the older read from filling them.
        GetDataAsync()
    End Sub

    ''' <summary>
    ''' RawData mirrors one JSON record and also serves as a running total. kWh_ABC starts as three
    ''' zeros, so a fresh instance can be summed into at once.
    ''' </summary>
    Private Class RawData
        Property time As String = ""
        Property kwh As Double = 0
        Property kWh_ABC As Double() = New Double(2) {} ' Phase A,B,C

        ''' <summary>
        ''' Sum adds o into this instance element by element. Both this code and the row code read
        ''' three phase entries, so each record must carry at least three.
        ''' </summary>
        Public Sub Sum(o As RawData)
            kwh += o.kwh
            kWh_ABC(0) += o.kWh_ABC(0)
            kWh_ABC(1) += o.kWh_ABC(1)
            kWh_ABC(2) += o.kWh_ABC(2)
        End Sub

    End Class

    ''' <summary>
    ''' AddRowTable writes one total as a table row and as a chart point. The row's date is turned
    ''' into text with fm, while the point keeps the full DateTime for the axis.
    ''' </summary>
    Private Sub AddRowTable(d As DateTime, o As RawData, ByRef dt As DataTable, ByRef points As List(Of DataPoint), fm As String)
        Dim r As DataRow = dt.NewRow()
        r(COLs(0)) = d.ToString(fm)
        r(COLs(1)) = o.kwh
        r(COLs(2)) = o.kWh_ABC(0)
        r(COLs(3)) = o.kWh_ABC(1)
        r(COLs(4)) = o.kWh_ABC(2)
        dt.Rows.Add(r)

        Dim p As New DataPoint()
        p.SetValueXY(d, {o.kwh})
        points.Add(p)

        Console.WriteLine("{0} = {1}", d.ToString(fm), o.kwh)
    End Sub

    Private Async Sub GetDataAsync()
        ' Each read takes the next counter value as its token. If another read starts before the
        ' response arrives, the token no longer matches and this read stops before touching the
        ' tables.
        LoadCnt += 1
        Dim load = LoadCnt
        SetProgress(-1)
        Using client As HttpClient = New HttpClient()
            ' The server is asked for a table whose name is built from the model name and
            ' device_id. The "type" field is sent as "0".
            Dim table = MyFunction.ConvertToDatabaseTableName("log_" + MyDevice.model.name + "_" + MyDevice.device_id + "_daily")
            Console.WriteLine("Reading: " + table)
            Dim values As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String)) From {
                New KeyValuePair(Of String, String)("type", "0"),
                New KeyValuePair(Of String, String)("table", table)
            }

            Dim content = New FormUrlEncodedContent(values)
            Try
                Using response As HttpResponseMessage = Await client.PostAsync(Constant.GET_ELECTRICITY_CONSUMPTION_URL, content)
                    Dim responseString = Await response.Content.ReadAsStringAsync()

                    Console.WriteLine("StatusCode: {0}", response.StatusCode)
                    ' This early return exits before SetProgress(-2), so the progress bar is left
                    ' for the newer read to hide when it finishes.
                    If load <> LoadCnt Then Return ' a reload started while this read ran
                    If response.StatusCode = HttpStatusCode.OK Then
                        Console.WriteLine(responseString)

                        ' en-US is fixed so that ParseExact reads the "dd/MM/yyyy" text in the
                        ' same way under any user locale.
                        Dim culture = New CultureInfo("en-US")
                        Dim DailyPoints As New List(Of DataPoint)
                        Dim MonthlyPoints As New List(Of DataPoint)
                        Dim YearlyPoints As New List(Of DataPoint)
                        Dim Monthly As New RawData
                        ' A value of -1 means no day has been seen yet. The first record sets both
                        ' trackers, so it never flushes an empty month or year.
                        Dim Lastmonth As Integer = -1
                        Dim Yearly As New RawData
                        Dim Lastyear As Integer = -1
                        ' D holds the first day of the month being flushed. Its month and year are
                        ' all the monthly and yearly rows use.
                        Dim D As DateTime = DateTime.MinValue
                        Try
                            Dim lst As List(Of RawData) = JsonConvert.DeserializeObject(Of List(Of RawData))(responseString)

                            For Each o In lst
                                ' A record whose time is not in D_FORMAT throws here and ends the
                                ' loop in the inner Catch. Rows already added stay in the tables,
                                ' and their points are still plotted below.
                                Dim d2 = DateTime.ParseExact(o.time, D_FORMAT, culture)

                                Dim r As DataRow = DailyT.NewRow()
                                r(COLs(0)) = d2.ToString(D_FORMAT)
                                r(COLs(1)) = o.kwh
                                r(COLs(2)) = o.kWh_ABC(0)
                                r(COLs(3)) = o.kWh_ABC(1)
                                r(COLs(4)) = o.kWh_ABC(2)
                                Console.WriteLine("{0} = {1}", o.time, o.kwh)
                                DailyT.Rows.Add(r)

                                Dim p As New DataPoint()
                                p.SetValueXY(d2, {o.kwh})
                                DailyPoints.Add(p)

                                If Lastmonth < 0 Then
                                    Lastmonth = d2.Month
                                    Lastyear = d2.Year
                                End If

                                ' The grouping works only when the records arrive in ascending
                                ' date order. A month that reappears later would produce a second
                                ' row. Example: days 30 and 31 of month 12 of year Y, then day 1
                                ' of month 1 of year Y+1. The third record flushes a 12/Y row
                                ' holding the first two days' sum, and then a yearly row for Y.
                                If Lastmonth <> d2.Month OrElse Lastyear <> d2.Year Then
                                    D = New DateTime(Lastyear, Lastmonth, 1)
                                    AddRowTable(D, Monthly, MonthlyT, MonthlyPoints, M_FORMAT)
                                    Monthly = New RawData
                                End If
                                ' The current record is summed only after any flush, so it opens
                                ' the new month's total instead of closing the old one.
                                Monthly.Sum(o)

                                If Lastyear <> d2.Year Then
                                    ' The yearly row is formatted with Y_FORMAT, so only Lastyear
                                    ' shows in it; Lastmonth only has to be a valid month.
                                    D = New DateTime(Lastyear, Lastmonth, 1)
                                    AddRowTable(D, Yearly, YearlyT, YearlyPoints, Y_FORMAT)
                                    Yearly = New RawData
                                End If
                                Yearly.Sum(o)

                                Lastmonth = d2.Month
                                Lastyear = d2.Year
                            Next

                            ' Last data
                            If lst.Count > 0 Then
                                D = New DateTime(Lastyear, Lastmonth, 1)
                                AddRowTable(D, Monthly, MonthlyT, MonthlyPoints, M_FORMAT)
                                AddRowTable(D, Yearly, YearlyT, YearlyPoints, Y_FORMAT)
                            End If

                        Catch ex As Exception
                            Console.WriteLine("Read error: " + ex.Message)
                            MyFunction.ShowError(ex.Message)
                        End Try

                        ' Points are collected first and added afterwards, so an empty series is
                        ' skipped and the charts stay cleared.
                        If DailyPoints.Count > 0 Then PlotChart(ChartDaily, DailyPoints)
                        If MonthlyPoints.Count > 0 Then PlotChart(ChartMonthly, MonthlyPoints)
                        If YearlyPoints.Count > 0 Then PlotChart(ChartYearly, YearlyPoints)
                    Else
                        MyFunction.ShowError("Failed to read a data because the system has " + response.StatusCode.ToString())
                    End If
                End Using
            Catch ex As Exception
                Console.WriteLine("Read error: " + ex.Message)
                MyFunction.ShowError("Failed to read a data!" + vbCrLf + vbCrLf + ex.Message)
            End Try
        End Using
        SetProgress(-2)
    End Sub

    Private Sub CbDailyLabel_CheckedChanged(sender As Object, e As EventArgs) Handles CbDailyLabel.CheckedChanged
        ChartDaily.Series(0).IsValueShownAsLabel = CbDailyLabel.Checked
    End Sub

    Private Sub ReloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReloadToolStripMenuItem.Click
        LoadData()
    End Sub

    Private Function SuggestFilename(g As String) As String
        Return g + "_kWh_Use_" + MyDevice.device_id + "_" + DateTime.Now.ToString(Constant.DATE_FORMAT)
    End Function

    Private Sub DailyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DailyToolStripMenuItem.Click
        CSVBuilderFromDataTable(DailyT, SuggestFilename("Daily"))
    End Sub

    Private Sub MonthlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthlyToolStripMenuItem.Click
        CSVBuilderFromDataTable(MonthlyT, SuggestFilename("Monthly"))
    End Sub

    Private Sub YearlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YearlyToolStripMenuItem.Click
        CSVBuilderFromDataTable(YearlyT, SuggestFilename("Yearly"))
    End Sub

    Private Delegate Sub InvokeWithPoints(ByRef chart As Chart, ByVal value As List(Of DataPoint))
    ''' <summary>
    ''' If called from a non-UI thread, PlotChart re-invokes itself on the form's thread through
    ''' InvokeWithPoints. Otherwise it appends every point to the chart's first series.
    ''' </summary>
    Private Sub PlotChart(ByRef chart As Chart, value As List(Of DataPoint))
        If chart.InvokeRequired Then
            Dim d As New InvokeWithPoints(AddressOf PlotChart)
            Me.Invoke(d, chart, value)
        Else
            For Each p In value
                chart.Width *= 2
                chart.Series(0).Points.Add(p)
            Next
        End If
    End Sub

    Private Sub CSVBuilderFromDataTable(DataT As DataTable, filename As String)
        ' Maximum is one more than the row count, so PgBar.Value = x stays in range for every row
        ' index, including an empty table.
        PgBar.Maximum = DataT.Rows.Count + 1
        Dim CSVcols As New List(Of String)
        For c As Int32 = 0 To DataT.Columns.Count - 1
            CSVcols.Add(DataT.Columns(c).ColumnName)
        Next
        ' The header line is built from the column names before the dialog opens. If the user
        ' cancels, nothing is written.
        Dim CSVString As System.Text.StringBuilder = New System.Text.StringBuilder(String.Join(",", CSVcols))
        CSVString.Append(Environment.NewLine)

        SaveFileDialog1.FileName = filename
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            SetProgress(0)
            Dim LastRow As Int32 = DataT.Rows.Count - 1
            Dim SW As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveFileDialog1.FileName, False)
            For x As Int32 = 0 To LastRow
                For y As Int32 = 0 To DataT.Columns.Count - 1
                    ' Each cell is converted to text implicitly. Only fields that contain a comma
                    ' are wrapped in quotes.
                    Dim rowText As String = DataT.Rows(x).ItemArray(y)
                    If rowText.Contains(",") Then rowText = """" & rowText & """"
                    CSVString.Append(rowText & ",")
                Next
                CSVString.Length -= 1 ' no comma after the last field
                CSVString.Append(Environment.NewLine)

                ' The buffer is flushed at row 0, then every 500 rows, then at the last row, so at
                ' most about 500 rows sit in memory. The first flush also writes the header.
                If x = LastRow OrElse x Mod 500 = 0 Then
                    PgBar.Value = x
                    Try
                        SW.Write(CSVString)
                    Catch ex As Exception
                        Console.WriteLine("ERROR: " + ex.Message)
                        MyFunction.ShowError(ex.Message)
                        SetProgress(-2)
                        Return
                    End Try
                    CSVString = Nothing
                    CSVString = New System.Text.StringBuilder
                    Console.WriteLine("saved {0} rows", x)
                End If
            Next
            ' With zero rows the loop never runs, so the header still in the buffer is written
            ' here.
            If LastRow < 0 Then SW.Write(CSVString) ' no rows: the header alone
            SW.Close()
            SW = Nothing
            CSVString = Nothing
            PgBar.Value = PgBar.Maximum
            ' On Yes, the saved file is opened with its default program through Process.Start.
            If MyFunction.ShowConfirm("บันทึกไฟล์สำเร็จ: " + SaveFileDialog1.FileName + vbCrLf + vbCrLf + "คุณต้องการเปิดไฟล์หรือไม่?") = MsgBoxResult.Yes Then Process.Start(SaveFileDialog1.FileName)
            PgBar.Value = 0
            SetProgress(-2)
        End If

    End Sub

    Private Delegate Sub InvokeWithInterger(ByVal value As Int32)
    ''' <summary>
    ''' -2 hides the bar, any other negative value shows a marquee for a read of unknown length, and
    ''' a value of zero or more shows a continuous bar at that value. Calls from other threads are
    ''' marshalled to the UI thread.
    ''' </summary>
    Private Sub SetProgress(pg As Int32)
        If Me.InvokeRequired Then
            Dim d As New InvokeWithInterger(AddressOf SetProgress)
            Me.Invoke(d, pg)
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

End Class
