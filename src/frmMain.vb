' Links a callsign lookup window to a running host logging program over registered window
' messages, and fills in station details from a web lookup server. Load starts a timer that finds
' the host window and offers it a registered message. WndProc handles the host's replies; on
' acceptance it registers RichTextBox1 to receive ADIF text and asks for the host's entry text box
' handle. Text arriving in RichTextBox1 is parsed for a callsign, Search navigates WebBrowser1 to
' the server, and DocumentCompleted either stores a login session key or hands a found record to
' ReadData. ReadData fills shared strings and frmLookup labels, and CreateADIF turns the fields
' ticked in the menu into ADIF text written back into the host's text box.
Imports System.IO
Public Class frmMain

    ''' <summary>
    ''' Cursor offset within the pressed control at the last left-button press; MouseMove moves the
    ''' form by the change from this point, so the grabbed spot stays under the cursor.
    ''' </summary>
    Private mousePoint As Point

    ''' <summary>
    ''' Only messages carrying the id currently held in L32Msg are treated as host replies, with
    ''' WParam selecting the reply type and LParam carrying its value. Because L32Msg changes as the
    ''' connection steps through alternate registered names, replies to whichever name was offered
    ''' last are the ones recognised. Every message still goes on to MyBase.WndProc, so the form's
    ''' normal processing continues.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = L32Msg Then
            Select Case m.WParam
                Case 0          'reply to "RegisterWindowMessage(Logger32)"
                    Label2.Text = Label2.Text + vbNewLine + "Logger32 replied with " + CStr(m.LParam)
                    ' A zero LParam means the offer was refused. The timer is restarted at the
                    ' short rejectRetry interval, so Timer_Tick takes its retry branch and offers
                    ' the next registered name.
                    If m.LParam = 0 Then
                        Connected = False
                        Timer.Interval = rejectRetry
                        Timer.Enabled = True
                    Else
                        ' Any nonzero reply accepts the connection. The first post hands over
                        ' RichTextBox1's handle so records are delivered into it and parsed by
                        ' RichTextBox1_TextChanged. The second post requests the handle that
                        ' Command1, TransferAll and automatic lookup transfers write into.
                        Connected = True
                        Label2.BackColor = Color.LightGreen
                        'Register this macro to send message 2 when ADIF record is ready
                        PostMessage(L32hWnd, L32Msg, 2, RichTextBox1.Handle)
                        PostMessage(L32hWnd, L32Msg, 3, 0)    ' L32 get logger32 text box hWnd
                    End If
                Case 1
                Case 3          'reply from a previous command L32Msg, 3
                    ' Until this reply arrives Logger32TextBoxhWnd stays zero, and every send into
                    ' the host text box checks for that and is skipped.
                    Logger32TextBoxhWnd = m.LParam
                Case 99
                    RadioInUse = "Using Radio " + CStr(m.LParam)
                Case 100
                Case 101
                Case 105        'reply from a previous command L32Msg, 105
                    Label3.Text = "Received message 105"
                Case 109
                    ' Repeats the lookup for the callsign already held in strCall; unlike the
                    ' Timer2 and parse paths, the lookup labels are not cleared first.
                    Search()
                Case Else
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub Command1_Click(eventSender As Object, eventArgs As EventArgs) Handles Command1.Click
        'send command line text to Logger32 to simulate manual entry keystrokes
        ' Sent only when there is text and the logbook text box handle has arrived through WndProc
        ' reply 3.
        If Len(sndText.Text) > 0 And Logger32TextBoxhWnd <> 0 Then SendMessage(Logger32TextBoxhWnd, 12, 0, sndText.Text)
        AppActivate("Logger32")         'return to Logger32
    End Sub

    Private Sub Command2_Click(eventSender As Object, eventArgs As EventArgs) Handles Command2.Click
        ' send a message to activate RIT only from another application
        PostMessage(L32hWnd, L32Msg, 25, 1)
        PostMessage(L32hWnd, L32Msg, 26, 1)
        AppActivate("Logger32")         'return to Logger32
    End Sub

    Private Sub Command3_Click(eventSender As Object, eventArgs As EventArgs) Handles Command3.Click
        ' assume control of Radio interface
        PostMessage(L32hWnd, L32Msg, 12, 0)
        AppActivate("Logger32")         'return to Logger32
    End Sub

    Private Sub Command4_Click(eventSender As Object, eventArgs As EventArgs) Handles Command4.Click
        ' release control of Radio interface
        PostMessage(L32hWnd, L32Msg, 11, 0)
        AppActivate("Logger32")         'return to Logger32
    End Sub

    Private Sub Command5_Click(eventSender As Object, eventArgs As EventArgs) Handles Command5.Click
        'deactivate RIT
        PostMessage(L32hWnd, L32Msg, 25, 0)
        PostMessage(L32hWnd, L32Msg, 26, 0)
        AppActivate("Logger32")         'return to Logger32
    End Sub

    ''' <summary>
    ''' GhW must be set before connectToLogger32, because every connection offer posts GhW as the
    ''' window for replies. The two intervals must stay different, since Timer_Tick tells the search
    ''' phase from the retry phase only by comparing Timer.Interval with isLogger32There. Without a
    ''' stored username and password, the setup form is shown, and the state file, saved menu
    ''' choices, login and status timer are all skipped.
    ''' </summary>
    Private Sub frmMain_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        GhW = Handle
        Timer.Enabled = False
        rejectRetry = 200
        isLogger32There = 5000
        connectToLogger32()
        userName = frmSetup.TextBox1.Text
        passWord = frmSetup.TextBox2.Text
        If userName = "" Or passWord = "" Then
            Label4.Text = "Setup Username/Password"
            frmSetup.Show()
        Else
            strAppPath = AppDomain.CurrentDomain.BaseDirectory
            ' Read file containing state contractions
            fileNameUSState = strAppPath + "\USState.txt"
            Using USStateView As New StreamReader(fileNameUSState)
                USStateTable = USStateView.ReadToEnd
            End Using
            OverWriteOnLogbookUpdateToolStripMenuItem.Checked = My.Settings.OverWrite
            AlwaysShowLookupWindowToolStripMenuItem.Checked = My.Settings.AlwaysShowLookupWindow
            If AlwaysShowLookupWindowToolStripMenuItem.Checked Then frmLookup.Show()
            AutoTransferToolStripMenuItem.Checked = My.Settings.AutoTransfer
            NameToolStripMenuItem.Checked = My.Settings.hisName
            QTHToolStripMenuItem.Checked = My.Settings.hisQTH
            StateToolStripMenuItem.Checked = My.Settings.USState
            CountyToolStripMenuItem.Checked = My.Settings.USCounty
            GridsquareToolStripMenuItem.Checked = My.Settings.Gridsquare
            IOTAToolStripMenuItem.Checked = My.Settings.IOTA
            ShowAllFieldsToolStripMenuItem.Checked = My.Settings.ShowAll
            flagUpdate = False
            flagLookup = False
            ' The login reply, handled in WebBrowser1_DocumentCompleted, supplies the session key
            ' idString that Search sends with every query.
            LogIn()
            ' Timer1 asks the host for its status once and then starts Timer2, which repeats any
            ' pending search.
            Timer1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Starts the first phase of Timer: the search for the Logger32 window.
    ''' </summary>
    Private Sub connectToLogger32()
        Timer.Interval = isLogger32There
        Timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the credentials as query parameters, joined by a semicolon, to the server address from
    ''' settings. Also called after a session timeout to obtain a fresh key.
    ''' </summary>
    Public Sub LogIn()
        WebBrowser1.Navigate(My.Settings.QRZServer + "?username=" + userName + ";password=" + passWord)
    End Sub

    ''' <summary>
    ''' Draws a single border around each frmLookup value label whose field is ticked for transfer,
    ''' showing which values CreateADIF will send: Label4 name, Label5 QTH, Label6 state, Label7
    ''' county, Label9 grid and Label10 IOTA. Label8 and Label11 have no transfer option and are not
    ''' touched.
    ''' </summary>
    Private Sub fieldStyle()
        If NameToolStripMenuItem.Checked Then
            frmLookup.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Else
            frmLookup.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
        End If
        If QTHToolStripMenuItem.Checked Then
            frmLookup.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Else
            frmLookup.Label5.BorderStyle = System.Windows.Forms.BorderStyle.None
        End If
        If StateToolStripMenuItem.Checked Then
            frmLookup.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Else
            frmLookup.Label6.BorderStyle = System.Windows.Forms.BorderStyle.None
        End If
        If CountyToolStripMenuItem.Checked Then
            frmLookup.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Else
            frmLookup.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
        End If

        If GridsquareToolStripMenuItem.Checked Then
            frmLookup.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Else
            frmLookup.Label9.BorderStyle = System.Windows.Forms.BorderStyle.None
        End If

        If IOTAToolStripMenuItem.Checked Then
            frmLookup.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Else
            frmLookup.Label10.BorderStyle = System.Windows.Forms.BorderStyle.None
        End If

    End Sub

    Private Sub frmMain_FormClosed(eventSender As Object, eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
        ' SendMessage waits for the host to handle the release, so it completes before the
        ' settings are stored and the other forms close. It is sent only after a connection was
        ' accepted.
        If Connected Then SendMessage(L32hWnd, L32Msg, 4, 0)        ' release Logger32
        ' These are the same settings names that frmMain_Load reads back into the menu items.
        My.Settings.AlwaysShowLookupWindow = AlwaysShowLookupWindowToolStripMenuItem.Checked
        My.Settings.AutoTransfer = AutoTransferToolStripMenuItem.Checked
        My.Settings.hisName = NameToolStripMenuItem.Checked
        My.Settings.hisQTH = QTHToolStripMenuItem.Checked
        My.Settings.USState = StateToolStripMenuItem.Checked
        My.Settings.USCounty = CountyToolStripMenuItem.Checked
        My.Settings.Gridsquare = GridsquareToolStripMenuItem.Checked
        My.Settings.IOTA = IOTAToolStripMenuItem.Checked
        My.Settings.ShowAll = ShowAllFieldsToolStripMenuItem.Checked
        My.Settings.OverWrite = OverWriteOnLogbookUpdateToolStripMenuItem.Checked
        frmSetup.Close()
        frmLookup.Close()
        frmBio.Close()
    End Sub

    Private Sub TextBox_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TextBox.TextChanged
        ' goes to end of textbox and makes cursor visible
        If TextBox.Text <> "" Then TextBox.SelectionStart = Len(TextBox.Text)  ' sets the cursor to the end
    End Sub

    Private Sub Timer_Tick(eventSender As Object, eventArgs As EventArgs) Handles Timer.Tick
        ' The search phase, at the isLogger32There interval, looks for the host window on each
        ' tick. Once the window is found, it stops the timer, registers the first name and offers
        ' GhW with WParam 1.
        If Timer.Interval = isLogger32There Then        ' establishes logger32
            L32hWnd = FindWindow(Nothing, "Logger32")
            ' No window yet: the timer stays enabled, so the search repeats on the next tick.
            If L32hWnd = 0 Then Exit Sub
            Timer.Enabled = False
            L32Msg = RegisterWindowMessage("Logger32 1")
            tBuffer = "Logger32 1"
            PostMessage(L32hWnd, L32Msg, 1, GhW)
        Else
            ' RegisterWindowMessage returns the same id for the same name within a session, so
            ' comparing L32Msg with each name's id finds which name was just refused. Example:
            ' after the first name is refused, the second is registered and offered; after the
            ' fifth is refused, the attempt ends with a message box.
            Select Case L32Msg
                Case RegisterWindowMessage("Logger32 1")
                    tBuffer = "Logger32 2"
                    L32Msg = RegisterWindowMessage("Logger32 2")
                    PostMessage(L32hWnd, L32Msg, 1, GhW)
                Case RegisterWindowMessage("Logger32 2")
                    tBuffer = "Logger32 3"
                    L32Msg = RegisterWindowMessage("Logger32 3")
                    PostMessage(L32hWnd, L32Msg, 1, GhW)
                Case RegisterWindowMessage("Logger32 3")
                    tBuffer = "Logger32 4"
                    L32Msg = RegisterWindowMessage("Logger32 4")
                    PostMessage(L32hWnd, L32Msg, 1, GhW)
                Case RegisterWindowMessage("Logger32 4")
                    tBuffer = "Logger32 5"
                    L32Msg = RegisterWindowMessage("Logger32 5")
                    PostMessage(L32hWnd, L32Msg, 1, GhW)
                Case RegisterWindowMessage("Logger32 5")
                    Timer.Enabled = False
                    MsgBox("Unable to connect to Logger32.  I tried 5 different registered messages and all were rejected", MsgBoxStyle.OkOnly, "Too busy")
            End Select
            ' The timer is stopped after every step, so the next step waits until WndProc gets
            ' another refusal and restarts it.
            Timer.Enabled = False
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles RichTextBox1.TextChanged
        With RichTextBox1
            If .Text <> "" Then
                .SelectionStart = Len(.Text)  ' sets the cursor to the end
                ' A bare end-of-record text clears the lookup window unless an update request is
                ' pending. posCallUpdate here still holds its value from the previous text,
                ' because it is recomputed only further down.
                If .Text = "<EOR>" Then
                    If posCallUpdate <> 0 Then Exit Sub
                    Label4.Text = "waiting for lookup"
                    allClear()
                    If AlwaysShowLookupWindowToolStripMenuItem.Checked = False Then frmLookup.Close()
                End If
                ' Check for ADIF CALL field, switch to <APP_RADIO_MODE: to ignore
                If InStr(.Text, "<APP_RADIO_MODE:") Then Exit Sub
                ' The three tags are tested in this order and only the first one present is used,
                ' so text containing "<CALL:" anywhere never reaches the update or lookup
                ' branches.
                posCall = InStr(.Text, "<CALL:")
                posCallUpdate = InStr(.Text, "<APP_QSO_UPDATE:")
                posCallLookup = InStr(.Text, "<APP_QSO_LOOKUP:")
                If posCall <> 0 Then
                    ' The call is parsed only when the text starts with the tag, and the length
                    ' may be one or two digits. Example: "<CALL:5>K1ABC" has ">" at position 8, so
                    ' the length is 5 and the call starts at 9; "<CALL:10>" gives length 10
                    ' starting at 10. This branch only stores strCall; Search uses it when host
                    ' message 109 or Timer2 arrives.
                    If Mid(.Text, 1, 6) = "<CALL:" Then
                        If Mid(.Text, 8, 1) = ">" Then
                            lenCall = Val(Mid(.Text, 7, 1))
                            posCall = 9
                            strCall = Mid(.Text, posCall, lenCall)
                        Else
                            lenCall = Val(Mid(.Text, 7, 2))
                            posCall = 10
                            strCall = Mid(.Text, posCall, lenCall)
                        End If
                    End If
                ElseIf posCallUpdate <> 0 Then
                    flagUpdate = True
                    frmLookup.Label1.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
                    frmLookup.Label1.Enabled = True
                    ' The tag is 16 characters, so the length digits begin at 17, which assumes
                    ' the tag opens the text. Example: "<APP_QSO_UPDATE:4>W1AW" has ">" at 18,
                    ' giving length 4 from position 19.
                    If Mid(.Text, 18, 1) = ">" Then
                        lenCall = Val(Mid(.Text, 17, 1))
                        posCall = 19
                        strCall = Mid(.Text, posCall, lenCall)
                    Else
                        lenCall = Val(Mid(.Text, 17, 2))
                        posCall = 20
                        strCall = Mid(.Text, posCall, lenCall)
                    End If
                    ' Update and lookup requests clear the previous result and start the search at
                    ' once.
                    allClear()
                    Search()
                ElseIf posCallLookup <> 0 Then
                    flagLookup = True
                    frmLookup.Label1.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
                    frmLookup.Label1.Enabled = True
                    ' Same layout as the update tag, which is also 16 characters long.
                    If Mid(.Text, 18, 1) = ">" Then
                        lenCall = Val(Mid(.Text, 17, 1))
                        posCall = 19
                        strCall = Mid(.Text, posCall, lenCall)
                    Else
                        lenCall = Val(Mid(.Text, 17, 2))
                        posCall = 20
                        strCall = Mid(.Text, posCall, lenCall)
                    End If
                    allClear()
                    Search()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets the frmLookup value labels and the name, address and location strings that ReadData
    ''' fills, so a reply lacking a tag shows an empty field rather than the previous station's
    ''' value. The QSL indicators return to maroon, and ReadData turns them green only for a set
    ''' flag.
    ''' </summary>
    Public Sub allClear()
        With frmLookup
            .Label1.Text = ""
            .Label4.Text = ""
            .Label5.Text = ""
            .Label6.Text = ""
            .Label7.Text = ""
            .Label8.Text = ""
            .Label9.Text = ""
            .Label10.Text = ""
            .Label11.Text = ""
            .Label12.Text = ""
            .Label18.Text = ""
            .Label13.BackColor = Color.Maroon
            .Label14.BackColor = Color.Maroon
            .Label15.BackColor = Color.Maroon
            .Label17.BackColor = Color.Transparent
            .LinkLabel1.Text = "No eMail"
            .Label17.Enabled = False
        End With
        strFname = ""
        strQTH = ""
        strState = ""
        strCounty = ""
        strCountry = ""
        strGrid = ""
        strIOTA = ""
        strQSLMgr = ""
        strDXCC = ""
        frmLookup.Label1.BackColor = Color.Transparent
        frmLookup.Label13.BackColor = Color.Maroon
        frmLookup.Label14.BackColor = Color.Maroon
        frmLookup.Label15.BackColor = Color.Maroon
        strEmail = ""
        strAddr1 = ""
        strAddr2 = ""
        strZIP = ""
        strAddr = ""

    End Sub

    Private Sub Search()
        Label4.Text = "Searching " & strCall
        callString = "callsign=" & strCall
        ' TextBox1 is emptied first; DocumentCompleted refills it with the reply page's text.
        TextBox1.Text = ""
        WebBrowser1.Navigate(My.Settings.QRZServer + "current/?s=" + idString + ";" + callString)
    End Sub

    ''' <summary>
    ''' Each reply page is classified by the first matching marker in the order below, so an error
    ''' takes precedence over a record or a key in the same page.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        TextBox1.Text = WebBrowser1.Document.Body.InnerText()
        ' On timeout, the credentials are reread from the setup form and a new login starts.
        ' Timer1 is restarted so that Timer2 later repeats the search for strCall.
        If InStr(TextBox1.Text, "<Error>Session Timeout</Error>") Then
            Label4.Text = "Sessiont timeout !"
            Label5.BackColor = Color.Brown
            userName = frmSetup.TextBox1.Text
            passWord = frmSetup.TextBox2.Text
            LogIn()
            Timer1.Enabled = True
            Exit Sub
        ElseIf InStr(TextBox1.Text, "<Error>Username/password incorrect</Error>") Then
            Label4.Text = " Username/password incorrect"
            Label5.BackColor = Color.Brown
            frmSetup.Show()
        ElseIf InStr(TextBox1.Text, "<Error>Not found") Then
            Label4.Text = strCall + " not found"
        ElseIf InStr(TextBox1.Text, "<Callsign>") Then
            ReadData()
            Label4.Text = strCall + " found"
            frmLookup.Show()
            If ShowAllFieldsToolStripMenuItem.Checked Then
                frmLookup.Height = 201
            Else : frmLookup.Height = 119
            End If
            ' A lookup request is answered as a full record: the lookup tag with zero length goes
            ' before the chosen fields and an end-of-record marker after them. An update request
            ' gets no automatic transfer, and any other found call sends the bare fields through
            ' TransferAll.
            If AutoTransferToolStripMenuItem.Checked = True And posCallLookup <> 0 Then
                CreateADIF()   ' Build ADIF record to send
                ' add closing information to send
                sendADIF = "<APP_QSO_LOOKUP:0>" + sendADIF + "<EOR>"
                If Len(sendADIF) > 0 And Logger32TextBoxhWnd <> 0 Then SendMessage(Logger32TextBoxhWnd, 12, 0, sendADIF)
            ElseIf AutoTransferToolStripMenuItem.Checked = True And posCallUpdate = 0 Then
                TransferAll()
            End If
            AppActivate("Logger32")
        ElseIf InStr(TextBox1.Text, "<Key>") Then
            ' A reply with <Key> that is neither a listed error nor contains "<Callsign>" is
            ' treated as a login reply. Any other reply, such as another error, stays only in
            ' TextBox1. A login reply must also contain <SubExp>; without it, the computed length
            ' is negative and Mid throws.
            posFrom = InStr(TextBox1.Text, "<Key>")
            posFrom = posFrom + 5
            posTo = InStr(TextBox1.Text, "</Key>")
            ' Worked example: with "<Key>" at position 1, posFrom becomes 6; if "</Key>" starts at
            ' 14, the key is the 8 characters from 6 to 13.
            lenSessionID = posTo - posFrom
            idString = Mid(TextBox1.Text, posFrom, lenSessionID)
            Label4.Text = "waiting lookup"
            ' Get subscription exp date
            posFrom = InStr(TextBox1.Text, "<SubExp>")
            ' 8 is the length of "<SubExp>", so posFrom points at the first character of the date
            ' text.
            posFrom = posFrom + 8
            posTo = InStr(TextBox1.Text, "</SubExp>")
            lenExpDate = posTo - posFrom
            ExpDateString = Mid(TextBox1.Text, posFrom, lenExpDate)
            ' When the expiry text splits on spaces into at least five parts, elements 1, 2 and 4
            ' are kept. Other text, such as "non-subscriber", is shown as it is.
            strArryDate = Split(ExpDateString, " ")
            If UBound(strArryDate) >= 4 Then ExpDateString = strArryDate(1) + " " + strArryDate(2) + " " + strArryDate(4)
            Label5.BackColor = Color.LightGreen
            ExpDateToolStripMenuItem.Text = "Exp Date: " + ExpDateString
        End If
    End Sub

    ''' <summary>
    ''' Each field is cut out between its opening and closing tags by position. For "&lt;fname&gt;"
    ''' at 1 and "&lt;/fname&gt;" at 12, the length is 12 - 1 - 7 = 4 and Mid starts at 8. A missing
    ''' closing tag gives a negative length, and Mid throws.
    ''' </summary>
    Private Sub ReadData()
        ' Unlike most fields below, a missing name tag leaves strFname and Label4 unchanged; they
        ' are empty only when allClear ran before the search.
        If InStr(TextBox1.Text, "<fname>") Then
            posFrom = InStr(TextBox1.Text, "<fname>")
            posTo = InStr(TextBox1.Text, "</fname>")
            lenfName = posTo - posFrom - 7
            strFname = Mid(TextBox1.Text, posFrom + 7, lenfName)
            ' Commas become spaces, asterisks and parentheses are dropped, and then only the first
            ' space-separated word is kept, so "John, Q" becomes "John".
            strFname = Replace(strFname, ",", " ")
            strFname = Replace(strFname, "*", "")
            strFname = Replace(strFname, "(", "")
            strFname = Replace(strFname, ")", "")
            Dim strArryName() As String
            strArryName = Split(strFname, " ")
            strFname = strArryName(0)
            frmLookup.Label4.Text = strFname
        End If
        If InStr(TextBox1.Text, "<addr1>") Then
            posFrom = InStr(TextBox1.Text, "<addr1>")
            posTo = InStr(TextBox1.Text, "</addr1>")
            ' addr1 only feeds the combined strAddr, while addr2 is what the window shows as the
            ' QTH.
            lenAddr1 = posTo - posFrom - 7
            strAddr1 = Mid(TextBox1.Text, posFrom + 7, lenAddr1)
        Else : strAddr1 = ""
        End If
        If InStr(TextBox1.Text, "<addr2>") Then
            posFrom = InStr(TextBox1.Text, "<addr2>")
            posTo = InStr(TextBox1.Text, "</addr2>")
            lenQTH = posTo - posFrom - 7
            strQTH = Mid(TextBox1.Text, posFrom + 7, lenQTH)
            frmLookup.Label5.Text = strQTH
        Else : strQTH = ""
            frmLookup.Label5.Text = ""
        End If
        If InStr(TextBox1.Text, "<zip>") Then
            posFrom = InStr(TextBox1.Text, "<zip>")
            posTo = InStr(TextBox1.Text, "</zip>")
            lenZIP = posTo - posFrom - 5
            strZIP = Mid(TextBox1.Text, posFrom + 5, lenZIP)
        Else : strZIP = ""
        End If
        If InStr(TextBox1.Text, "<dxcc>") Then
            posFrom = InStr(TextBox1.Text, "<dxcc>")
            posTo = InStr(TextBox1.Text, "</dxcc>")
            lenDXCC = posTo - posFrom - 6
            strDXCC = Mid(TextBox1.Text, posFrom + 6, lenDXCC)
            ' The number is padded to three digits so it can match the fixed codes below: "6"
            ' becomes "006" and "91" becomes "091". A missing tag leaves strDXCC as it was.
            If lenDXCC = 1 Then
                strDXCC = "00" + strDXCC
            ElseIf lenDXCC = 2 Then
                strDXCC = "0" + strDXCC
            End If
        End If
        If InStr(TextBox1.Text, "<state>") Then
            posFrom = InStr(TextBox1.Text, "<state>")
            ' Exactly two characters after the tag are taken; the closing tag is not looked for.
            lenState = 2
            strState = Mid(TextBox1.Text, posFrom + 7, lenState)
        Else : strState = ""
        End If
        ' The state is kept only for these three codes, and only when its two letters occur
        ' somewhere in the USState.txt text; otherwise it is cleared and its label hidden.
        If strDXCC = "006" Or strDXCC = "110" Or strDXCC = "291" Then
            If InStr(USStateTable, strState) Then
                frmLookup.Label6.Text = strState
                frmLookup.Label6.Visible = True
            Else : strState = ""
                frmLookup.Label6.Text = ""
                frmLookup.Label6.Visible = False
            End If
        Else : strState = ""
            frmLookup.Label6.Text = ""
            frmLookup.Label6.Visible = False
        End If
        If InStr(TextBox1.Text, "<county>") Then
            posFrom = InStr(TextBox1.Text, "<county>")
            posTo = InStr(TextBox1.Text, "</county>")
            lenCounty = posTo - posFrom - 8
            strCounty = Mid(TextBox1.Text, posFrom + 8, lenCounty)
        Else : strCounty = ""
        End If
        ' County is kept only for two of those three codes; for any other code it is cleared and
        ' hidden.
        If strDXCC = "110" Or strDXCC = "291" Then
            frmLookup.Label7.Text = strCounty
            frmLookup.Label7.Visible = True
        Else : strCounty = ""
            frmLookup.Label7.Text = ""
            frmLookup.Label7.Visible = False
        End If
        If InStr(TextBox1.Text, "<land>") Then
            posFrom = InStr(TextBox1.Text, "<land>")
            posTo = InStr(TextBox1.Text, "</land>")
            lenCountry = posTo - posFrom - 6
            strCountry = Mid(TextBox1.Text, posFrom + 6, lenCountry)
            frmLookup.Label8.Text = strCountry
        Else : strCountry = ""
            frmLookup.Label8.Text = ""
        End If
        ' Parts are joined with single spaces even when empty, so missing parts leave runs of
        ' spaces.
        strAddr = strAddr1 & " " & strAddr2 & " " & strZIP & " " & strCountry
        If InStr(TextBox1.Text, "<grid>") Then
            posFrom = InStr(TextBox1.Text, "<grid>")
            posTo = InStr(TextBox1.Text, "</grid>")
            lenGrid = posTo - posFrom - 6
            strGrid = Mid(TextBox1.Text, posFrom + 6, lenGrid)
            frmLookup.Label9.Text = strGrid
        Else : strGrid = ""
            frmLookup.Label9.Text = ""
        End If
        If InStr(TextBox1.Text, "<iota>") Then
            posFrom = InStr(TextBox1.Text, "<iota>")
            ' A fixed six characters after the tag are taken, without looking for a closing tag.
            lenIOTA = 6
            strIOTA = Mid(TextBox1.Text, posFrom + 6, lenIOTA)
            frmLookup.Label10.Text = strIOTA
        Else : strIOTA = ""
            frmLookup.Label10.Text = ""
        End If
        If InStr(TextBox1.Text, "<qslmgr>") Then
            posFrom = InStr(TextBox1.Text, "<qslmgr>")
            posTo = InStr(TextBox1.Text, "</qslmgr>")
            lenQSLMgr = posTo - posFrom - 8
            strQSLMgr = Mid(TextBox1.Text, posFrom + 8, lenQSLMgr)
            frmLookup.Label11.Text = strQSLMgr
        Else : strQSLMgr = ""
            frmLookup.Label11.Text = ""
        End If
        ' Only a flag written as 1 right after its tag turns an indicator green; any other value
        ' leaves the maroon that allClear set.
        If InStr(TextBox1.Text, "<mqsl>1") Then
            frmLookup.Label13.BackColor = Color.LightGreen
        End If
        If InStr(TextBox1.Text, "<lotw>1") Then
            frmLookup.Label14.BackColor = Color.LightGreen
        End If
        If InStr(TextBox1.Text, "<eqsl>1") Then
            frmLookup.Label15.BackColor = Color.LightGreen
        End If
        If InStr(TextBox1.Text, "<email>") Then
            posFrom = InStr(TextBox1.Text, "<email>")
            posTo = InStr(TextBox1.Text, "</email>")
            lenEmail = posTo - posFrom - 7
            strEmail = Mid(TextBox1.Text, posFrom + 7, lenEmail)
            frmLookup.LinkLabel1.Text = strEmail
        Else : strEmail = ""
            frmLookup.LinkLabel1.Text = "No eMail"
        End If
        ' Bio
        If InStr(TextBox1.Text, "<bio>0</bio>") <> 0 Or InStr(TextBox1.Text, "<bio>") = 0 Then
            strBio = "No biography for " + strCall
            flagBio = False
        Else
            strBio = "Biography for " + strCall
            frmLookup.Label17.BackColor = Color.FromArgb(192, 192, 255)
            frmLookup.Label17.Enabled = True
            flagBio = True
        End If
        frmLookup.Label1.Text = strCall
        ' The callsign label is highlighted when the text just parsed was an update request.
        If posCallUpdate <> 0 Then
            frmLookup.Label1.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
            frmLookup.Label1.Enabled = True
        End If
    End Sub

    Private Sub SetupToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SetupToolStripMenuItem.Click
        frmSetup.Show()

    End Sub

    Private Sub Label6_Click(sender As System.Object, e As System.EventArgs) Handles Label6.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both Label5 and the form surface start a drag, and they share mousePoint.
    ''' </summary>
    Private Sub Label5_MouseDown(sender As Object, e As MouseEventArgs) Handles Label5.MouseDown, MyBase.MouseDown
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            mousePoint = New Point(e.X, e.Y)
        End If
    End Sub

    Private Sub Label5_MouseMove(sender As Object, e As MouseEventArgs) Handles Label5.MouseMove, MyBase.MouseMove
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            ' e.X and e.Y are relative to the pressed control, which moves with the form, so
            ' adding the change from the press point keeps that point under the cursor.
            Me.Left = Me.Left + (e.X - mousePoint.X)
            Me.Top = Me.Top + (e.Y - mousePoint.Y)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Timer1 runs once per enable: it posts the status request and then hands over to Timer2.
        PostMessage(L32hWnd, L32Msg, 29, 0)             ' get Logger32 status 
        Timer1.Enabled = False
        Timer2.Enabled = True

    End Sub

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        ' Timer2 is one-shot. It repeats the search for the last callsign, if there is one, after
        ' clearing the display; it runs after Load and after a session timeout.
        Timer2.Enabled = False
        If strCall <> "" Then
            allClear()
            Search()
        End If
    End Sub

    Public Sub CreateADIF()
        ' Rebuilt from scratch in a fixed order (name, QTH, state, county, grid square, IOTA),
        ' each only if ticked. Str puts a leading space before a non-negative number, so "John"
        ' becomes "<NAME: 4>John", and an empty field is still written with length 0.
        sendADIF = ""
        If NameToolStripMenuItem.Checked Then
            sendADIF = "<NAME:" + Str(Len(strFname)) + ">" + strFname
        End If
        If QTHToolStripMenuItem.Checked Then
            sendADIF = sendADIF + "<QTH:" + Str(Len(strQTH)) + ">" + strQTH
        End If
        If StateToolStripMenuItem.Checked Then
            sendADIF = sendADIF + "<STATE:" + Str(Len(strState)) + ">" + strState
        End If
        If CountyToolStripMenuItem.Checked Then
            sendADIF = sendADIF + "<CNTY:" + Str(Len(strCounty)) + ">" + strCounty
        End If
        If GridsquareToolStripMenuItem.Checked Then
            sendADIF = sendADIF + "<GRIDSQUARE:" + Str(Len(strGrid)) + ">" + strGrid
        End If
        If IOTAToolStripMenuItem.Checked Then
            sendADIF = sendADIF + "<IOTA:" + Str(Len(strIOTA)) + ">" + strIOTA
        End If
    End Sub

    Public Sub TransferAll()
        CreateADIF()   ' Build ADIF record to send
        ' With no fields ticked, sendADIF is empty and nothing is sent; nothing is sent either
        ' before the host's text box handle has arrived.
        If Len(sendADIF) > 0 And Logger32TextBoxhWnd <> 0 Then SendMessage(Logger32TextBoxhWnd, 12, 0, sendADIF)
    End Sub

    Private Sub NameToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles NameToolStripMenuItem.CheckedChanged
        ' Each transfer option redraws the borders through fieldStyle, so they follow every change
        ' of Checked, including one made by Load.
        fieldStyle()
        If NameToolStripMenuItem.Checked = True Then
        Else
        End If
    End Sub

    Private Sub QTHToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles QTHToolStripMenuItem.CheckedChanged
        fieldStyle()
        If QTHToolStripMenuItem.Checked = True Then
        Else
        End If
    End Sub

    Private Sub StateToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles StateToolStripMenuItem.CheckedChanged
        fieldStyle()
        If StateToolStripMenuItem.Checked = True Then
        Else
        End If
    End Sub

    Private Sub CountyToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles CountyToolStripMenuItem.CheckedChanged
        fieldStyle()
        If CountyToolStripMenuItem.Checked = True Then
        Else
        End If
    End Sub

    Private Sub GridsquareToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles GridsquareToolStripMenuItem.CheckedChanged
        fieldStyle()
        If GridsquareToolStripMenuItem.Checked = True Then
        Else
        End If
    End Sub

    Private Sub IOTAToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles IOTAToolStripMenuItem.CheckedChanged
        fieldStyle()
        If IOTAToolStripMenuItem.Checked = True Then
        Else
        End If
    End Sub

    Private Sub ShowAllFieldsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowAllFieldsToolStripMenuItem.Click
        ' Uses the same heights as when a record is shown: 201 for all fields and 119 otherwise.
        If ShowAllFieldsToolStripMenuItem.Checked = True Then
            frmLookup.Height = 201
        Else
            frmLookup.Height = 119
        End If
    End Sub

    Private Sub AlwaysShowLookupWindowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlwaysShowLookupWindowToolStripMenuItem.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PostMessage(L32hWnd, L32Msg, 122, 0)
    End Sub
End Class
