Public Class LookupTests

    ''' <summary>
    ''' This is the transfer for W1AW with every field ticked. Each tag puts a space before its
    ''' length, an empty IOTA gives length 0, and country and email are left out.
    ''' </summary>
    Private Const W1AWFields As String = "<NAME: 5>Hiram<QTH: 9>Newington<STATE: 2>CT<CNTY: 8>Hartford<GRIDSQUARE: 6>FN31pr<IOTA: 0>"

    ''' <summary>Logger32 sends a lookup record for the call; waits for the reply's verdict.</summary>
    Private Shared Sub LookUp(run As Running, c As String, Optional record As String = "APP_QSO_LOOKUP")
        ' The length is the call's own. For example, "W1AW" gives "<APP_QSO_LOOKUP:4>W1AW<EOR>".
        run.SendRecord("<" & record & ":" & c.Length & ">" & c & "<EOR>")
        ' The call followed by a space matches "W1AW found" and "W1AW not found", but not
        ' "Searching W1AW".
        run.WaitFor(Function() run.Main.Label4.Text.StartsWith(c & " "))
    End Sub

    ''' <summary>
    ''' configure runs inside Running before LookupQRZ's entry point, so the program starts with
    ''' those settings.
    ''' </summary>
    Private Shared Function Started(Optional configure As Action(Of MySettings) = Nothing) As Running
        Dim run As New Running(configure:=configure)
        run.WaitForLogin()
        run.WaitForLogger32()
        Return run
    End Function

    <Fact>
    Public Sub ALookupRecordStartsASearchForItsCall()
        Using run = Started()
            ' Checked with no wait, so these show the state as the search starts, before any
            ' verdict.
            run.SendRecord("<APP_QSO_LOOKUP:4>W1AW<EOR>")
            Assert.Equal("Searching W1AW", run.Ui(Function() run.Main.Label4.Text))
            Assert.Equal("callsign=W1AW", callString)
            Assert.True(run.Ui(Function() run.Lookup.Label1.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub TheLookupWindowShowsTheRecordsFields()
        Using run = Started()
            LookUp(run, "W1AW")
            Dim l As frmLookup = run.Lookup
            ' For W1AW, the two labels before the email, Label10 and Label11, are empty.
            Assert.Equal({"W1AW", "Hiram", "Newington", "CT", "Hartford", "United States", "FN31pr", "", "", "w1aw@example.org"},
                         run.Ui(Function() {l.Label1, l.Label4, l.Label5, l.Label6, l.Label7, l.Label8, l.Label9, l.Label10, l.Label11, l.LinkLabel1}.Select(Function(c) c.Text).ToArray()))
            Assert.Equal({Color.LightGreen, Color.LightGreen, Color.Maroon}, run.Ui(Function() {l.Label13.BackColor, l.Label14.BackColor, l.Label15.BackColor}))
            Assert.True(run.Ui(Function() l.Visible And l.Label17.Enabled))
            ' 201 is the height with ShowAll ticked.
            Assert.Equal(201, run.Ui(Function() l.Height))
            LookUp(run, "EA8GH")
            ' EA8GH has no email and no biography, so "No eMail" is shown and Label17 is disabled.
            Assert.Equal({"Luis", "AF-004", "EA5ZZ", "No eMail"}, run.Ui(Function() {l.Label4, l.Label10, l.Label11, l.LinkLabel1}.Select(Function(c) c.Text).ToArray()))
            Assert.Equal({Color.LightGreen, Color.Maroon, Color.Maroon}, run.Ui(Function() {l.Label13.BackColor, l.Label14.BackColor, l.Label15.BackColor}))
            Assert.False(run.Ui(Function() l.Label17.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub TheNameLosesItsPunctuationAndTheStateAndCountyFollowTheDxccAndUSStateTable()
        Using run = Started()
            Dim l As frmLookup = run.Lookup
            ' Each row gives the call and then the name, state and county as the labels must show
            ' them. W4AP shows "None" for the county, while KL7AB and VE3EF show an empty one.
            For Each expected In {({"KL7AB", "Al", "AK", ""}), ({"KH6CD", "Kai", "HI", "Honolulu"}), ({"W4AP", "Sam", "", "None"}), ({"VE3EF", "Jean", "", ""})}
                LookUp(run, expected(0))
                Assert.Equal(expected, run.Ui(Function() {l.Label1.Text, l.Label4.Text, l.Label6.Text, l.Label7.Text}))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AutoTransferWrapsTheTickedFieldsOfALookupRecord()
        Using run = Started()
            LookUp(run, "W1AW")
            ' Auto transfer wraps the fields in "<APP_QSO_LOOKUP:0>" and "<EOR>". The wrapper's
            ' length stays 0, whatever the fields' length.
            Assert.Equal("<APP_QSO_LOOKUP:0>" & W1AWFields & "<EOR>", run.Ui(Function() run.Logger32.EntryBox.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TheFieldMenuChoosesTheFieldsAndBordersTheirLabels()
        Using run = Started()
            Dim m As frmMain = run.Main, l As frmLookup = run.Lookup
            Dim items = {m.NameToolStripMenuItem, m.QTHToolStripMenuItem, m.StateToolStripMenuItem, m.CountyToolStripMenuItem, m.GridsquareToolStripMenuItem, m.IOTAToolStripMenuItem}
            Dim labels = {l.Label4, l.Label5, l.Label6, l.Label7, l.Label9, l.Label10}
            ' The first pass unticks all six fields, so every label loses its border. The second
            ' pass re-ticks QTH, State, Gridsquare and IOTA, so only those four are transferred.
            For i = 0 To 5
                run.Ui(Sub() items(i).PerformClick())
                Assert.Equal(BorderStyle.None, run.Ui(Function() labels(i).BorderStyle))
            Next
            For Each i In {1, 2, 4, 5}
                run.Ui(Sub() items(i).PerformClick())
                Assert.Equal(BorderStyle.FixedSingle, run.Ui(Function() labels(i).BorderStyle))
            Next
            LookUp(run, "W1AW")
            Assert.Equal("<APP_QSO_LOOKUP:0><QTH: 9>Newington<STATE: 2>CT<GRIDSQUARE: 6>FN31pr<IOTA: 0><EOR>", run.Ui(Function() run.Logger32.EntryBox.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ShowAllFieldsSetsTheLookupWindowsHeight()
        ' Toggling works without login or handshake. Show-all off gives 119, and on again gives
        ' 201.
        Using run As New Running()
            run.Ui(Sub() run.Main.ShowAllFieldsToolStripMenuItem.PerformClick())
            Assert.Equal(119, run.Ui(Function() run.Lookup.Height))
            run.Ui(Sub() run.Main.ShowAllFieldsToolStripMenuItem.PerformClick())
            Assert.Equal(201, run.Ui(Function() run.Lookup.Height))
        End Using
    End Sub

    <Fact>
    Public Sub ABareEORClosesTheLookupWindowUnlessItIsAlwaysShown()
        Using run = Started(Sub(s) s.AlwaysShowLookupWindow = True)
            Assert.True(run.Ui(Function() run.Lookup.Visible))
            ' While the window is always shown, a bare EOR only resets the label. Once the menu
            ' clears that choice, a bare EOR closes the window entirely.
            run.SendRecord("<EOR>")
            Assert.Equal("waiting for lookup", run.Ui(Function() run.Main.Label4.Text))
            Assert.True(run.Ui(Function() run.Lookup.Visible))
            run.SendRecord("<CALL:4>W1AW")
            run.Ui(Sub() run.Main.AlwaysShowLookupWindowToolStripMenuItem.PerformClick())
            run.SendRecord("<EOR>")
            Assert.False(run.Ui(Function() Application.OpenForms.OfType(Of frmLookup)().Any()))
        End Using
    End Sub

    <Fact>
    Public Sub AnUpdateRecordTransfersNothingUntilTheCallIsClicked()
        Using run = Started()
            ' An update record fills the window but transfers nothing. Clicking the call then
            ' sends the bare fields, with no wrapper.
            LookUp(run, "W1AW", "APP_QSO_UPDATE")
            Assert.Equal("", run.Ui(Function() run.Logger32.EntryBox.Text))
            Assert.True(run.Ui(Function() run.Lookup.Label1.Enabled))
            run.ClickOn(run.Lookup.Label1)
            Assert.Equal(W1AWFields, run.Ui(Function() run.Logger32.EntryBox.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TheBioButtonOpensTheBiographyOfTheCall()
        Using run = Started()
            LookUp(run, "W1AW")
            ' The stub browser engine fetches the server's HTML page, so the test waits until the
            ' biography text shows in the document body.
            run.ClickOn(run.Lookup.Label17)
            Dim bio As frmBio = run.Ui(Function() Application.OpenForms.OfType(Of frmBio)().Single())
            Assert.Equal("Biography for W1AW", run.Ui(Function() bio.Text))
            run.WaitFor(Function() bio.WebBrowser1.Document IsNot Nothing AndAlso bio.WebBrowser1.Document.Body.InnerText.Contains("on the air since 1938"))
        End Using
    End Sub

    <Fact>
    Public Sub RecordsTakeTwoDigitLengthsAndSomeAreIgnored()
        Using run = Started()
            ' The two-digit length 10 takes all of "VE3EF/ABCD". With no lookup record, the label
            ' reads "waiting lookup".
            run.SendRecord("<CALL:10>VE3EF/ABCD")
            Assert.Equal("VE3EF/ABCD", strCall)
            Assert.Equal("waiting lookup", run.Ui(Function() run.Main.Label4.Text))
            ' A record that begins with APP_RADIO_MODE is ignored whole, including its CALL field.
            run.SendRecord("<APP_RADIO_MODE:3>USB<CALL:4>W1AW")
            Assert.Equal("VE3EF/ABCD", strCall)
            LookUp(run, "KH6CD/ABCD", "APP_QSO_UPDATE")
            Assert.Equal("KH6CD/ABCD not found", run.Ui(Function() run.Main.Label4.Text))
            ' A bare EOR after a verdict leaves the label unchanged.
            run.SendRecord("<EOR>")
            Assert.Equal("KH6CD/ABCD not found", run.Ui(Function() run.Main.Label4.Text))
            ' The 11-character call is kept whole.
            LookUp(run, "KL7AB/ABCDE")
            Assert.Equal("KL7AB/ABCDE", strCall)
        End Using
    End Sub
End Class
