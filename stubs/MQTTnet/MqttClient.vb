' Stand-in for the MQTTnet 3 client (MQTTnet.Client.MqttClient) used by FormLogin and FormMain2:
' MQTT 3.1.1 over TCP (CONNECT/CONNACK, SUBSCRIBE/SUBACK, PUBLISH at QoS 0 both ways, PINGREQ, DISCONNECT).
' One background thread reads the socket, another runs the handlers in order, so a handler may block
' on SubscribeAsync(...).Result or Control.Invoke. SubscribeAsync ends when the SUBACK arrives, on the
' reading thread; the other Async methods do their work before they return.
' A failed connect or a lost connection calls the disconnected handler with Reason 128, DisconnectAsync with 0.
#Disable Warning BC42356 ' Async Function without Await: on purpose, see above
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports MQTTnet.Client.Connecting
Imports MQTTnet.Client.Disconnecting
Imports MQTTnet.Client.Options
Imports MQTTnet.Client.Receiving
Imports MQTTnet.Client.Subscribing

Namespace MQTTnet.Client
    Public Class MqttClient
        Private tcp As TcpClient, r As Stream, ping As Timer, ended, lastId As Integer, leaving As Boolean
        Private ReadOnly q As New BlockingCollection(Of Action)
        Private ReadOnly subs As New ConcurrentDictionary(Of Integer, TaskCompletionSource(Of MqttClientSubscribeResult))
        Private onMsg As MqttApplicationMessageReceivedHandler
        Private onConn As Action(Of MqttClientConnectedEventArgs)
        Private onDisc As Action(Of MqttClientDisconnectedEventArgs)

        Public ReadOnly Property IsConnected As Boolean

        Public Sub UseApplicationMessageReceivedHandler(h As MqttApplicationMessageReceivedHandler)
            onMsg = h
        End Sub

        Public Sub UseConnectedHandler(h As Action(Of MqttClientConnectedEventArgs))
            onConn = h
        End Sub

        Public Sub UseDisconnectedHandler(h As Action(Of MqttClientDisconnectedEventArgs))
            onDisc = h
        End Sub

        ' The token is not used (the callers pass CancellationToken.None).
        Public Function ConnectAsync(o As MqttClientOptions, c As CancellationToken) As Task
            Dim t As New TaskCompletionSource(Of Boolean)
            Start(Sub()
                      For Each a In q.GetConsumingEnumerable()
                          Try
                              a()
                          Catch ex As Exception
                              Console.WriteLine("MQTT handler: {0}", ex)
                          End Try
                      Next
                  End Sub)
            Start(Sub()
                      Try
                          tcp = New TcpClient(o.Host, o.Port) With {.ReceiveTimeout = 25000}
                          r = New BufferedStream(tcp.GetStream())
                          Dim b As New List(Of Byte), h As Integer
                          Str(b, "MQTT")
                          b.AddRange({4, If(o.User Is Nothing, 2, &HC2), 0, 15}) ' clean session, keep-alive 15 s
                          Str(b, o.ClientId)
                          If o.User IsNot Nothing Then Str(b, o.User) : Str(b, o.Password)
                          Send(&H10, b)
                          Dim p = Read(h)
                          ' A refused CONNACK fails the task with an IOException here. MQTTnet
                          ' throws an MqttConnectingFailedException that carries the result code.
                          If h <> &H20 OrElse p(1) <> 0 Then Throw New IOException("CONNACK " & p(1))
                          _IsConnected = True
                          ping = New Timer(Sub()
                                               Try
                                                   Send(&HC0, New List(Of Byte))
                                               Catch
                                               End Try
                                           End Sub, Nothing, 10000, 10000)
                          q.Add(Sub() onConn?.Invoke(New MqttClientConnectedEventArgs))
                          t.SetResult(True)
                          Do
                              p = Read(h)
                              Dim x As TaskCompletionSource(Of MqttClientSubscribeResult) = Nothing
                              ' The header flags are not read here. A PUBLISH at QoS 1 or 2 would
                              ' keep its packet identifier at the start of Payload and get no
                              ' acknowledgement, whereas MQTTnet parses that identifier and
                              ' acknowledges the message.
                              If h >> 4 = 3 Then
                                  Dim n = p(0) * 256 + p(1)
                                  Dim e As New MqttApplicationMessageReceivedEventArgs With {.ApplicationMessage = New MqttApplicationMessage With {
                                      .Topic = Encoding.UTF8.GetString(p, 2, n), .Payload = p.Skip(n + 2).ToArray()}}
                                  q.Add(Sub() onMsg?.Invoke(e))
                              ElseIf h = &H90 AndAlso subs.TryRemove(p(0) * 256 + p(1), x) Then
                                  x.SetResult(New MqttClientSubscribeResult With {.Items = p.Skip(2).Select(
                                      Function(i) New MqttClientSubscribeResultItem With {.ResultCode = i}).ToList()})
                              End If
                          Loop
                      Catch ex As Exception
                          ' The broker closes the socket after a DISCONNECT that was asked for.
                          Close(If(leaving, MqttClientDisconnectReason.NormalDisconnection, MqttClientDisconnectReason.UnspecifiedError))
                          t.TrySetException(ex)
                      End Try
                  End Sub)
            Return t.Task
        End Function

        Public Async Function DisconnectAsync() As Task
            leaving = True
            Try
                Send(&HE0, New List(Of Byte))
            Finally
                Close(MqttClientDisconnectReason.NormalDisconnection)
            End Try
        End Function

        Public Function SubscribeAsync(topic As String) As Task(Of MqttClientSubscribeResult)
            Return SubscribeAsync({New MqttTopicFilter With {.Topic = topic}})
        End Function

        Public Async Function SubscribeAsync(filters As MqttTopicFilter()) As Task(Of MqttClientSubscribeResult)
            Dim id = Interlocked.Increment(lastId) Mod 65535 + 1, t As New TaskCompletionSource(Of MqttClientSubscribeResult)
            Dim b As New List(Of Byte) From {id >> 8, id And 255}
            For Each f In filters
                Str(b, f.Topic) : b.Add(f.QualityOfServiceLevel)
            Next
            subs(id) = t
            Send(&H82, b)
            Return Await t.Task.ConfigureAwait(False)
        End Function

        Public Async Function PublishAsync(topic As String, payload As String) As Task
            Dim b As New List(Of Byte)
            Str(b, topic) : b.AddRange(Encoding.UTF8.GetBytes(payload))
            Send(&H30, b)
        End Function

        Private Sub Close(reason As MqttClientDisconnectReason)
            If Interlocked.Exchange(ended, 1) = 1 Then Return
            _IsConnected = False
            ping?.Dispose()
            tcp?.Close()
            For Each x In subs.Values
                x.TrySetException(New IOException("MQTT disconnected"))
            Next
            q.Add(Sub() onDisc?.Invoke(New MqttClientDisconnectedEventArgs With {.Reason = reason}))
            q.CompleteAdding()
        End Sub

        Private Shared Sub Start(a As ThreadStart)
            Call New Thread(a) With {.IsBackground = True}.Start()
        End Sub

        Private Shared Sub Str(b As List(Of Byte), s As String)
            Dim x = Encoding.UTF8.GetBytes(s)
            b.Add(x.Length >> 8) : b.Add(x.Length And 255) : b.AddRange(x)
        End Sub

        Private Sub Send(h As Byte, b As List(Of Byte))
            Dim f As New List(Of Byte) From {h}, n = b.Count
            Do
                f.Add(n Mod 128 Or If(n > 127, 128, 0)) : n \= 128
            Loop While n > 0
            f.AddRange(b)
            SyncLock Me
                tcp.GetStream().Write(f.ToArray(), 0, f.Count)
            End SyncLock
        End Sub

        Private Function Read(ByRef h As Integer) As Byte()
            h = Byte1()
            Dim n = 0, m = 1, c As Integer
            Do
                c = Byte1() : n += (c And 127) * m : m *= 128
            Loop While c > 127
            Dim p(n - 1) As Byte
            For i = 0 To n - 1
                p(i) = Byte1()
            Next
            Return p
        End Function

        Private Function Byte1() As Integer
            Byte1 = r.ReadByte()
            If Byte1 < 0 Then Throw New EndOfStreamException()
        End Function
    End Class
End Namespace
