' Stand-in for MailBee.NET SMTP (MailBee, MailBee.SmtpMail): Smtp and SmtpServer as LogiMail uses
' them, handing on to System.Net.Mail. Send throws with the server's message when sending fails.
Imports System.Net
Imports System.Net.Mail

Namespace MailBee

    Public Class [Global]
        ''' <summary>
        ''' The key is only stored and nothing here reads it, whereas MailBee itself will not run
        ''' without a valid license key.
        ''' </summary>
        Public Shared LicenseKey As String
    End Class

    Public Enum AuthenticationOptions
        [Default]
    End Enum

    Public Enum AuthenticationMethods
        None
        All
    End Enum

End Namespace

Namespace MailBee.SmtpMail

    Public Class SmtpServer
        Public Name As String
        Public Port As Integer = 25
        Public AuthOptions As AuthenticationOptions
        Public AuthMethods As AuthenticationMethods
        Public AccountName As String
        Public Password As String

        Public Sub New(Optional name As String = "")
            Me.Name = name
        End Sub
    End Class

    Public Class EmailAddress
        Public Email As String = ""
        Public DisplayName As String = ""

        ''' <summary>
        ''' The whole string becomes Email and DisplayName is left as it was, whereas MailBee parses
        ''' a display name and an address out of the string.
        ''' </summary>
        Public WriteOnly Property AsString As String
            Set(value As String)
                Email = value
            End Set
        End Property
    End Class

    Public Class MailMessage
        Public Subject As String = ""
        Public Attachments As New List(Of String)
    End Class

    Public Class Smtp
        Implements IDisposable

        Public [To] As New List(Of String)
        Public Cc As New List(Of String)
        Public Bcc As New List(Of String)
        Public From As New EmailAddress
        Public Message As New MailMessage
        Public BodyPlainText As String = ""
        Public SmtpServers As New List(Of SmtpServer)
        Public MaxThreadCount As Integer

        Public Property Subject As String
            Get
                Return Message.Subject
            End Get
            Set(value As String)
                Message.Subject = value
            End Set
        End Property

        Public Function Send() As Boolean
            Dim server = SmtpServers(0)
            Using mail As New Global.System.Net.Mail.MailMessage(), client As New SmtpClient(server.Name, server.Port)
                mail.From = New MailAddress(From.Email.Trim, From.DisplayName)
                Vul(mail.To, [To])
                Vul(mail.CC, Cc)
                Vul(mail.Bcc, Bcc)
                mail.Subject = Message.Subject
                mail.Body = BodyPlainText
                For Each bestand In Message.Attachments
                    mail.Attachments.Add(New Attachment(bestand))
                Next
                If server.AuthMethods <> AuthenticationMethods.None Then
                    client.Credentials = New NetworkCredential(server.AccountName, server.Password)
                End If
                client.Send(mail)
            End Using
            Return True
        End Function

        Private Shared Sub Vul(doel As MailAddressCollection, adressen As List(Of String))
            For Each adres In adressen
                If adres.Trim <> "" Then doel.Add(adres.Trim)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
