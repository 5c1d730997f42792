Public Class ModelData
    Property name As String
    Property group_name As String
    ''' <summary>
    ''' One entry per value a device reports, in the order of its status line.
    ''' </summary>
    Property log As List(Of LogData)
End Class
