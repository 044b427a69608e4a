<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ws23xxViewer
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ws23xxViewer))
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.List1 = New System.Windows.Forms.ListBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.pbRainAlarm = New System.Windows.Forms.PictureBox
		Me.pbInsideTempAlarm = New System.Windows.Forms.PictureBox
		Me.pbOutsideTempAlarm = New System.Windows.Forms.PictureBox
		Me.pbWindAlarm = New System.Windows.Forms.PictureBox
		Me.pbGeneralAlarm = New System.Windows.Forms.PictureBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Button3 = New System.Windows.Forms.Button
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
		Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
		Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.lblAlarm = New System.Windows.Forms.Label
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		CType(Me.pbRainAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbInsideTempAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbOutsideTempAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbWindAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pbGeneralAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(182, 90)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(57, 17)
		Me.Command4.TabIndex = 4
		Me.Command4.Text = "Reset"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(182, 67)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(57, 17)
		Me.Command3.TabIndex = 3
		Me.Command3.Text = "Reset"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(182, 44)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(57, 17)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "Reset"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(182, 21)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(57, 17)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "Reset"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 1000
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 14
		Me.List1.Location = New System.Drawing.Point(295, 35)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.None
		Me.List1.Size = New System.Drawing.Size(205, 340)
		Me.List1.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(17, 35)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(272, 20)
		Me.Label1.TabIndex = 0
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Button1
		'
		Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button1.Location = New System.Drawing.Point(90, 182)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(116, 23)
		Me.Button1.TabIndex = 1
		Me.Button1.Text = "Command Explorer"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
		Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button2.Location = New System.Drawing.Point(17, 220)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(116, 23)
		Me.Button2.TabIndex = 2
		Me.Button2.Text = "Adaptive Polling"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Label5)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.Command4)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Command1)
		Me.GroupBox1.Controls.Add(Me.Command3)
		Me.GroupBox1.Controls.Add(Me.Command2)
		Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.GroupBox1.Location = New System.Drawing.Point(17, 262)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(258, 113)
		Me.GroupBox1.TabIndex = 4
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Minimum && Maximum Values"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(6, 93)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(56, 14)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "Dew Point"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(6, 70)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(53, 14)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "Wind Chill"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(6, 47)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(108, 14)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "Outside Temperature"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(6, 25)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(99, 14)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Inside Temperature"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label10)
		Me.GroupBox2.Controls.Add(Me.Label9)
		Me.GroupBox2.Controls.Add(Me.Label8)
		Me.GroupBox2.Controls.Add(Me.Label7)
		Me.GroupBox2.Controls.Add(Me.Label6)
		Me.GroupBox2.Controls.Add(Me.pbRainAlarm)
		Me.GroupBox2.Controls.Add(Me.pbInsideTempAlarm)
		Me.GroupBox2.Controls.Add(Me.pbOutsideTempAlarm)
		Me.GroupBox2.Controls.Add(Me.pbWindAlarm)
		Me.GroupBox2.Controls.Add(Me.pbGeneralAlarm)
		Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.GroupBox2.Location = New System.Drawing.Point(17, 58)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(258, 105)
		Me.GroupBox2.TabIndex = 0
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Alarm Settings"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(193, 21)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(59, 14)
		Me.Label10.TabIndex = 0
		Me.Label10.Text = "Rain Alarm"
		Me.ToolTip1.SetToolTip(Me.Label10, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabl" & _
						"ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(131, 68)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(108, 14)
		Me.Label9.TabIndex = 0
		Me.Label9.Text = "Outside Temperature"
		Me.ToolTip1.SetToolTip(Me.Label9, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabl" & _
						"ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(22, 68)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(99, 14)
		Me.Label8.TabIndex = 0
		Me.Label8.Text = "Inside Temperature"
		Me.ToolTip1.SetToolTip(Me.Label8, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabl" & _
						"ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(6, 21)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(62, 14)
		Me.Label7.TabIndex = 0
		Me.Label7.Text = "Wind Alarm"
		Me.ToolTip1.SetToolTip(Me.Label7, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabl" & _
						"ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(85, 21)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(95, 14)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "Weather Advisory"
		Me.ToolTip1.SetToolTip(Me.Label6, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabl" & _
						"ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'pbRainAlarm
		'
		Me.pbRainAlarm.BackColor = System.Drawing.Color.Gray
		Me.pbRainAlarm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pbRainAlarm.Location = New System.Drawing.Point(215, 38)
		Me.pbRainAlarm.Name = "pbRainAlarm"
		Me.pbRainAlarm.Size = New System.Drawing.Size(10, 10)
		Me.pbRainAlarm.TabIndex = 4
		Me.pbRainAlarm.TabStop = False
		Me.ToolTip1.SetToolTip(Me.pbRainAlarm, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabled" & _
						"" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'pbInsideTempAlarm
		'
		Me.pbInsideTempAlarm.BackColor = System.Drawing.Color.Gray
		Me.pbInsideTempAlarm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pbInsideTempAlarm.Location = New System.Drawing.Point(66, 85)
		Me.pbInsideTempAlarm.Name = "pbInsideTempAlarm"
		Me.pbInsideTempAlarm.Size = New System.Drawing.Size(10, 10)
		Me.pbInsideTempAlarm.TabIndex = 3
		Me.pbInsideTempAlarm.TabStop = False
		Me.ToolTip1.SetToolTip(Me.pbInsideTempAlarm, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabled" & _
						"" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'pbOutsideTempAlarm
		'
		Me.pbOutsideTempAlarm.BackColor = System.Drawing.Color.Gray
		Me.pbOutsideTempAlarm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pbOutsideTempAlarm.Location = New System.Drawing.Point(176, 85)
		Me.pbOutsideTempAlarm.Name = "pbOutsideTempAlarm"
		Me.pbOutsideTempAlarm.Size = New System.Drawing.Size(10, 10)
		Me.pbOutsideTempAlarm.TabIndex = 2
		Me.pbOutsideTempAlarm.TabStop = False
		Me.ToolTip1.SetToolTip(Me.pbOutsideTempAlarm, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabled" & _
						"" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'pbWindAlarm
		'
		Me.pbWindAlarm.BackColor = System.Drawing.Color.Gray
		Me.pbWindAlarm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pbWindAlarm.Location = New System.Drawing.Point(32, 38)
		Me.pbWindAlarm.Name = "pbWindAlarm"
		Me.pbWindAlarm.Size = New System.Drawing.Size(10, 10)
		Me.pbWindAlarm.TabIndex = 1
		Me.pbWindAlarm.TabStop = False
		Me.ToolTip1.SetToolTip(Me.pbWindAlarm, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabled" & _
						"" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'pbGeneralAlarm
		'
		Me.pbGeneralAlarm.BackColor = System.Drawing.Color.Gray
		Me.pbGeneralAlarm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pbGeneralAlarm.Location = New System.Drawing.Point(125, 38)
		Me.pbGeneralAlarm.Name = "pbGeneralAlarm"
		Me.pbGeneralAlarm.Size = New System.Drawing.Size(10, 10)
		Me.pbGeneralAlarm.TabIndex = 0
		Me.pbGeneralAlarm.TabStop = False
		Me.ToolTip1.SetToolTip(Me.pbGeneralAlarm, "Green = Alarm is defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red = Alarm is active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gray = Alarm is disabled" & _
						"" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ToolTip1.ToolTipTitle = "Alarm Indicator Legend"
		'
		'Button3
		'
		Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button3.Location = New System.Drawing.Point(159, 220)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(116, 23)
		Me.Button3.TabIndex = 3
		Me.Button3.Text = "Manual Poll"
		Me.Button3.UseVisualStyleBackColor = True
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(512, 24)
		Me.MenuStrip1.TabIndex = 5
		Me.MenuStrip1.Text = "MenuStrip1"
		'
		'FileToolStripMenuItem
		'
		Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExitToolStripMenuItem})
		Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
		Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
		Me.FileToolStripMenuItem.Text = "File"
		'
		'OptionsToolStripMenuItem
		'
		Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
		Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
		Me.OptionsToolStripMenuItem.Text = "Options"
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		Me.ToolStripMenuItem2.Size = New System.Drawing.Size(108, 6)
		'
		'ExitToolStripMenuItem
		'
		Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
		Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
		Me.ExitToolStripMenuItem.Text = "Exit"
		'
		'HelpToolStripMenuItem
		'
		Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
		Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
		Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
		Me.HelpToolStripMenuItem.Text = "Help"
		'
		'AboutToolStripMenuItem
		'
		Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
		Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
		Me.AboutToolStripMenuItem.Text = "About"
		'
		'Timer2
		'
		Me.Timer2.Interval = 1000
		'
		'lblAlarm
		'
		Me.lblAlarm.AutoSize = True
		Me.lblAlarm.BackColor = System.Drawing.Color.Red
		Me.lblAlarm.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblAlarm.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAlarm.ForeColor = System.Drawing.SystemColors.Control
		Me.lblAlarm.Location = New System.Drawing.Point(363, 2)
		Me.lblAlarm.Name = "lblAlarm"
		Me.lblAlarm.Size = New System.Drawing.Size(65, 22)
		Me.lblAlarm.TabIndex = 6
		Me.lblAlarm.Text = "ALARM"
		Me.lblAlarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'ws23xxViewer
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(512, 387)
		Me.Controls.Add(Me.lblAlarm)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MenuStrip1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.MaximizeBox = False
		Me.Name = "ws23xxViewer"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "ws23xx Viewer"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		CType(Me.pbRainAlarm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbInsideTempAlarm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbOutsideTempAlarm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbWindAlarm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pbGeneralAlarm, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents pbGeneralAlarm As System.Windows.Forms.PictureBox
	Friend WithEvents pbInsideTempAlarm As System.Windows.Forms.PictureBox
	Friend WithEvents pbOutsideTempAlarm As System.Windows.Forms.PictureBox
	Friend WithEvents pbWindAlarm As System.Windows.Forms.PictureBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents pbRainAlarm As System.Windows.Forms.PictureBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Timer2 As System.Windows.Forms.Timer
	Friend WithEvents lblAlarm As System.Windows.Forms.Label
	Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
#End Region
End Class
