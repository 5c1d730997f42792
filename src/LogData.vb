' Holds one chart data series: labels, a three-element UShort array, a color and its chart points.
Imports System.Windows.Forms.DataVisualization.Charting


Public Class LogData
    Property key As String = ""
    Property unit As String = ""
    Property title As String = ""
    Property now As String = ""
    Property comm As UShort() = New UShort(2) {}
    Property mColor As Color = Color.White
    ''' <summary>
    ''' Starts as Nothing, so callers must assign a list before adding points.
    ''' </summary>
    Property points As List(Of DataPoint)
End Class
