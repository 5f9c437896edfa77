''' <summary>
''' These tests start the main window through a Running harness, which takes a configure callback
''' for settings and optional password or subscription-expiry values. Form reads and actions go
''' through run.Ui, while Settings and idString are read directly. Login-dependent checks first wait
''' with WaitForLogin or WaitFor. Each run is disposed by Using before the next starts.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowTakesItsSettingsAndPollsForLogger32()
        Using run As New Running(configure:=Sub(s)
                                                s.IOTA = False
                                                s.ShowAll = False
                                                s.Location = New Point(40, 30)
                                            End Sub)
            ' With IOTA set False, the IOTA item is expected unchecked and Gridsquare checked.
            Assert.False(run.Ui(Function() run.Main.IOTAToolStripMenuItem.Checked))
            Assert.True(run.Ui(Function() run.Main.GridsquareToolStripMenuItem.Checked))
            Assert.False(run.Ui(Function() run.Main.ShowAllFieldsToolStripMenuItem.Checked))
            Assert.Equal(FormBorderStyle.None, run.Ui(Function() run.Main.FormBorderStyle))
            Assert.Equal(New Point(40, 30), run.Ui(Function() run.Main.Location))
            ' The timer must already run at 5000 ms right after start, with no login step.
            Assert.True(run.Ui(Function() run.Main.Timer.Enabled))
            Assert.Equal(5000, run.Ui(Function() run.Main.Timer.Interval))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutCredentialsTheSetupWindowOpensAndKeepsWhatIsTyped()
        ' An empty password is the case that opens the setup window and sets Label4.
        Using run As New Running(password:="", configure:=Sub(s) s.ShowAll = False)
            Assert.Equal("Setup Username/Password", run.Ui(Function() run.Main.Label4.Text))
            Assert.False(run.Ui(Function() run.Main.ShowAllFieldsToolStripMenuItem.Checked))
            ' Single throws if no setup window, or more than one, is open.
            Dim setup As frmSetup = run.Ui(Function() Application.OpenForms.OfType(Of frmSetup)().Single())
            run.Ui(Sub()
                       setup.TextBox1.Text = "K1ABC"
                       setup.TextBox2.Text = "pw"
                       ' The click is expected to dispose the setup window and store both fields
                       ' in Settings.
                       setup.Button1.PerformClick()
                   End Sub)
            Assert.True(run.Ui(Function() setup.IsDisposed))
            Assert.Equal("K1ABC", Settings.UserName)
            Assert.Equal("pw", Settings.Password)
        End Using
    End Sub

    <Fact>
    Public Sub LoginKeepsTheSessionKeyAndShowsTheExpiryDate()
        Using run As New Running()
            run.WaitForLogin()
            Assert.Equal("Exp Date: Dec 15 2027", run.Ui(Function() run.Main.ExpDateToolStripMenuItem.Text))
            ' After login idString holds exactly 32 characters.
            Assert.Equal(32, idString.Length)
            Assert.Equal(Color.LightGreen, run.Ui(Function() run.Main.Label5.BackColor))
        End Using
        Using run As New Running(subExp:="non-subscriber")
            run.WaitForLogin()
            ' A non-date expiry value is shown unchanged after "Exp Date: ".
            Assert.Equal("Exp Date: non-subscriber", run.Ui(Function() run.Main.ExpDateToolStripMenuItem.Text))
        End Using
    End Sub

    <Fact>
    Public Sub AWrongPasswordShowsTheErrorAndTheSetupWindow()
        Using run As New Running(password:="wrong")
            ' The assertions run only once a setup window is open.
            run.WaitFor(Function() Application.OpenForms.OfType(Of frmSetup)().Any())
            ' The expected text starts with a space.
            Assert.Equal(" Username/password incorrect", run.Ui(Function() run.Main.Label4.Text))
            Assert.Equal(Color.Brown, run.Ui(Function() run.Main.Label5.BackColor))
        End Using
    End Sub
End Class
