Public Class frmSetup

    ' Keeps the QRZ account; frmMain_Load uses it at the next start.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        My.Settings.UserName = TextBox1.Text
        My.Settings.Password = TextBox2.Text
        Me.Close()
    End Sub
End Class
