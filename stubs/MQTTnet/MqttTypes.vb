' Stand-in for the MQTTnet 3 types used by FormLogin and FormMain2 besides the client itself:
' factory, options builder, event args, topic filter, subscribe result and the enums they need.
Namespace MQTTnet
    Public Class MqttFactory
        Public Function CreateMqttClient() As Client.MqttClient
            Return New Client.MqttClient
        End Function
    End Class

    Public Class MqttApplicationMessage
        Public Property Topic As String
        Public Property Payload As Byte()
    End Class

    Public Class MqttApplicationMessageReceivedEventArgs
        Public Property ApplicationMessage As MqttApplicationMessage
    End Class

    Public Class MqttTopicFilter
        Public Property Topic As String
        Public Property QualityOfServiceLevel As Protocol.MqttQualityOfServiceLevel
    End Class
End Namespace

Namespace MQTTnet.Protocol
    ''' <summary>
    ''' Only QoS 0 exists here; MQTTnet also has AtLeastOnce and ExactlyOnce.
    ''' </summary>
    Public Enum MqttQualityOfServiceLevel
        AtMostOnce = 0
    End Enum
End Namespace

Namespace MQTTnet.Client.Receiving
    ' The type UseApplicationMessageReceivedHandler takes (AddressOf a Sub(e)).
    Public Delegate Sub MqttApplicationMessageReceivedHandler(e As MqttApplicationMessageReceivedEventArgs)
End Namespace

Namespace MQTTnet.Client.Connecting
    Public Class MqttClientConnectedEventArgs
    End Class
End Namespace

Namespace MQTTnet.Client.Disconnecting
    Public Enum MqttClientDisconnectReason
        NormalDisconnection = 0
        UnspecifiedError = 128
    End Enum

    Public Class MqttClientDisconnectedEventArgs
        Public Property Reason As MqttClientDisconnectReason
    End Class
End Namespace

Namespace MQTTnet.Client.Subscribing
    ' SUBACK return codes of MQTT 3.1.1: 0-2 = granted QoS, 128 = failure.
    Public Enum MqttClientSubscribeResultCode
        GrantedQoS0 = 0
        GrantedQoS1 = 1
        GrantedQoS2 = 2
        UnspecifiedError = 128
    End Enum

    Public Class MqttClientSubscribeResultItem
        Public Property ResultCode As MqttClientSubscribeResultCode
    End Class

    Public Class MqttClientSubscribeResult
        Public Property Items As List(Of MqttClientSubscribeResultItem)
    End Class
End Namespace

Namespace MQTTnet.Client.Options
    Public Class MqttClientOptions
        ''' <summary>
        ''' ClientId stays Nothing unless it is set, and the connect then fails on it. MQTTnet's
        ''' options start with a random client id.
        ''' </summary>
        Friend ClientId, Host, User, Password As String, Port As Integer
    End Class

    Public Class MqttClientOptionsBuilder
        Private ReadOnly o As New MqttClientOptions

        Public Function WithClientId(id As String) As MqttClientOptionsBuilder
            o.ClientId = id : Return Me
        End Function

        Public Function WithTcpServer(host As String, port As Integer) As MqttClientOptionsBuilder
            o.Host = host : o.Port = port : Return Me
        End Function

        Public Function WithCredentials(user As String, password As String) As MqttClientOptionsBuilder
            o.User = user : o.Password = password : Return Me
        End Function

        Public Function Build() As MqttClientOptions
            Return o
        End Function
    End Class
End Namespace
