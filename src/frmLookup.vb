Public Class frmLookup

    ' Enabled for an update or lookup record: sends the chosen fields to Logger32.
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        frmMain.TransferAll()
    End Sub

    ' Enabled when the record has a biography.
    Private Sub Label17_Click(sender As Object, e As EventArgs) Handles Label17.Click
        frmBio.Show()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If strEmail <> "" Then Process.Start("mailto:" + strEmail)
    End Sub
End Class
