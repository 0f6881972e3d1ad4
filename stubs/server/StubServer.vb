' Stub server standing in for the mail relay (http://mailrelay.example/amses/, /amses2/, /amses3/
' postmail.php) and the licence server (www.license-server.example), which can't be had here.
' The program reaches it as its HTTP proxy (http_proxy=http://localhost:PORT), so the code's host
' names stay as they are. Every message the relay accepts is written as a file into the outbox.
' Usage: mono StubServer.exe [port] [outbox folder]      (defaults: 8118, outbox)
Module StubServer

    ReadOnly Regions As New Dictionary(Of String, String) From {
        {"/amses/postmail.php", "US West"}, {"/amses2/postmail.php", "US East"}, {"/amses3/postmail.php", "Europe"}}

    Sub Main(ByVal args As String())
        Dim port As String = If(args.Length > 0, args(0), "8118")
        Dim outbox As String = Path.GetFullPath(If(args.Length > 1, args(1), "outbox"))
        Directory.CreateDirectory(outbox)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("stub server on port " & port & ", outbox " & outbox)
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Dim reply As String
                If context.Request.Url.Host = "mailrelay.example" AndAlso Regions.ContainsKey(context.Request.Url.AbsolutePath) Then
                    Dim form = HttpUtility.ParseQueryString(New StreamReader(context.Request.InputStream).ReadToEnd())
                    reply = Relay(form, Regions(context.Request.Url.AbsolutePath), outbox)
                Else
                    context.Response.StatusCode = 403
                    reply = "refused"
                End If
                Dim body As Byte() = Encoding.UTF8.GetBytes(reply)
                context.Response.OutputStream.Write(body, 0, body.Length)
                context.Response.Close()
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' VerifiedEmailAddresses mails a verification to frommail; SendEmail mails title and content
    ''' to tomail. A request that lacks keyid, key or an address gets an error with no RequestId.
    ''' </summary>
    Function Relay(ByVal form As Specialized.NameValueCollection, ByVal region As String, ByVal outbox As String) As String
        Dim keyid As String = Decode(form("keyid"))
        Dim key As String = Decode(form("key"))
        Dim from As String = form("frommail")
        Dim tomail As String = from
        Dim text As String = "Please verify the sender address " & from
        If form("action") = "SendEmail" Then
            tomail = form("tomail")
            text = form("title") & vbLf & vbLf & form("content")
        ElseIf form("action") <> "VerifiedEmailAddresses" Then
            Return "<ErrorResponse><Error><Code>InvalidAction</Code></Error></ErrorResponse>"
        End If
        If keyid = "" Or key = "" Or from = "" Or tomail = "" Then
            Return "<ErrorResponse><Error><Code>MissingParameter</Code></Error></ErrorResponse>"
        End If
        Dim messageId As String = Guid.NewGuid().ToString()
        File.WriteAllText(Path.Combine(outbox, messageId & ".txt"), "Region: " & region & vbLf & "KeyId: " & keyid & vbLf & "From: " & from & vbLf & "To: " & tomail & vbLf & "Subject: " & text, Encoding.UTF8)
        Return "<" & form("action") & "Response><MessageId>" & messageId & "</MessageId><RequestId>" & Guid.NewGuid().ToString() & "</RequestId></" & form("action") & "Response>"
    End Function

    ''' <summary>
    ''' keyid and key come Base64 encoded and not URL encoded, so a "+" of theirs arrives as a space.
    ''' </summary>
    Function Decode(ByVal value As String) As String
        Try
            Return Encoding.Default.GetString(Convert.FromBase64String(Replace(value, " ", "+")))
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
