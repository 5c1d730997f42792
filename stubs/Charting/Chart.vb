' Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart, the chart control
' of LogView and FormElectricityConsumption (Mono's own throws in ChartAreas.Add).
' It paints plainly: background, a few dashed grid lines with axis labels, every series
' as a line (FastLine) or columns (Column) scaled between min and max of X and Y, and
' value labels when Series.IsValueShownAsLabel is set. No legend, no interaction.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Legends As New List(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection With {.Owner = Me}
        Public Property BorderlineColor As Color

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Only the first chart area is drawn, and Series.ChartArea is never read, so every
            ' series lands in it. The real chart draws each area with the series named for it.
            If ChartAreas.Count = 0 Then Return
            Dim g = e.Graphics, a = ChartAreas(0)
            Dim r As New Rectangle(60, 20, Width - 80, Height - 45)
            If r.Width < 10 OrElse r.Height < 10 Then Return
            If a.BackColor.A > 0 Then
                Using b As New SolidBrush(a.BackColor)
                    g.FillRectangle(b, r)
                End Using
            End If

            ' Value range over all series; columns also include 0 and get half a slot each side.
            ' A column's slot is the smallest gap between neighbouring X values of a series.
            Dim x0 = Double.MaxValue, x1 = Double.MinValue, y0 = Double.MaxValue, y1 = Double.MinValue
            Dim n = 1, cols = False, gap = Double.MaxValue
            For Each s In Series
                If s.ChartType = SeriesChartType.Column Then cols = True
                n = Math.Max(n, s.Points.Count)
                For Each p In s.Points
                    x0 = Math.Min(x0, p.XValue) : x1 = Math.Max(x1, p.XValue)
                    y0 = Math.Min(y0, p.YValues(0)) : y1 = Math.Max(y1, p.YValues(0))
                Next
                Dim xs = s.Points.Select(Function(p) p.XValue).OrderBy(Function(x) x).ToList()
                For i = 1 To xs.Count - 1
                    If xs(i) > xs(i - 1) Then gap = Math.Min(gap, xs(i) - xs(i - 1))
                Next
            Next
            If x0 > x1 Then x0 = 0 : x1 = 1 : y0 = 0 : y1 = 1
            ' By default the real chart starts the Y axis at zero for any series type
            ' (Axis.IsStartedFromZero). Here only columns pull 0 into the range.
            If cols Then y0 = Math.Min(y0, 0) : y1 = Math.Max(y1, 0)
            If x1 = x0 Then x0 -= 1 : x1 += 1
            If y1 = y0 Then y0 -= 1 : y1 += 1
            Dim slot = If(gap < Double.MaxValue, gap, (x1 - x0) / Math.Max(n - 1, 1))
            If cols Then x0 -= slot / 2 : x1 += slot / 2
            Dim px = Function(x As Double) CSng(r.Left + (x - x0) / (x1 - x0) * r.Width)
            Dim py = Function(y As Double) CSng(r.Bottom - (y - y0) / (y1 - y0) * r.Height)

            ' Grid lines and axis labels at five ticks.
            Dim isDate = Series.Count > 0 AndAlso Series(0).XValueType <> ChartValueType.Double
            Dim center As New StringFormat With {.Alignment = StringAlignment.Center}
            Dim right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Using gx As New Pen(a.AxisX.MajorGrid.LineColor), gy As New Pen(a.AxisY.MajorGrid.LineColor),
                  bx As New SolidBrush(a.AxisX.LabelStyle.ForeColor), by As New SolidBrush(a.AxisY.LabelStyle.ForeColor)
                If a.AxisX.MajorGrid.LineDashStyle = ChartDashStyle.Dash Then gx.DashStyle = DashStyle.Dash
                If a.AxisY.MajorGrid.LineDashStyle = ChartDashStyle.Dash Then gy.DashStyle = DashStyle.Dash
                ' Axis Interval and IntervalType are ignored, and labels always sit at quarters of
                ' the range. The real chart spaces its labels by those settings.
                For i = 0 To 4
                    Dim x = x0 + (x1 - x0) * i / 4, y = y0 + (y1 - y0) * i / 4
                    g.DrawLine(gx, px(x), r.Top, px(x), r.Bottom)
                    g.DrawLine(gy, r.Left, py(y), r.Right, py(y))
                    Dim tx = If(isDate, DateTime.FromOADate(x).ToString(a.AxisX.LabelStyle.Format), x.ToString(a.AxisX.LabelStyle.Format))
                    g.DrawString(tx, Font, bx, px(x), r.Bottom + 4, center)
                    g.DrawString(y.ToString(a.AxisY.LabelStyle.Format), Font, by, r.Left - 4, py(y), right)
                Next
            End Using
            Using lx As New Pen(a.AxisX.LineColor), ly As New Pen(a.AxisY.LineColor)
                g.DrawLine(lx, r.Left, r.Bottom, r.Right, r.Bottom)
                g.DrawLine(ly, r.Left, r.Top, r.Left, r.Bottom)
            End Using

            ' Series, then their value labels.
            Dim w = CSng(slot / (x1 - x0) * r.Width * 0.7)
            For Each s In Series
                Using pen As New Pen(s.Color, s.BorderWidth), b As New SolidBrush(s.Color), lb As New SolidBrush(s.LabelForeColor)
                    Dim pts As New List(Of PointF)
                    For Each p In s.Points
                        Dim pt As New PointF(px(p.XValue), py(p.YValues(0)))
                        pts.Add(pt)
                        If s.ChartType = SeriesChartType.Column Then
                            g.FillRectangle(b, pt.X - w / 2, Math.Min(pt.Y, py(0)), w, Math.Abs(py(0) - pt.Y))
                        End If
                    Next
                    If s.ChartType = SeriesChartType.FastLine AndAlso pts.Count > 1 Then g.DrawLines(pen, pts.ToArray())
                    If s.IsValueShownAsLabel Then
                        Dim f = If(s.Font, Font)
                        For i = 0 To pts.Count - 1
                            g.DrawString(s.Points(i).YValues(0).ToString(s.LabelFormat), f, lb, pts(i).X, pts(i).Y - f.Height - 2, center)
                        Next
                    End If
                End Using
            Next
        End Sub

    End Class

End Namespace
