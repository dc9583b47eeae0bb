' Stand-in for the EASendMail mail library (not served by any registry here): only the members
' that the program calls. It sends for real by handing the message on to System.Net.Mail.
Namespace EASendMail

    Public Enum SmtpConnectType
        ConnectSSLAuto
    End Enum

    Public Enum MailPriority
        High
    End Enum

    Public Class SmtpMail
        Public Property From As String
        Public Property [To] As String
        Public Property Subject As String
        Public Property TextBody As String
        Public Property Priority As MailPriority

        ' The library's licence code; this stand-in keeps nothing from it and checks nothing.
        Public Sub New(licenseCode As String)
        End Sub
    End Class

    Public Class SmtpServer
        Public Property Server As String
        Public Property Port As Integer = 25
        Public Property User As String
        Public Property Password As String
        Public Property ConnectType As SmtpConnectType

        Public Sub New(server As String)
            Me.Server = server
        End Sub
    End Class

    Public Class SmtpClient
        Public Sub SendMail(server As SmtpServer, mail As SmtpMail)
            Using message As New System.Net.Mail.MailMessage(mail.From, mail.To, mail.Subject, mail.TextBody)
                If mail.Priority = MailPriority.High Then message.Priority = System.Net.Mail.MailPriority.High
                Using client As New System.Net.Mail.SmtpClient(server.Server, server.Port)
                    client.EnableSsl = (server.ConnectType = SmtpConnectType.ConnectSSLAuto)
                    client.Credentials = New System.Net.NetworkCredential(server.User, server.Password)
                    client.Send(message)
                End Using
            End Using
        End Sub
    End Class

End Namespace
