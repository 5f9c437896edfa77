' Stand-in for user32.dll, which does not exist under Mono: the same functions, working on the
' Windows Forms windows of this one process. Compiled instead of src/User32.vb off Windows.
Module User32
    Private ReadOnly names As New List(Of String)

    ' Hands out ids from &HC000, the same id for the same name.
    Function RegisterWindowMessage(ByVal lpString As String) As Integer
        SyncLock names
            If Not names.Contains(lpString) Then names.Add(lpString)
            Return &HC000 + names.IndexOf(lpString)
        End SyncLock
    End Function

    ' The first open form with that title, else 0.
    Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
        For Each f As Form In Application.OpenForms
            If f.Text = lpWindowName Then Return f.Handle.ToInt32()
        Next
        Return 0
    End Function

    ' Queues the message to the window's WndProc; 0 when there is no such window.
    Function PostMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim target As Control = Control.FromHandle(New IntPtr(hwnd))
        If target Is Nothing Then Return 0
        target.BeginInvoke(New Action(Sub() Deliver(target, wMsg, wParam, lParam)))
        Return 1
    End Function

    ' Delivers the message at once.
    Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim target As Control = Control.FromHandle(New IntPtr(hwnd))
        If target Is Nothing Then Return 0
        Return Deliver(target, wMsg, wParam, lParam)
    End Function

    ' WM_SETTEXT (12) sets the window's text.
    Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
        Dim target As Control = Control.FromHandle(New IntPtr(hwnd))
        If target Is Nothing Then Return 0
        If wMsg = 12 Then target.Text = lParam
        Return 1
    End Function

    Private Function Deliver(ByVal target As Control, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim m As Message = Message.Create(target.Handle, wMsg, New IntPtr(wParam), New IntPtr(lParam))
        target.WindowTarget.OnMessage(m)
        Return m.Result.ToInt32()
    End Function
End Module
