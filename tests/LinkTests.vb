Public Class LinkTests

    <Fact>
    Public Sub HandshakeRegistersLogger32OneAndReceivesTheEntryBox()
        Using run As New Running()
            run.WaitForLogger32()
            Assert.Equal(RegisterWindowMessage("Logger32 1"), L32Msg)
            ' These are the three messages the handshake leaves. wParam 1 comes from LookupQRZ's
            ' window. wParam 2 names the rich text box that ADIF is then sent to. wParam 3 asks
            ' for the entry box.
            Assert.True(run.Listed(1, GhW))
            Assert.True(run.Listed(2, run.Ui(Function() run.Main.RichTextBox1.Handle.ToInt32())))
            Assert.True(run.Listed(3, 0))
            Assert.Equal(Color.LightGreen, run.Ui(Function() run.Main.Label2.BackColor))
        End Using
    End Sub

    <Fact>
    Public Sub ARefusalMovesToTheNextRegisteredName()
        Using run As New Running(refusals:=1)
            run.WaitForLogger32()
            Assert.Equal(RegisterWindowMessage("Logger32 2"), L32Msg)
            Assert.Contains("message " & RegisterWindowMessage("Logger32 1") & ": wParam 1, lParam " & GhW, run.Ui(Function() run.Logger32.Messages.Items.Cast(Of String)().ToList()))
        End Using
    End Sub

    <Fact>
    Public Sub FiveRefusalsStopWithAMessageBox()
        Using run As New Running(refusals:=5)
            ' Five refusals use up "Logger32 1" through "Logger32 5". The wait is twice the
            ' default, and the box is closed on the UI thread before the checks run.
            run.WaitFor(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Text = "Too busy"), 20)
            run.Ui(Sub() Application.OpenForms.Cast(Of Form)().First(Function(f) f.Text = "Too busy").Close())
            Assert.Equal(RegisterWindowMessage("Logger32 5"), L32Msg)
            Assert.False(Connected)
            Assert.False(run.Ui(Function() run.Main.Timer.Enabled))
            ' Exactly one handshake is listed per name, and nothing follows it.
            Assert.Equal(5, run.Ui(Function() run.Logger32.Messages.Items.Count))
        End Using
    End Sub

    <Fact>
    Public Sub TheDebugPanelSendsItsTextAndPostsTheRadioMessages()
        Using run As New Running()
            run.WaitForLogger32()
            run.Ui(Sub()
                       run.Main.sndText.Text = "<CALL:4>K1AB"
                       run.Main.Command1.PerformClick()
                       For Each button In {run.Main.Command2, run.Main.Command3, run.Main.Command4, run.Main.Command5, run.Main.Button1}
                           button.PerformClick()
                       Next
                   End Sub)
            Assert.Equal("<CALL:4>K1AB", run.Ui(Function() run.Logger32.EntryBox.Text))
            ' The stub's PostMessage queues each delivery with BeginInvoke, so deliveries run only
            ' after the clicks return. The test therefore waits for 122 and then expects the other
            ' posts to be listed already.
            run.WaitFor(Function() run.Listed(122, 0))
            Assert.True(run.Listed(25, 1) And run.Listed(26, 1) And run.Listed(12, 0) And run.Listed(11, 0) And run.Listed(25, 0) And run.Listed(26, 0))
        End Using
    End Sub

    <Fact>
    Public Sub Messages99And105AreShownAnd109SearchesTheStoredCallWhoseBareFieldsAreTransferred()
        Using run As New Running()
            run.WaitForLogin()
            run.WaitForLogger32()
            ' The radio number comes from lParam 2 of message 99. Waiting for 105 also covers 99,
            ' because both posts are queued in order to one window.
            run.Post(99, 2)
            run.Post(105, 0)
            run.WaitFor(Function() run.Main.Label3.Text = "Received message 105")
            Assert.Equal("Using Radio 2", RadioInUse)
            ' A plain CALL record only stores the call, and 109 searches it. The fields are sent
            ' bare, with no lookup wrapper and no EOR.
            run.SendRecord("<CALL:4>W1AW")
            run.Post(109, 0)
            run.WaitFor(Function() run.Main.Label4.Text = "W1AW found")
            Assert.Equal("<NAME: 5>Hiram<QTH: 9>Newington<STATE: 2>CT<CNTY: 8>Hartford<GRIDSQUARE: 6>FN31pr<IOTA: 0>", run.Ui(Function() run.Logger32.EntryBox.Text))
        End Using
    End Sub

    <Fact>
    Public Sub AnExpiredSessionLogsInAgainSendsTheStatusRequestAndRepeatsTheSearch()
        ' With lookups 1, every session ends after one search. The second search therefore logs in
        ' again under a new key, and wParam 29 appears only then.
        Using run As New Running(lookups:=1)
            run.WaitForLogin()
            run.WaitForLogger32()
            Dim firstKey As String = idString
            run.SendRecord("<APP_QSO_LOOKUP:4>W1AW<EOR>")
            run.WaitFor(Function() run.Main.Label4.Text = "W1AW found")
            Assert.False(run.Listed(29, 0))
            run.SendRecord("<APP_QSO_LOOKUP:5>KH6CD<EOR>")
            run.WaitFor(Function() run.Main.Label4.Text = "KH6CD found")
            Assert.NotEqual(firstKey, idString)
            Assert.True(run.Listed(29, 0))
            Assert.Equal("Honolulu", run.Ui(Function() run.Lookup.Label7.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ASessionKeyTheServiceDoesNotKnowIsOnlyShownInTheDebugPanel()
        Using run As New Running()
            run.WaitForLogin()
            run.WaitForLogger32()
            ' For a key the server never issued, the error shows in the debug box, and no new
            ' login follows.
            idString = "unknown"
            run.SendRecord("<APP_QSO_LOOKUP:4>W1AW<EOR>")
            run.WaitFor(Function() run.Main.TextBox1.Text.Contains("<Error>Invalid session key</Error>"))
            Assert.Equal("Searching W1AW", run.Ui(Function() run.Main.Label4.Text))
            Assert.Equal("unknown", idString)
        End Using
    End Sub

    <Fact>
    Public Sub TheXReleasesLogger32AndKeepsTheMenuChoices()
        Using run As New Running()
            run.WaitForLogger32()
            run.Ui(Sub()
                       ' Running ticked both items, so these clicks untick them. The choices
                       ' survive the close by Label6, which also sends wParam 4.
                       run.Main.AutoTransferToolStripMenuItem.PerformClick()
                       run.Main.IOTAToolStripMenuItem.PerformClick()
                   End Sub)
            run.ClickOn(run.Main.Label6)
            Assert.True(run.Ui(Function() run.Main.IsDisposed))
            Assert.True(run.Listed(4, 0))
            Assert.False(Settings.AutoTransfer)
            Assert.False(Settings.IOTA)
            Assert.True(Settings.Gridsquare)
        End Using
    End Sub
End Class
