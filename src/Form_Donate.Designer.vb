<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Donate
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_Text = New System.Windows.Forms.Label()
        Me.Button_Donate = New System.Windows.Forms.Button()
        Me.Label_Email = New System.Windows.Forms.Label()
        Me.TextBox_Email = New System.Windows.Forms.TextBox()
        Me.Button_Register = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_Text
        '
        Me.Label_Text.Location = New System.Drawing.Point(12, 12)
        Me.Label_Text.Name = "Label_Text"
        Me.Label_Text.Size = New System.Drawing.Size(330, 45)
        Me.Label_Text.Text = "My Screen Capture is free to use. If you find it useful, please make a donation: then register" & _
            " this copy with the e-mail address you donated with."
        '
        'Button_Donate
        '
        Me.Button_Donate.Location = New System.Drawing.Point(12, 62)
        Me.Button_Donate.Name = "Button_Donate"
        Me.Button_Donate.Size = New System.Drawing.Size(100, 23)
        Me.Button_Donate.TabIndex = 0
        Me.Button_Donate.Text = "Donate"
        '
        'Label_Email
        '
        Me.Label_Email.AutoSize = True
        Me.Label_Email.Location = New System.Drawing.Point(12, 100)
        Me.Label_Email.Name = "Label_Email"
        Me.Label_Email.Text = "E-mail:"
        '
        'TextBox_Email
        '
        Me.TextBox_Email.Location = New System.Drawing.Point(60, 97)
        Me.TextBox_Email.Name = "TextBox_Email"
        Me.TextBox_Email.Size = New System.Drawing.Size(180, 20)
        Me.TextBox_Email.TabIndex = 1
        '
        'Button_Register
        '
        Me.Button_Register.Location = New System.Drawing.Point(252, 95)
        Me.Button_Register.Name = "Button_Register"
        Me.Button_Register.Size = New System.Drawing.Size(90, 23)
        Me.Button_Register.TabIndex = 2
        Me.Button_Register.Text = "Register"
        '
        'Form_Donate
        '
        Me.ClientSize = New System.Drawing.Size(354, 131)
        Me.Controls.Add(Me.Label_Text)
        Me.Controls.Add(Me.Button_Donate)
        Me.Controls.Add(Me.Label_Email)
        Me.Controls.Add(Me.TextBox_Email)
        Me.Controls.Add(Me.Button_Register)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Donate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Donate and register"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Text As System.Windows.Forms.Label
    Friend WithEvents Button_Donate As System.Windows.Forms.Button
    Friend WithEvents Label_Email As System.Windows.Forms.Label
    Friend WithEvents TextBox_Email As System.Windows.Forms.TextBox
    Friend WithEvents Button_Register As System.Windows.Forms.Button

End Class
