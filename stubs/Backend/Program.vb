' Stand-in for the PHP backend under Constant.HOST, used by FormMain2, FormLog and
' FormElectricityConsumption: app/read-table.php, app/get-electricity-consumption.php and
' models/<file>, over an in-memory SQLite database built at start from seed.sql.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Mono.Data.Sqlite
Imports Newtonsoft.Json

Module Program
    Private Db As SqliteConnection
    Private ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(args As String())
        Db = New SqliteConnection("Data Source=:memory:")
        Db.Open()
        Exec(File.ReadAllText(Path.Combine(Dir, "seed.sql"))).ExecuteNonQuery()
        Dim server As New HttpListener
        server.Prefixes.Add($"http://127.0.0.1:{args(0)}/")
        server.Start()
        Console.WriteLine("Listening on http://127.0.0.1:{0}/", args(0))
        While True
            Dim ctx = server.GetContext()
            Dim code = 200, body As String
            Try
                body = Answer(ctx.Request, code)
            Catch ex As Exception
                code = 500
                body = ex.Message
            End Try
            Console.WriteLine("{0} {1} -> {2}", ctx.Request.HttpMethod, ctx.Request.RawUrl, code)
            Dim bytes = Encoding.UTF8.GetBytes(body)
            ctx.Response.StatusCode = code
            ctx.Response.ContentType = If(code = 200, "application/json", "text/plain") & "; charset=utf-8"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        End While
    End Sub

    Private Function Exec(sql As String) As SqliteCommand
        Return New SqliteCommand(sql, Db)
    End Function

    Private Function Answer(req As HttpListenerRequest, ByRef code As Integer) As String
        Dim p = req.Url.AbsolutePath
        Dim form = Web.HttpUtility.ParseQueryString(New StreamReader(req.InputStream).ReadToEnd())
        If p = "/app/read-table.php" Then
            Dim rows As New List(Of Dictionary(Of String, Object))
            Using r = Exec(form("sql_message")).ExecuteReader()
                While r.Read()
                    Dim row As New Dictionary(Of String, Object)
                    For i = 0 To r.FieldCount - 1
                        row(r.GetName(i)) = r(i)
                    Next
                    rows.Add(row)
                End While
            End Using
            Return JsonConvert.SerializeObject(rows)
        ElseIf p = "/app/get-electricity-consumption.php" Then
            Dim q = Exec("SELECT count(*) FROM sqlite_master WHERE type='table' AND name=@t")
            q.Parameters.AddWithValue("@t", form("table"))
            If CLng(q.ExecuteScalar()) = 0 Then Throw New Exception("Table not found: " & form("table"))
            Dim rows As New List(Of Object)
            Using r = Exec($"SELECT strftime('%d/%m/%Y', day), kwh, a, b, c FROM ""{form("table")}"" ORDER BY day").ExecuteReader()
                While r.Read()
                    rows.Add(New With {.time = r(0), .kwh = r(1), .kWh_ABC = {r(2), r(3), r(4)}})
                End While
            End Using
            Return JsonConvert.SerializeObject(rows)
        End If
        Dim f = Path.Combine(Dir, "models", Path.GetFileName(p))
        If p.StartsWith("/models/") AndAlso File.Exists(f) Then Return File.ReadAllText(f)
        code = 404
        Return "Not Found"
    End Function
End Module
