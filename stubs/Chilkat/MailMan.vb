' Stand-in for Chilkat's MailMan: hands the mail on to System.Net.Mail.SmtpClient. Not the
' vendor's code.
Imports System.Net.Mail

''' <summary>One e-mail: sender, recipients, subject and body.</summary>
Public Class Email
    Friend ReadOnly Message As New MailMessage

    Public Property From As String

    Public Property Subject As String
        Get
            Return Message.Subject
        End Get
        Set(value As String)
            Message.Subject = value
        End Set
    End Property

    Public Property Body As String
        Get
            Return Message.Body
        End Get
        Set(value As String)
            Message.Body = value
        End Set
    End Property

    Public Function AddTo(name As String, address As String) As Boolean
        Message.To.Add(New MailAddress(address, name))
        Return True
    End Function
End Class

''' <summary>Sends e-mails through the SMTP server it is given.</summary>
Public Class MailMan
    Public Property SmtpHost As String
    Public Property SmtpPort As Integer = 25
    Public Property SmtpUsername As String
    Public Property SmtpPassword As String
    Public Property LastErrorText As String = ""

    Public Function SendEmail(email As Email) As Boolean
        Try
            email.Message.From = New MailAddress(email.From)
            Using client As New SmtpClient(SmtpHost, SmtpPort)
                If Not String.IsNullOrEmpty(SmtpUsername) Then client.Credentials = New Net.NetworkCredential(SmtpUsername, SmtpPassword)
                client.Send(email.Message)
            End Using
            LastErrorText = ""
            Return True
        Catch ex As Exception
            LastErrorText = ex.ToString()
            Return False
        End Try
    End Function
End Class
