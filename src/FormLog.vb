Imports System.Text
Imports System.Globalization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FormLog

    ''' <summary>
    ''' Device whose log is shown; it must be set before the form loads. Its model's log list sets
    ''' the table columns, the order of the chart panels and the order of values in real-time
    ''' updates.
    ''' </summary>
    Friend MyDevice As Device = Nothing
    ''' <summary>
    ''' Chart panels kept in the same order as the controls in FlowLayLog, so a panel's index is the
    ''' same in both lists and matches the number in its full-screen button name.
    ''' </summary>
    Dim LViews As List(Of LogView)
    ''' <summary>
    ''' Normal panel size as {width, height}; the width is recalculated from the flow panel width on
    ''' resize, the height comes from the designer panel.
    ''' </summary>
    Dim LViewSizeDefault() As Integer = Nothing
    Const CW_DEFAULT = 457 ' ความกว้าง ค่าเริ่มต้น
    Const CH_DEFAULT = 274 ' ความสูง ค่าเริ่ม้น
    Const CW_MARGIN = 8 ' ค่าระยะห่างของ LogView

    ''' <summary>
    ''' Last flow panel width that was laid out, so a change of height alone does not resize the
    ''' panels.
    ''' </summary>
    Dim FlowLayW As Integer = 0
    ''' <summary>
    ''' Backing table for the grid: a time column, then one Double column per log key.
    ''' </summary>
    Dim DataT As DataTable
    Dim XAxisFormat As String = "HH:mm"

    ''' <summary>
    ''' Loaded range as OLE Automation dates, compared with the current time to decide whether
    ''' real-time values belong on the shown charts.
    ''' </summary>
    Dim DStartOA As Double
    Dim DEndOA As Double
    Dim LoadCnt As Integer = 0 ' reads started; only the last one fills the charts and the table

    Private Sub FormDevice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If IsNothing(MyDevice) Then
            ShowError("Please enter device_id!")
            Me.Close()
        End If
        Me.Text = "Data log of " & MyDevice.device_id & " | " & MyDevice.device_name
        LViews = New List(Of LogView)
        DataT = New DataTable()
        ' Takes the size of the designer panel LogView1 as the normal size, replacing any default
        ' set by an earlier resize.
        ReDim LViewSizeDefault(1)
        LViewSizeDefault(0) = LogView1.Width
        LViewSizeDefault(1) = LogView1.Height
        DataGridLog.Columns.Clear()
        BtnKWhUse.Visible = MyDevice.model.name.Equals("PM3P")

        ' Prepare columns for table
        DataT.Columns.Clear()
        ' Column order must match the row arrays built in GetDataAsync and UpdateLogView: time
        ' first, then the log keys in model order.
        DataT.Columns.Add("time", GetType(DateTime))
        For Each mLogData In MyDevice.model.log
            DataT.Columns.Add(mLogData.key, GetType(Double))
        Next
        DataGridLog.AutoGenerateColumns = True

        DataGridLog.DataSource = DataT

        ' Prepare start and days
        CbDays.Items.Clear()
        ' Entry at index i means i+1 days. Setting index 0 raises SelectedIndexChanged, which
        ' starts the first load.
        For I = 1 To 31
            CbDays.Items.Add(I)
        Next
        CbDays.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Clears the charts and the table, builds a range from midnight of the picked date over the
    ''' chosen number of days, and starts the read that refills both.
    ''' </summary>
    Private Sub LoadData()
        TabControlLog.SelectedIndex = 0
        ' Marquee style while the read runs, because the row count is not known yet.
        SetProgress(-1)
        ' Nothing removes every panel. GetDataAsync creates new panels when the data arrives.
        AddChartView(Nothing)
        DataT.Rows.Clear()

        ' A fixed culture keeps the date text in the query independent of the user's regional
        ' settings.
        Dim Culture = New CultureInfo("en-US") ' for DateTime

        Dim TimeStart As DateTime = DateTimePickerStart.Value.Date
        Dim SqlStart = TimeStart.ToString(Constant.DATE_FORMAT, Culture) & " 00:00:00"
        ' Index 0 gives the next midnight, one full day; index 6 gives seven days. BETWEEN is
        ' inclusive, so a record stamped exactly at the end midnight is also returned.
        Dim TimeEnd As DateTime = TimeStart.AddDays(CbDays.SelectedIndex + 1)
        Dim SqlEnd = TimeEnd.ToString(Constant.DATE_FORMAT, Culture) & " 00:00:00"
        DStartOA = TimeStart.ToOADate
        DEndOA = TimeEnd.ToOADate
        Console.WriteLine("Time range: {0} to {1}", DStartOA, DEndOA)

        ' Labels grow with the span. Example: start on January 30 with index 2 ends on February 2,
        ' giving "dd HH:mm" and then "MM-dd HH:mm".
        XAxisFormat = "HH:mm" ' default X-axis
        If CbDays.SelectedIndex > 0 Then XAxisFormat = "dd " & XAxisFormat
        If Not TimeStart.Month = TimeEnd.Month Then XAxisFormat = "MM-" & XAxisFormat
        If Not TimeStart.Year = TimeEnd.Year Then XAxisFormat = "yyyy-" & XAxisFormat

        Dim template = "SELECT * FROM {0} WHERE time BETWEEN '{1}' AND '{2}' ORDER BY time ASC"
        ' The table name combines the model name and the device id and is passed through
        ' ConvertToDatabaseTableName. Rows come back in ascending time order, which the charts and
        ' the table keep.
        Dim SqlQuery As String = String.Format(template, ConvertToDatabaseTableName("log_" & MyDevice.model.name & "_" & MyDevice.device_id), SqlStart, SqlEnd)
        ' The read resumes on the UI thread, where the table and the charts are changed.
        GetDataAsync(SqlQuery)

    End Sub

    Private Delegate Sub InvokeWithInterger(ByVal value As Integer)
    ''' <summary>
    ''' -2 hides the bar, any other negative shows a marquee, and 0 or more shows a continuous bar
    ''' at that value. Calls from another thread are passed to the UI thread.
    ''' </summary>
    Private Sub SetProgress(pg As Integer)
        If (PgBar.InvokeRequired) Then
            Dim d As New InvokeWithInterger(AddressOf SetProgress)
            Me.Invoke(d, New Object() {pg})
        Else
            PgBar.Visible = Not (pg = -2)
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
    ''' Builds a number format with up to n decimals. For n=2 the result is "#,##0.##", so 1234.5
    ''' shows as 1,234.5. For n of 0 or less it is "#,##0".
    ''' </summary>
    Private Function GetAxisYFormat(n As Integer)
        Dim formatY = "#,##0"
        If n > 0 Then
            formatY = formatY & "."
            While n > 0
                formatY = formatY & "#"
                n -= 1
            End While
        End If
        Return formatY
    End Function

    Private Delegate Sub InvokeWithLogData(ByVal value As LogData)
    ''' <summary>
    ''' With Nothing, it clears all panels. Otherwise it builds one panel from a log entry's title,
    ''' unit, current value, color and points, and appends it to both lists.
    ''' </summary>
    Private Sub AddChartView(value As LogData)
        If FlowLayLog.InvokeRequired Then
            Dim d As New InvokeWithLogData(AddressOf AddChartView)
            Me.Invoke(d, New Object() {value})
        Else
            If IsNothing(value) Then
                LViews.Clear()
                FlowLayLog.Controls.Clear()
            Else
                Dim view = New LogView With {.Name = "LV_" & value.key}
                view.LabelTitle.Text = value.key & " | " & value.title
                view.LabelValue.Text = value.now & " " & value.unit
                ' The control count before adding equals the index this panel gets in LViews and
                ' in FlowLayLog, which the click handler reads back.
                view.PicFullScreen.Name = "FS_" & FlowLayLog.Controls.Count.ToString()
                view.ChartLog.Name = "CV_" & value.key
                ' Uses the format LoadData chose for the current range, so LoadData must run
                ' before any panel is built.
                view.ChartLog.ChartAreas(0).AxisX.LabelStyle.Format = XAxisFormat
                ' The third comm entry gives the number of decimals shown on the Y axis.
                view.ChartLog.ChartAreas(0).AxisY.LabelStyle.Format = GetAxisYFormat(value.comm(2))
                view.ChartLog.Series(0).XValueType = ChartValueType.Time
                view.ChartLog.Series(0).Color = value.mColor
                view.ChartLog.Series(0).Points.Clear()
                For Each point In value.points
                    view.ChartLog.Series(0).Points.Add(point)
                Next
                view.Width = LViewSizeDefault(0)
                view.Height = LViewSizeDefault(1)
                ' Add event click
                AddHandler view.PicFullScreen.Click, AddressOf LogView_FullScreen_Clicked
                LViews.Add(view)
                FlowLayLog.Controls.Add(view)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles one panel between its normal size and almost the full flow panel. The panel index
    ''' comes from the number after "FS_" in the button name.
    ''' </summary>
    Private Sub LogView_FullScreen_Clicked(sender As Object, e As EventArgs)
        Dim pic = CType(sender, PictureBox)
        Dim n = Convert.ToInt32(pic.Name.Replace("FS_", ""))
        If n >= 0 AndAlso n < LViews.Count Then
            ' FullScreen holds the state before the toggle: true means the panel is shrunk back,
            ' false means it is enlarged.
            If LViews(n).FullScreen Then
                LViews(n).Width = LViewSizeDefault(0)
                LViews(n).Height = LViewSizeDefault(1)
            Else
                LViews(n).Width = FlowLayLog.Width - 24
                LViews(n).Height = FlowLayLog.Height - 36
            End If
            ' Toggle
            LViews(n).FullScreen = Not LViews(n).FullScreen
        End If
    End Sub

    ''' <summary>
    ''' Any change of the start date reloads the whole range.
    ''' </summary>
    Private Sub DateTimePickerStart_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePickerStart.ValueChanged
        LoadData()
    End Sub

    ''' <summary>
    ''' Any change of the day count reloads the whole range.
    ''' </summary>
    Private Sub CbDays_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbDays.SelectedIndexChanged
        LoadData()
    End Sub

    ' Real-time update from Form
    Public Sub RealtimeUpdate(data As String())
        ' Check time range
        Dim DCurrent As Double = DateTime.Now.ToOADate
        ' Live values are drawn only while now lies within the loaded range, so a past range stays
        ' unchanged.
        If DCurrent >= DStartOA AndAlso DCurrent <= DEndOA Then
            UpdateLogView(data)
        End If
    End Sub

    Private Delegate Sub InvokeWithStringArray(ByVal value As String())
    ''' <summary>
    ''' Values are matched by position: entry i goes to panel i and to log entry i of the model.
    ''' Calls from a worker thread are passed to the UI thread.
    ''' </summary>
    Private Sub UpdateLogView(value As String())
        If FlowLayLog.InvokeRequired Then
            Dim d As New InvokeWithStringArray(AddressOf UpdateLogView)
            Me.Invoke(d, New Object() {value})
        Else
            Dim Id As Integer = 0
            Dim newDataRow = New List(Of Object)()
            newDataRow.Add(DateTime.Now)
            For Each Lv In LViews
                Dim Val As Double
                ' A value that does not parse is shown as raw text on its panel and adds no chart
                ' point.
                If Double.TryParse(value(Id), Val) Then
                    ' Velue format
                    Dim LogData = MyDevice.model.log(Id)
                    newDataRow.Add(Val)
                    ' Keeps the log entry's current value in the same decimal format as its axis.
                    LogData.now = Val.ToString(GetAxisYFormat(LogData.comm(2)))
                    Lv.LabelValue.Text = LogData.now & " " & LogData.unit
                    Lv.ChartLog.Series(0).Points.AddXY(DateTime.Now.ToOADate, Val)
                Else
                    Lv.LabelValue.Text = value(Id)
                End If
                Id += 1
            Next
            ' A row is added only when every value parsed and the number of panels equals the
            ' number of values. Otherwise the table skips this sample, while the charts still get
            ' the points that did parse.
            If newDataRow.Count = value.Count + 1 Then DataT.Rows.Add(newDataRow.ToArray())
        End If
    End Sub


    ''' <summary>
    ''' Formats a date with the same fixed culture and date format used for queries.
    ''' </summary>
    Private Function GetDateString(d As Date) As String
        Dim Culture = New CultureInfo("en-US")
        Return d.ToString(Constant.DATE_FORMAT, Culture)
    End Function

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        CSVBuilderFromDataTable()
    End Sub

    ''' <summary>
    ''' Gives the time column a width of 150 and the date-time format. The width check applies this
    ''' only when the width differs.
    ''' </summary>
    Private Sub DataGridLog_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridLog.ColumnAdded
        Console.WriteLine("DataGridResults_ColumnAdded...{0} {1} {2}", e.Column.DataPropertyName, e.Column.Width, e.Column.FillWeight)
        If e.Column.DataPropertyName.Equals("time") Then
            If Not e.Column.Width = 150 Then
                e.Column.Width = 150
                e.Column.DefaultCellStyle.Format = Constant.DATETIME_FORMAT
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid's header texts and cell values to a chosen file in chunks, showing progress
    ''' on the bar. Each data row ends with a comma after its last field.
    ''' </summary>
    Private Sub CSVBuilderFromGridTable()
        PgBar.Maximum = DataGridLog.Rows.Count + 1
        Console.WriteLine("PgBar {0} to {1}", PgBar.Minimum, PgBar.Maximum)
        Dim ColumNames = New List(Of String)()
        For c = 0 To DataGridLog.Columns.Count - 1
            ColumNames.Add(DataGridLog.Columns(c).HeaderText)
        Next
        Dim CSVInMemory As New StringBuilder(String.Join(",", ColumNames))
        CSVInMemory.Append(Environment.NewLine)
        SaveFileDialog1.FileName = SuggestFilename()
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim totalRows = DataGridLog.Rows.Count - 1
            Dim fileWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveFileDialog1.FileName, False)
            For r = 0 To totalRows
                For c = 0 To DataGridLog.Columns.Count - 1
                    Dim rowData As String = DataGridLog.Rows(r).Cells(c).Value
                    If rowData.Contains(",") Then
                        rowData = """" & rowData & """"
                    End If
                    CSVInMemory.Append(rowData & ",")
                Next
                CSVInMemory.Append(Environment.NewLine)
                ' Flushes at row 0, at every 500th row and at the last row. The first flush also
                ' carries the header line.
                If (r = totalRows OrElse r Mod 500 = 0) Then
                    PgBar.Value = r
                    Try
                        fileWriter.Write(CSVInMemory)
                    Catch ex As Exception
                        Console.WriteLine("ERROR: " + ex.Message)
                        Exit Sub
                    End Try
                    CSVInMemory = Nothing
                    CSVInMemory = New StringBuilder()
                    Console.WriteLine("saved {0} rows", r)
                End If
            Next
            fileWriter.Close()
            fileWriter = Nothing
            CSVInMemory = Nothing
            PgBar.Value = PgBar.Maximum 'Success
            Dim res = ShowConfirm("บันทึกไฟล์สำเร็จ: " + SaveFileDialog1.FileName + vbCrLf + vbCrLf + "คุณต้องการเปิดไฟล์หรือไม่?")
            If res = MsgBoxResult.Yes Then
                Process.Start(SaveFileDialog1.FileName)
            End If
            PgBar.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Exports DataT to a chosen CSV file: column names as the header, then one line per row. The
    ''' text is built in memory and written in chunks to limit memory use.
    ''' </summary>
    Private Sub CSVBuilderFromDataTable()

        ' One more than the row count, so the last row index stays below the bar maximum.
        PgBar.Maximum = DataT.Rows.Count + 1
        Dim ColumNames = New List(Of String)()
        For c = 0 To DataT.Columns.Count - 1
            ColumNames.Add(DataT.Columns(c).ColumnName)
        Next
        Dim CSVInMemory As New StringBuilder(String.Join(",", ColumNames))
        CSVInMemory.Append(Environment.NewLine)
        SaveFileDialog1.FileName = SuggestFilename()
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim totalRows = DataT.Rows.Count - 1
            Dim fileWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveFileDialog1.FileName, False)
            For r = 0 To totalRows
                For c = 0 To DataT.Columns.Count - 1
                    Dim rowData As String = DataT.Rows(r).ItemArray(c)
                    ' A field that contains a comma is wrapped in double quotes so it stays one
                    ' field.
                    If rowData.Contains(",") Then
                        rowData = """" & rowData & """"
                    End If
                    CSVInMemory.Append(rowData & ",")
                Next
                CSVInMemory.Length -= 1 ' no comma after the last field
                CSVInMemory.Append(Environment.NewLine)
                ' Example with 1200 rows: the last index is 1199, so chunks are written at rows 0,
                ' 500, 1000 and 1199.
                If (r = totalRows OrElse r Mod 500 = 0) Then
                    PgBar.Value = r
                    Try
                        fileWriter.Write(CSVInMemory)
                    Catch ex As Exception
                        Console.WriteLine("ERROR: " + ex.Message)
                        ' A failed write stops the export and shows the message. The bar keeps the
                        ' last progress value.
                        ShowError(ex.Message)
                        Exit Sub
                    End Try
                    CSVInMemory = Nothing
                    CSVInMemory = New StringBuilder()
                    Console.WriteLine("saved {0} rows", r)
                End If
            Next
            If totalRows < 0 Then fileWriter.Write(CSVInMemory) ' no rows: the header alone
            fileWriter.Close()
            fileWriter = Nothing
            CSVInMemory = Nothing
            PgBar.Value = PgBar.Maximum 'Success
            ' Offers to open the saved file, then resets the bar to 0.
            Dim res = ShowConfirm("บันทึกไฟล์สำเร็จ: " + SaveFileDialog1.FileName + vbCrLf + vbCrLf + "คุณต้องการเปิดไฟล์หรือไม่?")
            If res = MsgBoxResult.Yes Then
                Process.Start(SaveFileDialog1.FileName)
            End If
            PgBar.Value = 0
        End If
    End Sub

    Private Sub TabControlLog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControlLog.SelectedIndexChanged
        ' The grid tab is laid out again when shown, so columns added while it was hidden are
        ' sized.
        If TabControlLog.SelectedIndex = 1 Then
            DataGridLog.PerformLayout()
        End If
    End Sub

    Private Sub FlowLayLog_SizeChanged(sender As Object, e As EventArgs) Handles FlowLayLog.SizeChanged
        ' This can run while the designer sets up the form, before Load, so built-in defaults
        ' cover that case.
        If IsNothing(LViewSizeDefault) Then LViewSizeDefault = New Integer() {CW_DEFAULT, CH_DEFAULT}
        If FlowLayW = FlowLayLog.Width Then Exit Sub
        ' Width changed
        Console.WriteLine("FlowLayLog_SizeChanged...")
        ' New normal panel width from the flow width minus padding, based on the default width and
        ' the margin between panels.
        LViewSizeDefault(0) = CalculateWidthOfItemInParent(FlowLayLog.Width, 2 * FlowLayLog.Padding.All, CW_DEFAULT, CW_MARGIN)
        If (Not IsNothing(LViews)) AndAlso LViews.Count > 0 Then
            ' Enlarged panels follow the flow panel size minus padding and 20 pixels. Normal
            ' panels get the recalculated normal size.
            Dim w As Integer = FlowLayLog.Width - (2 * FlowLayLog.Padding.All) - 20
            Dim h As Integer = FlowLayLog.Height - (2 * FlowLayLog.Padding.All) - 20
            For Each Lv In LViews
                If Lv.FullScreen Then
                    Lv.Width = w
                    Lv.Height = h
                Else
                    Lv.Width = LViewSizeDefault(0)
                    Lv.Height = LViewSizeDefault(1)
                End If
            Next Lv
        End If
        FlowLayW = FlowLayLog.Width
    End Sub

    ''' <summary>
    ''' Example result: "Log_" + device id + "_" + start date + " to " + end date, where the end is
    ''' the start plus the chosen day count, as in LoadData.
    ''' </summary>
    Private Function SuggestFilename() As String
        Dim Fname = "Log_" & MyDevice.device_id & "_"
        Dim Culture = New CultureInfo("en-US") ' for DateTime
        Dim TimeStart As DateTime = DateTimePickerStart.Value
        Dim SqlStart = TimeStart.ToString(Constant.DATE_FORMAT, Culture)
        Dim TimeEnd As DateTime = TimeStart.AddDays(CbDays.SelectedIndex + 1)
        Dim SqlEnd = TimeEnd.ToString(Constant.DATE_FORMAT, Culture)
        Fname = Fname & SqlStart & " to " & SqlEnd
        Return Fname
    End Function

    Private Sub BtnKWhUse_Click(sender As Object, e As EventArgs) Handles BtnKWhUse.Click
        Dim F = New FormElectricityConsumption() With {.MyDevice = MyDevice}
        F.ShowDialog()
    End Sub


    ''' <summary>
    ''' Posts the SQL as the form field sql_message to READ_TABLE_URL. It expects a JSON array of
    ''' records holding "time" and one field per log key. Each await resumes on the UI thread.
    ''' </summary>
    Private Async Sub GetDataAsync(sql As String)
        LoadCnt += 1
        ' Keeps this read's number so a later call to LoadData can make this result be ignored.
        Dim load = LoadCnt
        Using Client As New HttpClient
            Console.WriteLine("Reading: " & sql)
            Dim values = New List(Of KeyValuePair(Of String, String))()
            values.Add(New KeyValuePair(Of String, String)("sql_message", sql))
            Dim Content = New FormUrlEncodedContent(values)
            Try
                Using Response As HttpResponseMessage = Await Client.PostAsync(Constant.READ_TABLE_URL, Content)
                    Dim Result As String = Await Response.Content.ReadAsStringAsync()
                    Console.WriteLine("StatusCode: {0}", Response.StatusCode)
                    If load <> LoadCnt Then Return ' the date or the days changed while this read ran
                    ' Switches the bar to continuous at 0. It stays visible until another call
                    ' changes it.
                    SetProgress(0)
                    If Response.StatusCode = Net.HttpStatusCode.OK Then
                        Dim Points As JArray
                        Try
                            Points = JsonConvert.DeserializeObject(Of JArray)(Result)
                            Console.WriteLine("Found: {0} points", Points.Count)
                            If Points.Count > 0 Then
                                ' Generate Chart data
                                Dim DPoint = New DataPoint()
                                ' For each log key, it builds points across all records in time
                                ' order. After the inner loop DPoint is the last record, so its
                                ' value becomes the current reading.
                                For Each LogData In MyDevice.model.log
                                    LogData.points = New List(Of DataPoint)
                                    For Each rec In Points
                                        DPoint = New DataPoint
                                        ' A missing key or a non-numeric value throws. The catch
                                        ' below shows the error, and panels built before that stay
                                        ' on screen.
                                        DPoint.SetValueXY(Convert.ToDateTime(rec("time")), Convert.ToDouble(rec(LogData.key)))
                                        LogData.points.Add(DPoint)
                                    Next rec
                                    LogData.now = DPoint.YValues(0).ToString(GetAxisYFormat(LogData.comm(2)))
                                    AddChartView(LogData)
                                Next
                                ' Generate Table
                                For Each rec In Points
                                    Dim newDataRow = New List(Of Object)()
                                    newDataRow.Add(Convert.ToDateTime(rec("time")))
                                    For Each LogData In MyDevice.model.log
                                        newDataRow.Add(Convert.ToDouble(rec(LogData.key)))
                                    Next
                                    DataT.Rows.Add(newDataRow.ToArray())
                                Next
                                Console.WriteLine("Column={0}, Row={1}", DataT.Columns.Count, DataT.Rows.Count)
                            Else
                                ShowAlert("Not found data!")
                            End If
                        Catch ex As Exception
                            Console.WriteLine("Read error: " & ex.Message)
                            ShowError(ex.Message)
                        End Try
                    Else
                        ShowError("Failed to read a data log because the system has " & Response.StatusCode.ToString)
                    End If
                End Using
            Catch ex As Exception
                Console.WriteLine("Read error: " & ex.Message)
                SetProgress(0)
                ShowError("Failed to read a data log!" & vbCrLf & vbCrLf & ex.Message)
            End Try
        End Using
    End Sub

End Class
