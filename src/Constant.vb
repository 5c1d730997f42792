''' <summary>
''' Holds shared settings for the application: date and time format strings, a row limit, service
''' endpoint URLs, MQTT connection values, card colors and the window title. Host values are read
''' from environment variables once, when the class is first used, and fall back to built-in
''' defaults when a variable is unset. Endpoint URLs are built by appending onto HOST and APP, so
''' shared fields must keep this declaration order.
''' </summary>
Public Class Constant
    Public Const DATETIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    Public Const DATE_FORMAT As String = "yyyy-MM-dd"
    Public Const TIME_FORMAT As String = "HH:mm:ss"
    Public Const ROWS_MAX As Integer = 500
    Public Shared ReadOnly HOST = If(Environment.GetEnvironmentVariable("EMONITOR_HOST"), "https://monitor-server.example/emonitor/")
    ''' <summary>
    ''' HOST must end with "/" because paths are appended directly; the default host gives
    ''' ".../emonitor/models/" here.
    ''' </summary>
    Public Shared ReadOnly MODELS_DIR = HOST + "models/"
    Public Shared ReadOnly APP = HOST + "app/"
    Public Shared ReadOnly READ_TABLE_URL = APP + "read-table.php"
    Public Shared ReadOnly INSERT_UPDATE_ANY_URL = APP + "insert-update-any.php"
    Public Shared ReadOnly INSERT_UPDATE_DEVICES_URL = APP + "insert-update-devices.php"
    Public Shared ReadOnly READ_DEVICE_LIST_URL = APP + "read-device-list.php"
    Public Shared ReadOnly DELETE_DEVICE_URL = APP + "delete-device.php"
    ''' <summary>
    ''' The trailing "?" lets callers append query parameters directly.
    ''' </summary>
    Public Shared ReadOnly SEARCH_DEVICES_URL = APP + "search-devices.php?"
    Public Shared ReadOnly DEVICE_LOG_URL = APP + "device_log.php"
    Public Shared ReadOnly GET_ELECTRICITY_BILL_URL = APP + "get-electricity-bill.php"
    Public Shared ReadOnly GET_ELECTRICITY_CONSUMPTION_URL = APP + "get-electricity-consumption.php"
    Public Shared ReadOnly GET_MACHINE_RUN_TIME_URL = APP + "get-machine-run-time.php"

    Public Shared ReadOnly GET_USER_FEATURE = APP + "get-user-feature.php"
    Public Shared ReadOnly SAVE_USER_FEATURE = APP + "save-user-feature.php"

    Public Shared ReadOnly SECURITY_KEY = "YOUR_SECURITY_KEY"

    Public Shared ReadOnly HOST_NET = If(Environment.GetEnvironmentVariable("EMONITOR_HOST_NET"), "https://www.google.com/")
    Public Shared ReadOnly MQTT_HOST = If(Environment.GetEnvironmentVariable("EMONITOR_MQTT_HOST"), "broker.hivemq.com")
    Public Shared ReadOnly MQTT_PORT = 1883
    Public Shared ReadOnly MQTT_USERNAME = ""
    Public Shared ReadOnly MQTT_PASSWORD = ""
    ''' <summary>
    ''' A new GUID is made on each start, so every running instance connects with its own client ID.
    ''' </summary>
    Public Shared ReadOnly MQTT_ID = Guid.NewGuid().ToString()

    Public Shared ReadOnly CARD_BACK_COLOR As Color = Color.FromArgb(64, 64, 64)
    Public Shared ReadOnly CARD_HOVER_COLOR As Color = Color.FromArgb(54, 54, 54)

    ''' <summary>
    ''' The version comes from the assembly, so the title changes with each build version.
    ''' </summary>
    Public Shared ReadOnly APP_NAME As String = "Elect Monitoring V" & My.Application.Info.Version.ToString
End Class
