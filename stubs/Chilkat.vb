' Stand-in for the Chilkat mail component (Chilkat.MailMan and Chilkat.Email), which can't be had
' here: only the members the program calls. UnlockComponent always refuses, as a trial unlock
' must; SendEmail hands on to System.Net.Mail.SmtpClient.
Namespace Chilkat

    Public Class Email
        Public Subject As String
        Public Body As String
        Public From As String
        Friend ReadOnly Recipients As New List(Of MailAddress)

        Public Sub AddTo(ByVal friendlyName As String, ByVal emailAddress As String)
            Recipients.Add(New MailAddress(emailAddress, friendlyName))
        End Sub
    End Class

    Public Class MailMan
        Public SmtpHost As String
        Public SmtpPort As Integer = 25
        Public StartTLS As Boolean
        Public SmtpUsername As String
        Public SmtpPassword As String
        Public LastErrorText As String = ""

        Public Function UnlockComponent(ByVal unlockCode As String) As Boolean
            LastErrorText = "UnlockComponent: the unlock code is not valid, the component stays locked."
            Return False
        End Function

        Public Function SendEmail(ByVal email As Email) As Boolean
            Try
                Using message As New MailMessage() With {.From = New MailAddress(email.From), .Subject = email.Subject, .Body = email.Body},
                      client As New SmtpClient(SmtpHost, SmtpPort)
                    For Each recipient In email.Recipients
                        message.To.Add(recipient)
                    Next
                    client.EnableSsl = StartTLS
                    client.Credentials = New NetworkCredential(SmtpUsername, SmtpPassword)
                    client.Send(message)
                End Using
                Return True
            Catch ex As Exception
                LastErrorText = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
