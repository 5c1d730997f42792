' Stand-in for the System.Windows.Forms.DataVisualization.Charting element types
' (ChartArea, Axis, Legend, Series, DataPoint and the enums) that LogView, FormLog,
' FormElectricityConsumption and LogData set or read. Settings are only stored;
' Chart.vb paints with the few that matter.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' This enum has only two members, so values cast from the real enum, which has many more chart
    ''' types, do not match.
    ''' </summary>
    Public Enum SeriesChartType
        Column
        FastLine
    End Enum

    ''' <summary>
    ''' The real enum begins with Auto, which is its default for series. Here an unset XValueType is
    ''' Double, which Chart.vb reads as a numeric X axis.
    ''' </summary>
    Public Enum ChartValueType
        [Double]
        DateTime
        [Date]
        Time
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
        Days
        Months
        Years
    End Enum

    Public Enum ChartDashStyle
        Solid
        Dash
    End Enum

    Public Enum Docking
        Top
    End Enum

    Public Class LabelStyle
        Public Property ForeColor As Color = Color.Black
        Public Property IntervalType As DateTimeIntervalType
        Public Property Format As String = ""
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle
    End Class

    Public Class TickMark
        Inherits Grid
    End Class

    Public Class AxisScrollBar
        Public Property BackColor As Color
        Public Property ButtonColor As Color
        Public Property LineColor As Color
    End Class

    Public Class AxisScaleBreakStyle
        Public Property LineColor As Color
    End Class

    Public Class Axis
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IntervalType As DateTimeIntervalType
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitMinFontSize As Integer = 6
        Public Property LabelStyle As New LabelStyle
        Public Property LineColor As Color = Color.Black
        Public Property MajorGrid As New Grid
        Public Property MinorGrid As New Grid
        Public Property MajorTickMark As New TickMark
        Public Property MinorTickMark As New TickMark
        Public Property ScrollBar As New AxisScrollBar
        Public Property ScaleBreakStyle As New AxisScaleBreakStyle
        Public Property TitleForeColor As Color
    End Class

    Public Class ChartArea
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
        Public Property BackColor As Color = Color.Transparent
        Public Property BackSecondaryColor As Color
        Public Property BorderColor As Color = Color.Black
        Public Property BorderWidth As Integer = 1
        Public Property Name As String
    End Class

    Public Class Legend
        Public Property Alignment As StringAlignment
        Public Property BackColor As Color
        Public Property BackSecondaryColor As Color
        Public Property Docking As Docking
        Public Property Enabled As Boolean = True
        Public Property ForeColor As Color
        Public Property HeaderSeparatorColor As Color
        Public Property ItemColumnSeparatorColor As Color
        Public Property Name As String
        Public Property TitleForeColor As Color
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0}

        ' X given as a DateTime is kept as an OLE Automation date, like the original.
        Public Sub SetValueXY(xValue As Object, ParamArray yValue As Object())
            Me.XValue = If(TypeOf xValue Is Date, CDate(xValue).ToOADate(), CDbl(xValue))
            YValues = Array.ConvertAll(yValue, Function(v) CDbl(v))
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Friend Owner As Series

        Public Sub AddXY(xValue As Object, ParamArray yValue As Object())
            Dim p As New DataPoint
            p.SetValueXY(xValue, yValue)
            Add(p)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Owner.Redraw()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Redraw()
        End Sub
    End Class

    Public Class Series
        Friend Chart As Chart
        Private _label As Boolean

        Public Sub New()
            Points = New DataPointCollection With {.Owner = Me}
        End Sub

        Public ReadOnly Property Points As DataPointCollection
        Public Property BorderWidth As Integer = 1
        Public Property ChartArea As String
        Public Property ChartType As SeriesChartType
        ''' <summary>
        ''' The real series defaults to an empty colour and takes one from the chart palette when
        ''' drawn. Here every series that is not given a colour is steel blue.
        ''' </summary>
        Public Property Color As Color = Color.SteelBlue
        Public Property Font As Font
        Public Property LabelBackColor As Color
        Public Property LabelForeColor As Color = Color.Black
        Public Property LabelFormat As String = ""
        Public Property Legend As String
        Public Property Name As String
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType

        Public Property IsValueShownAsLabel As Boolean
            Get
                Return _label
            End Get
            Set(value As Boolean)
                _label = value
                Redraw()
            End Set
        End Property

        Friend Sub Redraw()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)
        Friend Owner As Chart

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            MyBase.InsertItem(index, item)
            item.Chart = Owner
            Owner.Invalidate()
        End Sub
    End Class

End Namespace
