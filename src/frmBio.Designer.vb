<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBio
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WebBrowser1 = New WebBrowser()
        Me.SuspendLayout()
        Me.WebBrowser1.Dock = DockStyle.Fill
        Me.ClientSize = New Size(500, 400)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Name = "frmBio"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents WebBrowser1 As WebBrowser
End Class
