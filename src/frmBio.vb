Public Class frmBio

    ' Loads the biography of strCall with the current session key.
    Private Sub frmBio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = strBio
        WebBrowser1.Navigate(My.Settings.QRZServer + "current/?s=" + idString + ";html=" + strCall)
    End Sub
End Class
