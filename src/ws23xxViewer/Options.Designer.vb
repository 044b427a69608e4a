<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbConnect = New System.Windows.Forms.CheckBox
        Me.COM4 = New System.Windows.Forms.RadioButton
        Me.COM3 = New System.Windows.Forms.RadioButton
        Me.COM2 = New System.Windows.Forms.RadioButton
        Me.COM1 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbVerifyPassword = New System.Windows.Forms.TextBox
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.tbStationId = New System.Windows.Forms.TextBox
        Me.udInterval = New System.Windows.Forms.DomainUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbConnect)
        Me.GroupBox1.Controls.Add(Me.COM4)
        Me.GroupBox1.Controls.Add(Me.COM3)
        Me.GroupBox1.Controls.Add(Me.COM2)
        Me.GroupBox1.Controls.Add(Me.COM1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(219, 115)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Communications Port"
        '
        'cbConnect
        '
        Me.cbConnect.AutoSize = True
        Me.cbConnect.Location = New System.Drawing.Point(92, 52)
        Me.cbConnect.Name = "cbConnect"
        Me.cbConnect.Size = New System.Drawing.Size(118, 17)
        Me.cbConnect.TabIndex = 4
        Me.cbConnect.Text = "Connect on Startup"
        Me.cbConnect.UseVisualStyleBackColor = True
        '
        'COM4
        '
        Me.COM4.AutoSize = True
        Me.COM4.Location = New System.Drawing.Point(21, 86)
        Me.COM4.Name = "COM4"
        Me.COM4.Size = New System.Drawing.Size(55, 17)
        Me.COM4.TabIndex = 3
        Me.COM4.Text = "COM4"
        Me.COM4.UseVisualStyleBackColor = True
        '
        'COM3
        '
        Me.COM3.AutoSize = True
        Me.COM3.Location = New System.Drawing.Point(21, 63)
        Me.COM3.Name = "COM3"
        Me.COM3.Size = New System.Drawing.Size(55, 17)
        Me.COM3.TabIndex = 2
        Me.COM3.Text = "COM3"
        Me.COM3.UseVisualStyleBackColor = True
        '
        'COM2
        '
        Me.COM2.AutoSize = True
        Me.COM2.Location = New System.Drawing.Point(21, 40)
        Me.COM2.Name = "COM2"
        Me.COM2.Size = New System.Drawing.Size(55, 17)
        Me.COM2.TabIndex = 1
        Me.COM2.Text = "COM2"
        Me.COM2.UseVisualStyleBackColor = True
        '
        'COM1
        '
        Me.COM1.AutoSize = True
        Me.COM1.Checked = True
        Me.COM1.Location = New System.Drawing.Point(21, 19)
        Me.COM1.Name = "COM1"
        Me.COM1.Size = New System.Drawing.Size(55, 17)
        Me.COM1.TabIndex = 0
        Me.COM1.TabStop = True
        Me.COM1.Text = "COM1"
        Me.COM1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.tbVerifyPassword)
        Me.GroupBox2.Controls.Add(Me.tbPassword)
        Me.GroupBox2.Controls.Add(Me.tbStationId)
        Me.GroupBox2.Controls.Add(Me.udInterval)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 133)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(219, 129)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Weather Underground Upload Information"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Upload Interval (in minutes)"
        '
        'tbVerifyPassword
        '
        Me.tbVerifyPassword.Location = New System.Drawing.Point(96, 72)
        Me.tbVerifyPassword.Name = "tbVerifyPassword"
        Me.tbVerifyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbVerifyPassword.Size = New System.Drawing.Size(112, 20)
        Me.tbVerifyPassword.TabIndex = 7
        '
        'tbPassword
        '
        Me.tbPassword.Location = New System.Drawing.Point(96, 46)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(112, 20)
        Me.tbPassword.TabIndex = 6
        '
        'tbStationId
        '
        Me.tbStationId.Location = New System.Drawing.Point(96, 20)
        Me.tbStationId.Name = "tbStationId"
        Me.tbStationId.Size = New System.Drawing.Size(112, 20)
        Me.tbStationId.TabIndex = 5
        '
        'udInterval
        '
        Me.udInterval.Items.Add("30")
        Me.udInterval.Items.Add("29")
        Me.udInterval.Items.Add("28")
        Me.udInterval.Items.Add("27")
        Me.udInterval.Items.Add("26")
        Me.udInterval.Items.Add("25")
        Me.udInterval.Items.Add("24")
        Me.udInterval.Items.Add("23")
        Me.udInterval.Items.Add("22")
        Me.udInterval.Items.Add("21")
        Me.udInterval.Items.Add("20")
        Me.udInterval.Items.Add("19")
        Me.udInterval.Items.Add("18")
        Me.udInterval.Items.Add("17")
        Me.udInterval.Items.Add("16")
        Me.udInterval.Items.Add("15")
        Me.udInterval.Items.Add("14")
        Me.udInterval.Items.Add("13")
        Me.udInterval.Items.Add("12")
        Me.udInterval.Items.Add("11")
        Me.udInterval.Items.Add("10")
        Me.udInterval.Items.Add("9")
        Me.udInterval.Items.Add("8")
        Me.udInterval.Items.Add("7")
        Me.udInterval.Items.Add("6")
        Me.udInterval.Items.Add("5")
        Me.udInterval.Items.Add("4")
        Me.udInterval.Items.Add("3")
        Me.udInterval.Items.Add("2")
        Me.udInterval.Items.Add("1")
        Me.udInterval.Items.Add("0")
        Me.udInterval.Location = New System.Drawing.Point(160, 98)
        Me.udInterval.Name = "udInterval"
        Me.udInterval.Size = New System.Drawing.Size(48, 20)
        Me.udInterval.TabIndex = 8
        Me.udInterval.Text = "0"
        Me.udInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Verify Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Password"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Station Id"
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(241, 269)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents COM4 As System.Windows.Forms.RadioButton
    Friend WithEvents COM3 As System.Windows.Forms.RadioButton
    Friend WithEvents COM2 As System.Windows.Forms.RadioButton
    Friend WithEvents COM1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbVerifyPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbStationId As System.Windows.Forms.TextBox
    Friend WithEvents udInterval As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbConnect As System.Windows.Forms.CheckBox
End Class
