' Stand-in for the QRZ.com XML service, which cannot be reached here: a small HTTP server on
' 127.0.0.1 that answers the login, callsign and biography requests of LookupQRZ from qrz-data.xml
' and from the one account named on its command line.
'   qrz PORT USERNAME PASSWORD [LOOKUPS] [SUBEXP]   (LOOKUPS: a session ends after that many
'   lookups; SUBEXP: the account's subscription expiry, "non-subscriber" for none)
Module Server
    Private ReadOnly sessions As New Dictionary(Of String, Integer)
    Private data As XElement
    Private userName, passWord As String
    Private lookups As Integer = Integer.MaxValue
    Private subExp As String

    Sub Main(args As String())
        userName = args(1)
        passWord = args(2)
        If args.Length > 3 Then lookups = CInt(args(3))
        data = XElement.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "qrz-data.xml"))
        subExp = If(args.Length > 4, args(4), data.Element("SubExp").Value)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("QRZ stand-in on " & listener.Prefixes.First())
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim reply As String = Answer(context.Request.Url)
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(reply)
            context.Response.KeepAlive = False
            context.Response.ContentType = If(reply.StartsWith("<html>"), "text/html", "text/xml")
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Answer(url As Uri) As String
        ' The service separates its parameters with ";".
        Dim query As New NameValueCollection()
        For Each pair As String In url.Query.TrimStart("?"c).Split(";"c)
            Dim parts As String() = pair.Split({"="c}, 2)
            If parts.Length = 2 Then query(parts(0)) = Uri.UnescapeDataString(parts(1))
        Next
        If query("username") IsNot Nothing Then
            If query("username") <> userName OrElse query("password") <> passWord Then Return Reply("<Error>Username/password incorrect</Error>")
            Dim key As String = Guid.NewGuid().ToString("N")
            SyncLock sessions
                sessions(key) = 0
            End SyncLock
            Return Reply("<Key>" & key & "</Key><SubExp>" & subExp & "</SubExp>")
        End If
        Dim s As String = query("s")
        SyncLock sessions
            If s Is Nothing OrElse Not sessions.ContainsKey(s) Then Return Reply("<Error>Invalid session key</Error>")
            ' A session here ends only after the given number of callsign lookups, and never with
            ' time; biography pages are not counted. The real QRZ service can end a session key at
            ' any moment, so LookupQRZ must log in again whenever an error comes back.
            If sessions(s) >= lookups Then Return Reply("<Error>Session Timeout</Error>")
        End SyncLock
        Dim wanted As String = If(query("callsign"), query("html"))
        Dim record As XElement = data.Elements("Callsign").FirstOrDefault(Function(c) String.Equals(c.Element("call").Value, wanted, StringComparison.OrdinalIgnoreCase))
        If query("html") IsNot Nothing Then
            Dim bio As String = If(record?.Element("biography")?.Value, "No biography for " & wanted)
            Return "<html><body><h1>" & wanted & "</h1><p>" & Net.WebUtility.HtmlEncode(bio) & "</p></body></html>"
        End If
        SyncLock sessions
            sessions(s) += 1
        End SyncLock
        If record Is Nothing Then Return Reply("<Error>Not found: " & wanted & "</Error>")
        Dim shown As New XElement(record)
        shown.Element("biography")?.Remove()
        Return "<?xml version=""1.0"" ?><QRZDatabase version=""1.34"">" & shown.ToString(SaveOptions.DisableFormatting) & "<Session><Key>" & s & "</Key></Session></QRZDatabase>"
    End Function

    Private Function Reply(session As String) As String
        Return "<?xml version=""1.0"" ?><QRZDatabase version=""1.34""><Session>" & session & "<GMTime>" & Date.UtcNow.ToString("ddd MMM dd HH:mm:ss yyyy") & "</GMTime></Session></QRZDatabase>"
    End Function
End Module
