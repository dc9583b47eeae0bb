' Stand-in for the outside mail servers that the program sends through (smtpout.secureserver.net port 587
' and smtp.gmail.com port 465; System.Net.Mail reaches both with STARTTLS): an SMTP server on 127.0.0.1
' that accepts any credentials and stores each message it receives as one .eml file.
' Usage: SmtpServer.exe [mail-folder] [certificate.pfx] [port ...]
'   mail-folder      default: $SMTP_MAIL_DIR, else ./mail-out
'   certificate.pfx  default: $SMTP_CERT_PFX, else ./cert/smtp-stub.pfx (password: $SMTP_CERT_PASSWORD, else none)
'   ports            default: 587 465
' It runs until it is killed.
Namespace SmtpServerStub

    Module Program
        Friend Const MaxMessage As Integer = 30 * 1024 * 1024
        Friend Const MaxLine As Integer = 64 * 1024
        Private Const MaxClients As Integer = 50
        Friend MailFolder As String
        Friend Certificate As X509Certificate2
        Private counter As Integer
        Private clients As Integer

        Function Main(args As String()) As Integer
            MailFolder = Path.GetFullPath(Arg(args, 0, "SMTP_MAIL_DIR", "mail-out"))
            Dim pfx = Path.GetFullPath(Arg(args, 1, "SMTP_CERT_PFX", Path.Combine("cert", "smtp-stub.pfx")))
            Dim ports As New List(Of Integer)
            For i = 2 To args.Length - 1
                ports.Add(CInt(args(i)))
            Next
            If ports.Count = 0 Then ports.AddRange({587, 465})
            Try
                Directory.CreateDirectory(MailFolder)
                Certificate = New X509Certificate2(pfx, If(Environment.GetEnvironmentVariable("SMTP_CERT_PASSWORD"), ""))
                If Not Certificate.HasPrivateKey Then Throw New InvalidDataException(pfx & " holds no private key")
                For Each port In ports
                    Listen(port)
                Next
            Catch ex As Exception
                Console.Error.WriteLine("SmtpServer: " & ex.Message)
                Return 1
            End Try
            Log("certificate " & Certificate.Subject & " from " & pfx & "; mail goes to " & MailFolder)
            Thread.Sleep(Timeout.Infinite)
            Return 0
        End Function

        Private Function Arg(args As String(), index As Integer, envName As String, fallback As String) As String
            If args.Length > index AndAlso args(index) <> "" Then Return args(index)
            Dim env = Environment.GetEnvironmentVariable(envName)
            Return If(String.IsNullOrEmpty(env), fallback, env)
        End Function

        Private Sub Listen(port As Integer)
            ' Each port here greets in plain text and offers STARTTLS, port 465 included. Public
            ' servers on 465 instead expect TLS from the first byte.
            Dim listener As New TcpListener(IPAddress.Loopback, port)
            listener.Start()
            Log("listening on 127.0.0.1:" & port)
            Dim t As New Thread(Sub() AcceptLoop(listener, port)) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub AcceptLoop(listener As TcpListener, port As Integer)
            Do
                Try
                    Dim client = listener.AcceptTcpClient()
                    If Interlocked.Increment(clients) > MaxClients Then
                        Dim bye = Encoding.ASCII.GetBytes("421 4.3.2 Too many connections, try later" & vbCrLf)
                        client.GetStream().Write(bye, 0, bye.Length)
                        client.Close()
                        Interlocked.Decrement(clients)
                        Continue Do
                    End If
                    Dim session As New Session(client, port)
                    Dim t As New Thread(Sub()
                                            Try
                                                session.Run()
                                            Finally
                                                Interlocked.Decrement(clients)
                                            End Try
                                        End Sub) With {.IsBackground = True}
                    t.Start()
                Catch ex As Exception
                    Log("port " & port & ": " & ex.Message)
                End Try
            Loop
        End Sub

        Friend Sub Log(text As String)
            Console.WriteLine(DateTime.Now.ToString("HH:mm:ss ") & text)
        End Sub

        ' Writes one message as <timestamp>-<counter>.eml (first as .part, so that a reader never sees half a file).
        Friend Function Store(head As String, data As Byte()) As String
            Dim name As String
            Do
                name = DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Interlocked.Increment(counter).ToString("D4") & ".eml"
            Loop While File.Exists(Path.Combine(MailFolder, name))
            Dim part = Path.Combine(MailFolder, name & ".part")
            Using f As New FileStream(part, FileMode.CreateNew)
                Dim h = Encoding.UTF8.GetBytes(head)
                f.Write(h, 0, h.Length)
                f.Write(data, 0, data.Length)
            End Using
            File.Move(part, Path.Combine(MailFolder, name))
            Return name
        End Function
    End Module

    ' One client connection: reads commands line by line and answers them.
    Class Session
        Private ReadOnly client As TcpClient
        Private ReadOnly port As Integer
        Private ReadOnly peer As String
        Private stream As Stream
        Private tlsProtocol As String
        Private authUser As String
        Private inTransaction As Boolean
        Private mailFrom As String
        Private ReadOnly rcpts As New List(Of String)
        Private ReadOnly buf(8191) As Byte
        Private bufPos, bufLen As Integer

        Sub New(client As TcpClient, port As Integer)
            Me.client = client
            Me.port = port
            peer = client.Client.RemoteEndPoint.ToString() & "->" & port
        End Sub

        Sub Run()
            Try
                client.ReceiveTimeout = 300000
                client.SendTimeout = 300000
                stream = client.GetStream()
                Log(peer & " connected")
                Reply("220 localhost ESMTP mail server stand-in ready")
                Do
                    Dim line = ReadLine()
                    If line Is Nothing OrElse Not Handle(line) Then Exit Do
                Loop
            Catch ex As Exception
                Log(peer & " " & ex.GetType().Name & ": " & ex.Message)
            Finally
                client.Close()
                Log(peer & " closed")
            End Try
        End Sub

        Private Function Handle(line As String) As Boolean
            Dim sp = line.IndexOf(" "c)
            Dim verb = If(sp < 0, line, line.Substring(0, sp)).ToUpperInvariant()
            Dim rest = If(sp < 0, "", line.Substring(sp + 1).Trim())
            Select Case verb
                Case "EHLO"
                    If rest = "" Then Reply("501 5.5.4 EHLO needs a domain") : Return True
                    ResetTransaction()
                    Dim lines As New List(Of String) From {"250-localhost greets " & rest, "250-SIZE " & MaxMessage, "250-8BITMIME"}
                    If tlsProtocol Is Nothing Then lines.Add("250-STARTTLS")
                    lines.Add("250-AUTH LOGIN PLAIN")
                    lines.Add("250 HELP")
                    Reply(lines.ToArray())
                Case "HELO"
                    If rest = "" Then Reply("501 5.5.4 HELO needs a domain") : Return True
                    ResetTransaction()
                    Reply("250 localhost")
                Case "STARTTLS"
                    If tlsProtocol IsNot Nothing Then Reply("503 5.5.1 TLS already active") : Return True
                    If rest <> "" Then Reply("501 5.5.4 No parameters allowed") : Return True
                    Reply("220 2.0.0 Ready to start TLS")
                    Dim ssl As New SslStream(stream, False)
                    ssl.AuthenticateAsServer(Certificate, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                    stream = ssl
                    bufPos = 0 : bufLen = 0
                    tlsProtocol = ssl.SslProtocol.ToString()
                    authUser = Nothing
                    ResetTransaction()
                    Log(peer & " TLS " & tlsProtocol)
                Case "AUTH"
                    Auth(rest)
                Case "MAIL"
                    ' Unlike public submission servers, which answer MAIL with a 530 until the
                    ' client has used STARTTLS and authenticated, this stub takes MAIL on a plain
                    ' connection with no AUTH at all.
                    If Not rest.StartsWith("FROM:", StringComparison.OrdinalIgnoreCase) Then Reply("501 5.5.4 Syntax: MAIL FROM:<address>") : Return True
                    If inTransaction Then Reply("503 5.5.1 Sender already given") : Return True
                    mailFrom = Address(rest.Substring(5))
                    inTransaction = True
                    Reply("250 2.1.0 Sender <" & mailFrom & "> OK")
                Case "RCPT"
                    If Not rest.StartsWith("TO:", StringComparison.OrdinalIgnoreCase) Then Reply("501 5.5.4 Syntax: RCPT TO:<address>") : Return True
                    If Not inTransaction Then Reply("503 5.5.1 Need MAIL before RCPT") : Return True
                    ' This stub takes any non-empty recipient and only stores the message; a real
                    ' server checks and routes recipients and delivers the message onward.
                    Dim rcpt = Address(rest.Substring(3))
                    If rcpt = "" Then Reply("501 5.1.3 Empty recipient") : Return True
                    If rcpts.Count >= 1000 Then Reply("452 4.5.3 Too many recipients") : Return True
                    rcpts.Add(rcpt)
                    Reply("250 2.1.5 Recipient <" & rcpt & "> OK")
                Case "DATA"
                    If rest <> "" Then Reply("501 5.5.4 No parameters allowed") : Return True
                    If rcpts.Count = 0 Then Reply("503 5.5.1 Need RCPT before DATA") : Return True
                    Return Data()
                Case "RSET"
                    ResetTransaction()
                    Reply("250 2.0.0 OK")
                Case "NOOP"
                    Reply("250 2.0.0 OK")
                Case "VRFY"
                    Reply("252 2.5.2 Cannot verify, but will accept the message")
                Case "HELP"
                    Reply("214 2.0.0 EHLO HELO STARTTLS AUTH MAIL RCPT DATA RSET NOOP VRFY QUIT")
                Case "QUIT"
                    Reply("221 2.0.0 Bye")
                    Return False
                Case Else
                    Reply("500 5.5.2 Command not recognized")
            End Select
            Return True
        End Function

        ' AUTH LOGIN and AUTH PLAIN, with or without an initial response. Any password is taken.
        Private Sub Auth(rest As String)
            If authUser IsNot Nothing Then Reply("503 5.5.1 Already authenticated") : Return
            If inTransaction Then Reply("503 5.5.1 AUTH not allowed during a mail transaction") : Return
            Dim parts = rest.Split({" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
            Dim mech = If(parts.Length > 0, parts(0).ToUpperInvariant(), "")
            Dim initial = If(parts.Length > 1, parts(1).Trim(), Nothing)
            Try
                Dim user As String
                Select Case mech
                    Case "LOGIN"
                        user = If(initial IsNot Nothing AndAlso initial <> "=", FromBase64(initial), Challenge("VXNlcm5hbWU6"))
                        If user Is Nothing Then Return
                        If Challenge("UGFzc3dvcmQ6") Is Nothing Then Return
                    Case "PLAIN"
                        Dim answer = If(initial IsNot Nothing, FromBase64(initial), Challenge(""))
                        If answer Is Nothing Then Return
                        Dim fields = answer.Split(ChrW(0))
                        If fields.Length <> 3 OrElse fields(1) = "" Then Reply("501 5.5.2 Malformed PLAIN response") : Return
                        user = fields(1)
                    Case Else
                        Reply("504 5.5.4 Unrecognized authentication type") : Return
                End Select
                ' The user name is kept only for the X-Auth-User header and the log. A real server
                ' would reject unknown users and wrong passwords with a 535 reply.
                authUser = user
                Log(peer & " AUTH " & mech & " user " & Clean(user))
                Reply("235 2.7.0 Authentication successful")
            Catch ex As FormatException
                Reply("501 5.5.2 Cannot decode base64")
            End Try
        End Sub

        ' Sends a 334 challenge and returns the decoded answer, or Nothing (after replying) when the client cancels with "*".
        Private Function Challenge(prompt As String) As String
            Reply(("334 " & prompt).TrimEnd())
            Dim answer = ReadLine()
            If answer Is Nothing Then Throw New IOException("connection closed during AUTH")
            If answer.Trim() = "*" Then Reply("501 5.7.0 Authentication cancelled") : Return Nothing
            Return FromBase64(answer.Trim())
        End Function

        Private Function FromBase64(text As String) As String
            Return Encoding.UTF8.GetString(Convert.FromBase64String(text))
        End Function

        ' Reads the message up to the line ".", undoing the dot-stuffing, and stores it.
        Private Function Data() As Boolean
            Reply("354 Start mail input; end with <CRLF>.<CRLF>")
            Dim message As New MemoryStream()
            Dim tooBig = False
            Do
                Dim line = ReadLineBytes()
                If line Is Nothing Then Return False
                If line.Length = 1 AndAlso line(0) = AscW("."c) Then Exit Do
                Dim start = If(line.Length > 0 AndAlso line(0) = AscW("."c), 1, 0)
                If message.Length + line.Length + 2 > MaxMessage Then tooBig = True
                If Not tooBig Then
                    message.Write(line, start, line.Length - start)
                    message.WriteByte(13)
                    message.WriteByte(10)
                End If
            Loop
            If tooBig Then
                Reply("552 5.3.4 Message too big")
            Else
                Dim head As New StringBuilder()
                head.Append("X-Envelope-From: <" & Clean(mailFrom) & ">" & vbCrLf)
                head.Append("X-Envelope-To: " & String.Join(", ", rcpts.Select(Function(r) "<" & Clean(r) & ">")) & vbCrLf)
                head.Append("X-Auth-User: " & If(authUser Is Nothing, "(none)", Clean(authUser)) & vbCrLf)
                head.Append("X-Received-By: 127.0.0.1:" & port & If(tlsProtocol Is Nothing, " without TLS", " with " & tlsProtocol) & vbCrLf)
                Dim name = Store(head.ToString(), message.ToArray())
                Log(peer & " stored " & name & " from <" & Clean(mailFrom) & "> to " & String.Join(", ", rcpts.Select(AddressOf Clean)))
                Reply("250 2.0.0 OK queued as " & name)
            End If
            ResetTransaction()
            Return True
        End Function

        Private Sub ResetTransaction()
            inTransaction = False
            mailFrom = Nothing
            rcpts.Clear()
        End Sub

        ' The address inside <...> of a MAIL FROM or RCPT TO argument (parameters after it are ignored).
        Private Shared Function Address(text As String) As String
            text = text.Trim()
            If text.StartsWith("<") Then
                Dim close = text.IndexOf(">"c)
                Return If(close < 0, text.Substring(1), text.Substring(1, close - 1)).Trim()
            End If
            Dim sp = text.IndexOf(" "c)
            Return If(sp < 0, text, text.Substring(0, sp))
        End Function

        ' Keeps control characters out of the header lines and the log.
        Private Shared Function Clean(text As String) As String
            Return New String(text.Select(Function(c) If(Char.IsControl(c), "?"c, c)).ToArray())
        End Function

        Private Sub Reply(ParamArray lines As String())
            Dim bytes = Encoding.ASCII.GetBytes(String.Join(vbCrLf, lines) & vbCrLf)
            stream.Write(bytes, 0, bytes.Length)
            stream.Flush()
        End Sub

        Private Function ReadLine() As String
            Dim bytes = ReadLineBytes()
            Return If(bytes Is Nothing, Nothing, Encoding.UTF8.GetString(bytes))
        End Function

        ' One line without its CR LF, or Nothing at the end of the connection.
        Private Function ReadLineBytes() As Byte()
            Dim line As New MemoryStream()
            Do
                If bufPos = bufLen Then
                    bufPos = 0
                    bufLen = stream.Read(buf, 0, buf.Length)
                    If bufLen <= 0 Then bufLen = 0 : Return Nothing
                End If
                Dim b = buf(bufPos)
                bufPos += 1
                If b = 10 Then Exit Do
                If line.Length >= MaxLine Then Reply("500 5.5.6 Line too long") : Throw New IOException("line too long")
                line.WriteByte(b)
            Loop
            Dim result = line.ToArray()
            If result.Length > 0 AndAlso result(result.Length - 1) = 13 Then Array.Resize(result, result.Length - 1)
            Return result
        End Function
    End Class

End Namespace
