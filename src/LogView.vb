' Holds a full-screen flag defaulting to False and an empty Load handler.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class LogView

    Friend FullScreen As Boolean = False

    Private Sub LogView_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    
End Class
