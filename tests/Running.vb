<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' LookupQRZ as the Logger32 stand-in starts it: on a UI thread of its own, the Logger32 window,
''' then LookupQRZ's entry point; beside it the QRZ stand-in. The test reaches the windows through
''' Ui and WaitFor.
''' </summary>
Friend Class Running
    Implements IDisposable

    Public Logger32 As Logger32Window
    Public Main As frmMain
    Private ReadOnly thread As Thread
    Private ReadOnly qrz As Process
    Private Shared failure As Exception

    ''' <summary>
    ''' Starts the QRZ stand-in on port 8053, with the account N0CALL/secret (sessions end after
    ''' lookups when given; subExp is its subscription expiry when given), then LookupQRZ with that
    ''' account and every menu choice ticked but "Always show lookup window", each as configure
    ''' leaves it.
    ''' </summary>
    Public Sub New(Optional refusals As Integer = 0, Optional password As String = "secret", Optional lookups As Integer = 0, Optional configure As Action(Of MySettings) = Nothing, Optional subExp As String = "")
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        qrz = Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(folder, "qrz.exe") & " 8053 N0CALL secret " & If(lookups > 0, lookups, Integer.MaxValue) & " " & subExp) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        qrz.StandardOutput.ReadLine()
        ' The shared values as a new process has them.
        For Each field In GetType(Globals).GetFields()
            field.SetValue(Nothing, If(field.FieldType.IsValueType, Activator.CreateInstance(field.FieldType), Nothing))
        Next
        strCall = ""
        ' Under Mono the settings come from the test host's own config, not the test project's, so
        ' the address of the QRZ stand-in is set here.
        Settings("QRZServer") = "http://127.0.0.1:8053/xml/"
        For Each name In {"OverWrite", "AutoTransfer", "hisName", "hisQTH", "USState", "USCounty", "Gridsquare", "IOTA", "ShowAll"}
            Settings(name) = True
        Next
        Settings.AlwaysShowLookupWindow = False
        Settings.UserName = "N0CALL"
        Settings.Password = password
        If configure IsNot Nothing Then configure(Settings)
        If failure Is Nothing Then AddHandler Application.ThreadException, Sub(s, e) failure = e.Exception
        failure = Nothing
        Dim shown As New ManualResetEvent(False)
        thread = New Thread(Sub()
                                Logger32 = New Logger32Window With {.Refusals = refusals}
                                Logger32.Show()
                                shown.Set()
                                GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
                                If Not Logger32.IsDisposed Then Application.Run(Logger32)
                            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        shown.WaitOne()
        WaitFor(Function() Application.OpenForms.OfType(Of frmMain)().Any())
        Main = Ui(Function() Application.OpenForms.OfType(Of frmMain)().First())
    End Sub

    Public ReadOnly Property Lookup As frmLookup
        Get
            Return Ui(Function() MyProject.Forms.frmLookup)
        End Get
    End Property

    Public Function Ui(Of T)(f As Func(Of T)) As T
        Return CType(Logger32.Invoke(f), T)
    End Function

    Public Sub Ui(a As Action)
        Logger32.Invoke(a)
    End Sub

    ''' <summary>Waits for a condition checked on the UI thread; fails on its timeout or on an error there.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until Ui(condition) AndAlso failure Is Nothing
            If failure IsNot Nothing Then Throw New Exception("LookupQRZ failed", failure)
            If Date.Now > deadline Then Throw New TimeoutException()
            Thread.Sleep(50)
        Loop
    End Sub

    Public Sub WaitForLogin()
        WaitFor(Function() Main.ExpDateToolStripMenuItem.Text.StartsWith("Exp Date"))
    End Sub

    ''' <summary>Waits until LookupQRZ has Logger32's entry box: the whole handshake.</summary>
    Public Sub WaitForLogger32()
        WaitFor(Function() Logger32TextBoxhWnd = Logger32.EntryBox.Handle.ToInt32(), 15)
    End Sub

    ''' <summary>Logger32 sends an ADIF record to the window that LookupQRZ registered.</summary>
    Public Sub SendRecord(record As String)
        Ui(Sub()
               Logger32.AdifBox.Text = record
               Logger32.Controls.OfType(Of FlowLayoutPanel)().First().Controls.OfType(Of Button)().First().PerformClick()
           End Sub)
    End Sub

    ''' <summary>Logger32 posts a message with these parameters to LookupQRZ.</summary>
    Public Sub Post(wParam As Integer, lParam As Integer)
        Ui(Sub()
               Logger32.WParamBox.Text = CStr(wParam)
               Logger32.LParamBox.Text = CStr(lParam)
               Logger32.Controls.OfType(Of FlowLayoutPanel)().First().Controls.OfType(Of Button)().Last().PerformClick()
           End Sub)
    End Sub

    ''' <summary>True when Logger32 has listed a message of the registered id with these parameters.</summary>
    Public Function Listed(wParam As Integer, lParam As Integer) As Boolean
        Return Ui(Function() Logger32.Messages.Items.Contains("message " & L32Msg & ": wParam " & wParam & ", lParam " & lParam))
    End Function

    ''' <summary>A mouse click on a label.</summary>
    Public Sub ClickOn(label As Control)
        Ui(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(label, {EventArgs.Empty}))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui(Sub()
               If Not Main.IsDisposed Then Main.Close()
               Logger32.Close()
           End Sub)
        thread.Join(5000)
        qrz.Kill()
        qrz.WaitForExit()
    End Sub
End Class
