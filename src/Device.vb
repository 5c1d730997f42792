''' <summary>
''' Holds one device record: integer and string identifiers, file name, registration text, optional
''' model data and online flag.
''' </summary>
Public Class Device
    Property id As Integer
    Property device_name As String
    Property device_id As String
    Property filename As String
    Property registered As String
    Property model As ModelData = Nothing
    Property online As Boolean

End Class
