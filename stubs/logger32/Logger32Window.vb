' Stand-in for the Logger32 logbook, which cannot be run here. Its window is titled "Logger32"; it
' answers the registered messages of LookupQRZ, lists every one it gets, holds the logbook entry
' box that transfers land in, and sends ADIF records and messages to LookupQRZ. It then starts
' LookupQRZ in its own process, on its own thread, since the user32 stand-in and Mono's AppActivate
' reach only the windows of one process.
'   Logger32 [REFUSALS]   (REFUSALS: how many "Logger32 n" handshakes to refuse first)
Public Class Logger32Window
    Inherits Form

    Public ReadOnly Messages As New ListBox With {.Dock = DockStyle.Fill}
    Public ReadOnly EntryBox As New TextBox With {.Dock = DockStyle.Top}
    Public ReadOnly AdifBox As New TextBox With {.Width = 300, .Text = "<APP_QSO_LOOKUP:4>W1AW<EOR>"}
    Public ReadOnly WParamBox As New TextBox With {.Width = 50, .Text = "109"}
    Public ReadOnly LParamBox As New TextBox With {.Width = 50, .Text = "0"}
    Public Refusals As Integer
    Private msgId, lookupWindow, adifWindow As Integer

    Public Sub New()
        Text = "Logger32"
        Size = New Size(520, 360)
        Dim sendAdif As New Button With {.Text = "Send ADIF", .AutoSize = True}
        Dim post As New Button With {.Text = "Post wParam, lParam", .AutoSize = True}
        AddHandler sendAdif.Click, Sub() SendMessage(adifWindow, 12, 0, AdifBox.Text)
        AddHandler post.Click, Sub() PostMessage(lookupWindow, msgId, CInt(WParamBox.Text), CInt(LParamBox.Text))
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        bar.Controls.AddRange(New Control() {AdifBox, sendAdif, WParamBox, LParamBox, post})
        Controls.AddRange(New Control() {Messages, bar, EntryBox})
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg >= &HC000 Then
            Dim wParam As Integer = m.WParam.ToInt32(), lParam As Integer = m.LParam.ToInt32()
            Messages.Items.Add("message " & m.Msg & ": wParam " & wParam & ", lParam " & lParam)
            Select Case wParam
                Case 1
                    msgId = m.Msg
                    lookupWindow = lParam
                    PostMessage(lookupWindow, msgId, 0, If(Refusals > 0, 0, 1))
                    If Refusals > 0 Then Refusals -= 1
                Case 2
                    adifWindow = lParam
                Case 3
                    PostMessage(lookupWindow, msgId, 3, EntryBox.Handle.ToInt32())
                Case 4
                    adifWindow = 0
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    <STAThread()> _
    Shared Sub Main(args As String())
        Dim window As New Logger32Window()
        If args.Length > 0 Then window.Refusals = CInt(args(0))
        window.Show()
        Dim lookupQRZ As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LookupQRZ.exe"))
        lookupQRZ.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
        If Not window.IsDisposed Then Application.Run(window)
    End Sub
End Class
