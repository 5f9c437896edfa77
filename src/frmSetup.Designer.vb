<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Label()
        Me.TextBox1 = New TextBox()
        Me.Label2 = New Label()
        Me.TextBox2 = New TextBox()
        Me.Button1 = New Button()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(12, 15)
        Me.Label1.Size = New Size(80, 18)
        Me.Label1.Text = "Username"
        Me.TextBox1.Location = New Point(95, 12)
        Me.TextBox1.Size = New Size(150, 21)
        Me.TextBox1.Text = My.MySettings.Default.UserName
        Me.Label2.Location = New Point(12, 42)
        Me.Label2.Size = New Size(80, 18)
        Me.Label2.Text = "Password"
        Me.TextBox2.Location = New Point(95, 39)
        Me.TextBox2.Size = New Size(150, 21)
        Me.TextBox2.PasswordChar = "*"c
        Me.TextBox2.Text = My.MySettings.Default.Password
        Me.Button1.Location = New Point(170, 68)
        Me.Button1.Size = New Size(75, 25)
        Me.Button1.Text = "OK"
        Me.AcceptButton = Me.Button1
        Me.ClientSize = New Size(257, 103)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Button1})
        Me.Font = New Font("Arial", 9.0!)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Name = "frmSetup"
        Me.Text = "LookupQRZ Setup"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Button1 As Button
End Class
