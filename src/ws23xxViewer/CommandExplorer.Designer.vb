<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommandExplorer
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
        Me.cbCommand = New System.Windows.Forms.ComboBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.lbFields = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'cbCommand
        '
        Me.cbCommand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCommand.Location = New System.Drawing.Point(12, 12)
        Me.cbCommand.Name = "cbCommand"
        Me.cbCommand.Size = New System.Drawing.Size(260, 21)
        Me.cbCommand.TabIndex = 0
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(278, 11)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 1
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'lbFields
        '
        Me.lbFields.Location = New System.Drawing.Point(12, 42)
        Me.lbFields.Name = "lbFields"
        Me.lbFields.Size = New System.Drawing.Size(341, 186)
        Me.lbFields.TabIndex = 2
        '
        'CommandExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 240)
        Me.Controls.Add(Me.lbFields)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.cbCommand)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "CommandExplorer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Command Explorer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbCommand As System.Windows.Forms.ComboBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents lbFields As System.Windows.Forms.ListBox
End Class
