<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain2))
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.PgBar = New System.Windows.Forms.ProgressBar()
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LogoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripCbModel = New System.Windows.Forms.ToolStripComboBox()
        Me.FlowLayMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.DeviceOverview1 = New ElectMonitoring.DeviceOverview()
        Me.MenuStripMain.SuspendLayout()
        Me.FlowLayMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelStatus
        '
        Me.LabelStatus.BackColor = System.Drawing.Color.RoyalBlue
        Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelStatus.ForeColor = System.Drawing.Color.White
        Me.LabelStatus.Location = New System.Drawing.Point(0, 547)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Padding = New System.Windows.Forms.Padding(4)
        Me.LabelStatus.Size = New System.Drawing.Size(1075, 30)
        Me.LabelStatus.TabIndex = 2
        Me.LabelStatus.Text = "Total = 0: Online = 0: RX = 0:"
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PgBar
        '
        Me.PgBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PgBar.Location = New System.Drawing.Point(918, 552)
        Me.PgBar.Name = "PgBar"
        Me.PgBar.Size = New System.Drawing.Size(150, 20)
        Me.PgBar.TabIndex = 4
        '
        'MenuStripMain
        '
        Me.MenuStripMain.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripCbModel})
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Size = New System.Drawing.Size(1075, 27)
        Me.MenuStripMain.TabIndex = 5
        Me.MenuStripMain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReloadToolStripMenuItem, Me.ToolStripSeparator1, Me.LogoutToolStripMenuItem})
        Me.FileToolStripMenuItem.ForeColor = System.Drawing.SystemColors.MenuText
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 23)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ReloadToolStripMenuItem
        '
        Me.ReloadToolStripMenuItem.Name = "ReloadToolStripMenuItem"
        Me.ReloadToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ReloadToolStripMenuItem.Text = "Reload"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(109, 6)
        '
        'LogoutToolStripMenuItem
        '
        Me.LogoutToolStripMenuItem.Name = "LogoutToolStripMenuItem"
        Me.LogoutToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.LogoutToolStripMenuItem.Text = "Logout"
        '
        'ToolStripCbModel
        '
        Me.ToolStripCbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripCbModel.DropDownWidth = 121
        Me.ToolStripCbModel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ToolStripCbModel.Name = "ToolStripCbModel"
        Me.ToolStripCbModel.Size = New System.Drawing.Size(220, 23)
        Me.ToolStripCbModel.ToolTipText = "Model file"
        '
        'FlowLayMain
        '
        Me.FlowLayMain.AutoScroll = True
        Me.FlowLayMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.FlowLayMain.Controls.Add(Me.DeviceOverview1)
        Me.FlowLayMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayMain.ForeColor = System.Drawing.Color.Black
        Me.FlowLayMain.Location = New System.Drawing.Point(0, 27)
        Me.FlowLayMain.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayMain.Name = "FlowLayMain"
        Me.FlowLayMain.Padding = New System.Windows.Forms.Padding(4)
        Me.FlowLayMain.Size = New System.Drawing.Size(1075, 520)
        Me.FlowLayMain.TabIndex = 6
        '
        'DeviceOverview1
        '
        Me.DeviceOverview1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DeviceOverview1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DeviceOverview1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DeviceOverview1.ForeColor = System.Drawing.Color.White
        Me.DeviceOverview1.Location = New System.Drawing.Point(8, 8)
        Me.DeviceOverview1.Margin = New System.Windows.Forms.Padding(4)
        Me.DeviceOverview1.Name = "DeviceOverview1"
        Me.DeviceOverview1.Padding = New System.Windows.Forms.Padding(8)
        Me.DeviceOverview1.Size = New System.Drawing.Size(490, 320)
        Me.DeviceOverview1.TabIndex = 0
        '
        'FormMain2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1075, 577)
        Me.Controls.Add(Me.FlowLayMain)
        Me.Controls.Add(Me.MenuStripMain)
        Me.Controls.Add(Me.PgBar)
        Me.Controls.Add(Me.LabelStatus)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormMain2"
        Me.Text = "Overview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStripMain.ResumeLayout(False)
        Me.MenuStripMain.PerformLayout()
        Me.FlowLayMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelStatus As Label
    Friend WithEvents PgBar As ProgressBar
    Friend WithEvents MenuStripMain As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LogoutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FlowLayMain As FlowLayoutPanel
    Friend WithEvents DeviceOverview1 As DeviceOverview
    Friend WithEvents ToolStripCbModel As ToolStripComboBox
    Friend WithEvents ReloadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
End Class
