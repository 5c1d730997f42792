<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLog))
        Me.GbStart = New System.Windows.Forms.GroupBox()
        Me.DateTimePickerStart = New System.Windows.Forms.DateTimePicker()
        Me.TabControlLog = New System.Windows.Forms.TabControl()
        Me.TabPageChart = New System.Windows.Forms.TabPage()
        Me.FlowLayLog = New System.Windows.Forms.FlowLayoutPanel()
        Me.LogView1 = New ElectMonitoring.LogView()
        Me.TabPageTable = New System.Windows.Forms.TabPage()
        Me.DataGridLog = New System.Windows.Forms.DataGridView()
        Me.Col_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PgBar = New System.Windows.Forms.ProgressBar()
        Me.BtnExport = New System.Windows.Forms.Button()
        Me.GbDays = New System.Windows.Forms.GroupBox()
        Me.CbDays = New System.Windows.Forms.ComboBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.BtnKWhUse = New System.Windows.Forms.Button()
        Me.GbStart.SuspendLayout()
        Me.TabControlLog.SuspendLayout()
        Me.TabPageChart.SuspendLayout()
        Me.FlowLayLog.SuspendLayout()
        Me.TabPageTable.SuspendLayout()
        CType(Me.DataGridLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbDays.SuspendLayout()
        Me.SuspendLayout()
        '
        'GbStart
        '
        Me.GbStart.Controls.Add(Me.DateTimePickerStart)
        Me.GbStart.Location = New System.Drawing.Point(5, 9)
        Me.GbStart.Name = "GbStart"
        Me.GbStart.Size = New System.Drawing.Size(195, 58)
        Me.GbStart.TabIndex = 0
        Me.GbStart.TabStop = False
        Me.GbStart.Text = "Start date"
        '
        'DateTimePickerStart
        '
        Me.DateTimePickerStart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerStart.Location = New System.Drawing.Point(6, 23)
        Me.DateTimePickerStart.Name = "DateTimePickerStart"
        Me.DateTimePickerStart.Size = New System.Drawing.Size(181, 23)
        Me.DateTimePickerStart.TabIndex = 0
        '
        'TabControlLog
        '
        Me.TabControlLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlLog.Controls.Add(Me.TabPageChart)
        Me.TabControlLog.Controls.Add(Me.TabPageTable)
        Me.TabControlLog.Location = New System.Drawing.Point(5, 73)
        Me.TabControlLog.Name = "TabControlLog"
        Me.TabControlLog.SelectedIndex = 0
        Me.TabControlLog.Size = New System.Drawing.Size(1003, 621)
        Me.TabControlLog.TabIndex = 0
        '
        'TabPageChart
        '
        Me.TabPageChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.TabPageChart.Controls.Add(Me.FlowLayLog)
        Me.TabPageChart.Location = New System.Drawing.Point(4, 25)
        Me.TabPageChart.Name = "TabPageChart"
        Me.TabPageChart.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChart.Size = New System.Drawing.Size(995, 592)
        Me.TabPageChart.TabIndex = 0
        Me.TabPageChart.Text = "Charts"
        '
        'FlowLayLog
        '
        Me.FlowLayLog.AutoScroll = True
        Me.FlowLayLog.Controls.Add(Me.LogView1)
        Me.FlowLayLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayLog.ForeColor = System.Drawing.Color.White
        Me.FlowLayLog.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayLog.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayLog.Name = "FlowLayLog"
        Me.FlowLayLog.Padding = New System.Windows.Forms.Padding(4)
        Me.FlowLayLog.Size = New System.Drawing.Size(989, 586)
        Me.FlowLayLog.TabIndex = 0
        '
        'LogView1
        '
        Me.LogView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LogView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LogView1.Location = New System.Drawing.Point(8, 8)
        Me.LogView1.Margin = New System.Windows.Forms.Padding(4)
        Me.LogView1.Name = "LogView1"
        Me.LogView1.Padding = New System.Windows.Forms.Padding(8)
        Me.LogView1.Size = New System.Drawing.Size(457, 274)
        Me.LogView1.TabIndex = 0
        '
        'TabPageTable
        '
        Me.TabPageTable.Controls.Add(Me.DataGridLog)
        Me.TabPageTable.Location = New System.Drawing.Point(4, 25)
        Me.TabPageTable.Name = "TabPageTable"
        Me.TabPageTable.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTable.Size = New System.Drawing.Size(995, 592)
        Me.TabPageTable.TabIndex = 1
        Me.TabPageTable.Text = "Table"
        Me.TabPageTable.UseVisualStyleBackColor = True
        '
        'DataGridLog
        '
        Me.DataGridLog.AllowUserToAddRows = False
        Me.DataGridLog.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridLog.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_ID})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridLog.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridLog.EnableHeadersVisualStyles = False
        Me.DataGridLog.Location = New System.Drawing.Point(3, 3)
        Me.DataGridLog.Name = "DataGridLog"
        Me.DataGridLog.ReadOnly = True
        Me.DataGridLog.RowHeadersVisible = False
        Me.DataGridLog.Size = New System.Drawing.Size(989, 586)
        Me.DataGridLog.TabIndex = 0
        '
        'Col_ID
        '
        Me.Col_ID.HeaderText = "ID"
        Me.Col_ID.Name = "Col_ID"
        Me.Col_ID.ReadOnly = True
        '
        'PgBar
        '
        Me.PgBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PgBar.BackColor = System.Drawing.SystemColors.Control
        Me.PgBar.Location = New System.Drawing.Point(348, 47)
        Me.PgBar.Name = "PgBar"
        Me.PgBar.Size = New System.Drawing.Size(650, 20)
        Me.PgBar.TabIndex = 2
        '
        'BtnExport
        '
        Me.BtnExport.ForeColor = System.Drawing.Color.Green
        Me.BtnExport.Location = New System.Drawing.Point(348, 12)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(100, 30)
        Me.BtnExport.TabIndex = 3
        Me.BtnExport.Text = "Export"
        Me.BtnExport.UseVisualStyleBackColor = True
        '
        'GbDays
        '
        Me.GbDays.Controls.Add(Me.CbDays)
        Me.GbDays.Location = New System.Drawing.Point(206, 9)
        Me.GbDays.Name = "GbDays"
        Me.GbDays.Size = New System.Drawing.Size(136, 58)
        Me.GbDays.TabIndex = 3
        Me.GbDays.TabStop = False
        Me.GbDays.Text = "Days"
        '
        'CbDays
        '
        Me.CbDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbDays.FormattingEnabled = True
        Me.CbDays.Location = New System.Drawing.Point(7, 24)
        Me.CbDays.Name = "CbDays"
        Me.CbDays.Size = New System.Drawing.Size(121, 24)
        Me.CbDays.TabIndex = 0
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "CSV Files (*.csv*)|*.csv"
        '
        'BtnKWhUse
        '
        Me.BtnKWhUse.ForeColor = System.Drawing.Color.Blue
        Me.BtnKWhUse.Location = New System.Drawing.Point(454, 12)
        Me.BtnKWhUse.Name = "BtnKWhUse"
        Me.BtnKWhUse.Size = New System.Drawing.Size(184, 30)
        Me.BtnKWhUse.TabIndex = 4
        Me.BtnKWhUse.Text = "Electricity Consumption"
        Me.BtnKWhUse.UseVisualStyleBackColor = True
        '
        'FormLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(1010, 696)
        Me.Controls.Add(Me.BtnKWhUse)
        Me.Controls.Add(Me.GbDays)
        Me.Controls.Add(Me.TabControlLog)
        Me.Controls.Add(Me.GbStart)
        Me.Controls.Add(Me.BtnExport)
        Me.Controls.Add(Me.PgBar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormLog"
        Me.Text = "Data log | Device ID"
        Me.GbStart.ResumeLayout(False)
        Me.TabControlLog.ResumeLayout(False)
        Me.TabPageChart.ResumeLayout(False)
        Me.FlowLayLog.ResumeLayout(False)
        Me.TabPageTable.ResumeLayout(False)
        CType(Me.DataGridLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbDays.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GbStart As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabControlLog As System.Windows.Forms.TabControl
    Friend WithEvents TabPageChart As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTable As System.Windows.Forms.TabPage
    Friend WithEvents FlowLayLog As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LogView1 As ElectMonitoring.LogView
    Friend WithEvents PgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents BtnExport As System.Windows.Forms.Button
    Friend WithEvents DataGridLog As System.Windows.Forms.DataGridView
    Friend WithEvents Col_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GbDays As System.Windows.Forms.GroupBox
    Friend WithEvents CbDays As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents BtnKWhUse As System.Windows.Forms.Button
End Class
