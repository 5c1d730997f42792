<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLogin))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnRefresh = New System.Windows.Forms.Button()
        Me.LabelError = New System.Windows.Forms.Label()
        Me.GbError = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PicQR = New System.Windows.Forms.PictureBox()
        Me.GbError.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicQR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Fredoka One", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(35, 35)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(387, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to Elect Monitroing"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(38, 289)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(381, 52)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "1. Open a Elect Monitoring app" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Scan QR code for login"
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Location = New System.Drawing.Point(43, 103)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(75, 31)
        Me.BtnRefresh.TabIndex = 4
        Me.BtnRefresh.Text = "Refresh"
        Me.BtnRefresh.UseVisualStyleBackColor = True
        '
        'LabelError
        '
        Me.LabelError.BackColor = System.Drawing.Color.Transparent
        Me.LabelError.ForeColor = System.Drawing.Color.Red
        Me.LabelError.Location = New System.Drawing.Point(0, 36)
        Me.LabelError.Name = "LabelError"
        Me.LabelError.Size = New System.Drawing.Size(165, 53)
        Me.LabelError.TabIndex = 3
        Me.LabelError.Text = "There was an error generating the QR code."
        Me.LabelError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GbError
        '
        Me.GbError.Controls.Add(Me.BtnRefresh)
        Me.GbError.Controls.Add(Me.LabelError)
        Me.GbError.Location = New System.Drawing.Point(147, 98)
        Me.GbError.Name = "GbError"
        Me.GbError.Size = New System.Drawing.Size(165, 165)
        Me.GbError.TabIndex = 6
        Me.GbError.TabStop = False
        Me.GbError.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ElectMonitoring.My.Resources.Resources.LoginViaApp
        Me.PictureBox1.Location = New System.Drawing.Point(12, 334)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(437, 194)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'PicQR
        '
        Me.PicQR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PicQR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicQR.InitialImage = Nothing
        Me.PicQR.Location = New System.Drawing.Point(147, 98)
        Me.PicQR.Name = "PicQR"
        Me.PicQR.Size = New System.Drawing.Size(165, 165)
        Me.PicQR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicQR.TabIndex = 5
        Me.PicQR.TabStop = False
        Me.PicQR.Visible = False
        '
        'FormLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 529)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GbError)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PicQR)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FormLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Elect Monotoring Vx.x | Login"
        Me.GbError.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicQR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents BtnRefresh As Button
    Friend WithEvents PicQR As PictureBox
    Friend WithEvents LabelError As Label
    Friend WithEvents GbError As GroupBox
    Friend WithEvents PictureBox1 As PictureBox
End Class
