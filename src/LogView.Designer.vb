<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.ChartLog = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.PicFullScreen = New System.Windows.Forms.PictureBox()
        Me.LabelValue = New System.Windows.Forms.Label()
        CType(Me.ChartLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFullScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelTitle
        '
        Me.LabelTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LabelTitle.ForeColor = System.Drawing.Color.White
        Me.LabelTitle.Location = New System.Drawing.Point(12, 8)
        Me.LabelTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(446, 20)
        Me.LabelTitle.TabIndex = 0
        Me.LabelTitle.Text = "Key | Title"
        '
        'ChartLog
        '
        Me.ChartLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ChartLog.BorderlineColor = System.Drawing.Color.Violet
        ChartArea2.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea2.AxisX.LabelStyle.ForeColor = System.Drawing.Color.White
        ChartArea2.AxisX.LabelStyle.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea2.AxisX.LineColor = System.Drawing.Color.White
        ChartArea2.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisX.MajorTickMark.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisX.MinorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisX.MinorTickMark.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisX.ScaleBreakStyle.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisX.TitleForeColor = System.Drawing.Color.White
        ChartArea2.AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea2.AxisY.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
        ChartArea2.AxisY.LabelStyle.ForeColor = System.Drawing.Color.White
        ChartArea2.AxisY.LineColor = System.Drawing.Color.LightGray
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        ChartArea2.AxisY.MajorTickMark.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisY.MinorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisY.MinorTickMark.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisY.TitleForeColor = System.Drawing.Color.Gray
        ChartArea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea2.BackSecondaryColor = System.Drawing.Color.White
        ChartArea2.BorderColor = System.Drawing.Color.White
        ChartArea2.Name = "ChartArea1"
        Me.ChartLog.ChartAreas.Add(ChartArea2)
        Legend2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Legend2.BackSecondaryColor = System.Drawing.Color.White
        Legend2.Enabled = False
        Legend2.ForeColor = System.Drawing.Color.White
        Legend2.HeaderSeparatorColor = System.Drawing.Color.White
        Legend2.ItemColumnSeparatorColor = System.Drawing.Color.White
        Legend2.Name = "Legend1"
        Me.ChartLog.Legends.Add(Legend2)
        Me.ChartLog.Location = New System.Drawing.Point(0, 55)
        Me.ChartLog.Name = "ChartLog"
        Series2.BorderWidth = 2
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series2.Color = System.Drawing.Color.Yellow
        Series2.LabelForeColor = System.Drawing.Color.WhiteSmoke
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.ChartLog.Series.Add(Series2)
        Me.ChartLog.Size = New System.Drawing.Size(500, 245)
        Me.ChartLog.TabIndex = 4
        Me.ChartLog.Text = "Chart1"
        '
        'PicFullScreen
        '
        Me.PicFullScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicFullScreen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicFullScreen.Image = My.Resources.Resources.maximize
        Me.PicFullScreen.Location = New System.Drawing.Point(465, 8)
        Me.PicFullScreen.Name = "PicFullScreen"
        Me.PicFullScreen.Size = New System.Drawing.Size(24, 24)
        Me.PicFullScreen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicFullScreen.TabIndex = 5
        Me.PicFullScreen.TabStop = False
        '
        'LabelValue
        '
        Me.LabelValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LabelValue.ForeColor = System.Drawing.Color.White
        Me.LabelValue.Location = New System.Drawing.Point(16, 32)
        Me.LabelValue.Name = "LabelValue"
        Me.LabelValue.Size = New System.Drawing.Size(473, 20)
        Me.LabelValue.TabIndex = 7
        Me.LabelValue.Text = "23.5 V"
        Me.LabelValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Controls.Add(Me.LabelValue)
        Me.Controls.Add(Me.PicFullScreen)
        Me.Controls.Add(Me.ChartLog)
        Me.Controls.Add(Me.LabelTitle)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "LogView"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.Size = New System.Drawing.Size(500, 300)
        CType(Me.ChartLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFullScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelTitle As Label
    Friend WithEvents PicFullScreen As PictureBox
    Friend WithEvents LabelValue As Label
    Friend WithEvents ChartLog As DataVisualization.Charting.Chart
End Class
