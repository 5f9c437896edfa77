<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLookup
    Inherits System.Windows.Forms.Form

    ' At Height 201 every field shows; at 119 the part above the QSL indicators.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Label()
        Me.Label17 = New Label()
        Me.Label4 = New Label()
        Me.Label5 = New Label()
        Me.Label6 = New Label()
        Me.Label7 = New Label()
        Me.Label8 = New Label()
        Me.Label9 = New Label()
        Me.Label10 = New Label()
        Me.Label11 = New Label()
        Me.Label13 = New Label()
        Me.Label14 = New Label()
        Me.Label15 = New Label()
        Me.LinkLabel1 = New LinkLabel()
        Me.Label12 = New Label()
        Me.Label18 = New Label()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(2, 2)
        Me.Label1.Size = New Size(140, 18)
        Me.Label17.Location = New Point(150, 2)
        Me.Label17.Size = New Size(60, 18)
        Me.Label17.Text = "Bio"
        Me.Label4.Location = New Point(2, 24)
        Me.Label4.Size = New Size(105, 18)
        Me.Label5.Location = New Point(110, 24)
        Me.Label5.Size = New Size(105, 18)
        Me.Label6.Location = New Point(2, 44)
        Me.Label6.Size = New Size(40, 18)
        Me.Label7.Location = New Point(45, 44)
        Me.Label7.Size = New Size(170, 18)
        Me.Label8.Location = New Point(2, 64)
        Me.Label8.Size = New Size(210, 18)
        Me.Label9.Location = New Point(2, 86)
        Me.Label9.Size = New Size(65, 18)
        Me.Label10.Location = New Point(70, 86)
        Me.Label10.Size = New Size(65, 18)
        Me.Label11.Location = New Point(140, 86)
        Me.Label11.Size = New Size(75, 18)
        Me.Label13.Location = New Point(2, 108)
        Me.Label13.Size = New Size(68, 18)
        Me.Label13.Text = "QSL"
        Me.Label13.BackColor = Color.Maroon
        Me.Label13.ForeColor = Color.White
        Me.Label13.TextAlign = ContentAlignment.MiddleCenter
        Me.Label14.Location = New Point(72, 108)
        Me.Label14.Size = New Size(68, 18)
        Me.Label14.Text = "LoTW"
        Me.Label14.BackColor = Color.Maroon
        Me.Label14.ForeColor = Color.White
        Me.Label14.TextAlign = ContentAlignment.MiddleCenter
        Me.Label15.Location = New Point(142, 108)
        Me.Label15.Size = New Size(68, 18)
        Me.Label15.Text = "eQSL"
        Me.Label15.BackColor = Color.Maroon
        Me.Label15.ForeColor = Color.White
        Me.Label15.TextAlign = ContentAlignment.MiddleCenter
        Me.LinkLabel1.Location = New Point(2, 130)
        Me.LinkLabel1.Size = New Size(210, 18)
        Me.LinkLabel1.Text = "No eMail"
        Me.Label12.Location = New Point(2, 150)
        Me.Label12.Size = New Size(105, 18)
        Me.Label18.Location = New Point(110, 150)
        Me.Label18.Size = New Size(105, 18)
        Me.Label1.Font = New Font("Arial", 10.0!, FontStyle.Bold)
        Me.Label1.Enabled = False
        Me.Label17.BorderStyle = BorderStyle.FixedSingle
        Me.Label17.TextAlign = ContentAlignment.MiddleCenter
        Me.Label17.Enabled = False
        Me.ClientSize = New Size(218, 172)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.Label17, Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label13, Me.Label14, Me.Label15, Me.LinkLabel1, Me.Label12, Me.Label18})
        Me.BackColor = Color.LightYellow
        Me.Font = New Font("Arial", 9.0!)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Name = "frmLookup"
        Me.Text = "Lookup"
        Me.TopMost = True
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Label12 As Label
    Friend WithEvents Label18 As Label
End Class
