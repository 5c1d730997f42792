Imports MQTTnet
Imports MQTTnet.Client
Imports MQTTnet.Client.Receiving
Imports MQTTnet.Client.Disconnecting
Imports MQTTnet.Client.Subscribing
Imports MQTTnet.Client.Connecting
Imports MQTTnet.Client.Options

Imports MessagingToolkit.QRCode.Codec
Imports MessagingToolkit.QRCode.Codec.Data
Imports System.Drawing.Imaging
Imports System.Threading

Public Class FormLogin

    ''' <summary>
    ''' Holds the main form opened after a successful login; its FormClosed handler reads IsLogout
    ''' from it to decide whether to return to the login screen.
    ''' </summary>
    Private FM As FormMain2 = Nothing

    Private MQTT As MqttClient = Nothing
    Private Factory As MqttFactory
    Private Delegate Sub InvokeWithString([text] As String)
    Private Delegate Sub InvokeWithInterger([value] As Integer)

    Private Delegate Sub InvokeWithBoolean([value] As Boolean)

    ''' <summary>
    ''' A fresh GUID per form instance serves as both the MQTT client id and the last segment of the
    ''' login topic.
    ''' </summary>
    Private ReadOnly MQTT_ID As String = Guid.NewGuid.ToString
    ''' <summary>
    ''' This same topic string is encoded into the QR code and subscribed to, so a message published
    ''' on it is what logs this instance in.
    ''' </summary>
    Private ReadOnly topic As String = Constant.SECURITY_KEY + "/login/" + MQTT_ID
    ''' <summary>
    ''' Tracks login progress (0 idle or QR shown, 1 connecting, 2 subscribing, 3 subscribed) so the
    ''' Refresh button can resume at the step that failed.
    ''' </summary>
    Private state As Integer = 0

    Private Sub FormLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = Constant.APP_NAME + " | Login"

        Factory = New MqttFactory
        PicQR.Image = Nothing
        SetError(Nothing)

        Console.WriteLine("MQTT topic for login: {0}", topic)

    End Sub

    ''' <summary>
    ''' Connects only when there is no client or it has dropped; subscribing then happens from the
    ''' connected handler, otherwise it subscribes directly.
    ''' </summary>
    Private Sub RunMQTT()
        state = 1
        If IsNothing(MQTT) OrElse Not MQTT.IsConnected Then
            Console.WriteLine("Connecting MQTT0 server...")
            Connect(MQTT_ID, Constant.MQTT_HOST, Constant.MQTT_USERNAME, Constant.MQTT_PASSWORD)
        Else
            Subscribe()
        End If
    End Sub

    Private Sub CloseMQTT()
        Console.WriteLine("Closing MQTT0 server...{0}", Date.Now.ToString(Constant.TIME_FORMAT))

        ' The disconnect task is not awaited, so form closing continues without waiting for it.
        If Not IsNothing(MQTT) AndAlso MQTT.IsConnected Then MQTT.DisconnectAsync()

        Console.WriteLine("MQTT0 closed...{0}", Date.Now.ToString(Constant.TIME_FORMAT))

    End Sub

    Private Sub Connect(ByVal id As String, ByVal Server As String, ByVal User As String, ByVal Password As String)

        ' A new client is created on every connect, and the handlers are attached before
        ' ConnectAsync so the connected event can trigger Subscribe.
        MQTT = Factory.CreateMqttClient()

        MQTT.UseApplicationMessageReceivedHandler(AddressOf MessageRecieved)
        MQTT.UseDisconnectedHandler(AddressOf MQTT_OnDisconnected)
        MQTT.UseConnectedHandler(AddressOf MQTT_OnConnected)

        Dim options As MqttClientOptionsBuilder = New MqttClientOptionsBuilder()
        options.WithClientId(id).WithTcpServer(Server, Constant.MQTT_PORT)
        If Not String.IsNullOrEmpty(User) Then options.WithCredentials(User, Password)

        ' The connect call is not awaited; everything that follows is driven by the connected and
        ' disconnected handlers.
        MQTT.ConnectAsync(options.Build(), CancellationToken.None).ConfigureAwait(False)
    End Sub

    ''' <summary>
    ''' Runs on an MQTT thread. Payloads that do not parse as an integer are ignored; for example,
    ''' "42" opens the main form for user 42, while "0" or a negative value takes the logged-out
    ''' branch of CreateFormMain.
    ''' </summary>
    Private Sub MessageRecieved(ByVal e As MqttApplicationMessageReceivedEventArgs)
        Dim msg As String = System.Text.Encoding.UTF8.GetString(e.ApplicationMessage.Payload)
        Console.WriteLine("MQTT0_RX: [{0}] {1}", e.ApplicationMessage.Topic, msg)

        Dim uid As Integer = 0

        If Not Integer.TryParse(msg, uid) Then Return

        Console.WriteLine("FormMain2 creating...")

        CreateFormMain(uid)

    End Sub

    Private Sub MQTT_OnDisconnected(ByVal e As MqttClientDisconnectedEventArgs)
        Console.WriteLine("MQTT0_disconnected: {0}", e.Reason)
        ' Any nonzero reason counts as a failure. State is reset to 0 so Refresh regenerates the
        ' QR code and reconnects from scratch.
        If e.Reason > 0 Then
            state = 0
            MyFunction.ShowError("Failed to connect MQTT server!" + vbCrLf + vbCrLf + e.Reason.ToString())
            SetError("MQTT connection error!")

        End If

    End Sub

    Private Sub MQTT_OnConnected(ByVal e As MqttClientConnectedEventArgs)
        Console.WriteLine("MQTT0_connected")
        Subscribe()
    End Sub

    Private Sub Subscribe()
        state = 2
        ' Blocks on the subscription task. MQTT SUBACK codes of 128 and above mean the
        ' subscription was refused.
        Dim rst As MqttClientSubscribeResultCode = MQTT_Subscribe(topic).Result

        If rst < 128 Then
            Console.WriteLine("MQTT0 is subscribed.")
            state = 3
        Else
            Console.WriteLine("MQTT0_Error: {0}", rst)
            ' State stays 2 here, so Refresh retries only the subscription.
            SetError("MQTT subscribe error! " + rst.ToString())
        End If

    End Sub

    Private Async Function MQTT_Subscribe(tp As String) As Task(Of MqttClientSubscribeResultCode)
        Dim mSubscribeResult As MqttClientSubscribeResult = Await MQTT.SubscribeAsync(tp).ConfigureAwait(False)
        ' Only one topic is subscribed, so the first result item is the only one.
        Return mSubscribeResult.Items(0).ResultCode
    End Function


    Private Sub GenerateQRcode(ByVal txt As String)
        ' State is reset first, so if encoding fails, Refresh starts over from QR generation.
        state = 0
        Console.WriteLine("Generate QR by text: " + txt)
        Try

            Dim qrEncoder = New QRCodeEncoder() With {
                .QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE,
                .QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
            }

            PicQR.Image = qrEncoder.Encode(txt, System.Text.Encoding.UTF8)
            PicQR.Visible = True

            RunMQTT()
        Catch ex As Exception
            Console.WriteLine("QR_ERROR: {0}", ex.Message)
            SetError("Generating QR code error")
        End Try
    End Sub

    ''' <summary>
    ''' Re-invokes itself on the UI thread when called from an MQTT thread. Null or empty text shows
    ''' the QR code and hides the error box; any other text does the reverse.
    ''' </summary>
    Private Sub SetError(ByVal [text] As String)

        If Me.InvokeRequired Then
            Dim d As InvokeWithString = New InvokeWithString(AddressOf SetError)
            Me.Invoke(d, New Object() {[text]})
        Else
            PicQR.Visible = String.IsNullOrEmpty([text])
            GbError.Visible = Not String.IsNullOrEmpty([text])
            If GbError.Visible Then LabelError.Text = [text]
        End If

    End Sub

    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        SetError(Nothing)
        ' State 3 falls into Case Else, so refreshing after a successful subscribe redraws the QR
        ' code and runs the MQTT step again.
        Select Case state
            Case 1
                RunMQTT()
            Case 2
                Subscribe()
            Case Else
                GenerateQRcode(topic)
        End Select
    End Sub


    Private Sub CreateFormMain(ByVal id As Integer)

        ' Marshals to the UI thread because MessageRecieved calls this from the MQTT client.
        If Me.InvokeRequired Then
            Dim d As New InvokeWithInterger(AddressOf CreateFormMain)
            Me.Invoke(d, New Object() {id})
        Else
            If id > 0 Then
                Me.Hide()

                ' USER_ID is shared on FormMain2 and is what FormClosing persists to settings.
                FormMain2.USER_ID = id


                FM = New FormMain2()
                AddHandler FM.FormClosed, AddressOf FormMain_FormClosed
                FM.Show()
            Else
                FormMain2.USER_ID = 0
                MyBase.Show()
                ' The QR code is regenerated only when none exists yet, for example after
                ' auto-login at startup skipped it.
                If IsNothing(PicQR.Image) Then GenerateQRcode(topic)
            End If

        End If

    End Sub

    Private Sub FormMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Console.WriteLine("Main closed...")

        ' Logging out returns to the login form with user 0; any other close of the main form also
        ' closes this form, which ends the session.
        If FM.IsLogout Then
            CreateFormMain(0)
        Else
            Me.Close()
        End If

    End Sub

    Private Sub FormLogin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Console.WriteLine("Save user_id: {0}", FormMain2.USER_ID)
        ' Saving the id lets FormLogin_Shown log straight in on the next start without a QR scan.
        My.Settings.user_id = FormMain2.USER_ID
        My.Settings.Save()
        CloseMQTT()

    End Sub

    Private Sub FormLogin_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Console.WriteLine("Last user_id: {0}", My.Settings.user_id)

        ' A saved id greater than zero bypasses the QR code entirely.
        If My.Settings.user_id > 0 Then
            CreateFormMain(My.Settings.user_id)
        Else
            GenerateQRcode(topic)
        End If

    End Sub

End Class
