' Stand-in for Outlook's interop (Microsoft.Office.Interop.Outlook) as LogiMail uses it. The host
' program can't be had here: MailItem.Send writes the mail as an .eml file in <program folder>/Outlook/.
Imports System.Net.Mail

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderDrafts = 16
    End Enum

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlBodyFormat
        olFormatHTML = 2
    End Enum

    Public Class Application
        Public ReadOnly Session As New _NameSpace

        Public Function CreateItem(itemType As OlItemType) As MailItem
            Return New MailItem
        End Function
    End Class

    Public Class _NameSpace
        Public Function GetDefaultFolder(folderType As OlDefaultFolders) As MAPIFolder
            Return New MAPIFolder
        End Function
    End Class

    Public Class MAPIFolder
    End Class

    Public Class Recipients
        Inherits List(Of String)
    End Class

    Public Class Attachments
        Inherits List(Of String)

        ''' <summary>
        ''' Only source is kept and type, position and displayName are ignored, whereas Outlook uses
        ''' displayName as the name the attachment shows.
        ''' </summary>
        Public Overloads Sub Add(source As Object, Optional type As Object = Nothing, Optional position As Object = Nothing, Optional displayName As Object = Nothing)
            MyBase.Add(source.ToString)
        End Sub
    End Class

    Public Class MailItem
        Public ReadOnly Recipients As New Recipients
        Public ReadOnly Attachments As New Attachments
        Public CC As String = ""
        Public BCC As String = ""
        Public Subject As String = ""
        Public Body As String = ""
        Public BodyFormat As OlBodyFormat

        Public Sub Send()
            Dim map = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outlook")
            IO.Directory.CreateDirectory(map)
            Using mail As New MailMessage(), client As New SmtpClient()
                mail.From = New MailAddress(Environment.UserName & "@localhost")
                Vul(mail.To, String.Join(";", Recipients))
                Vul(mail.CC, CC)
                Vul(mail.Bcc, BCC)
                mail.Subject = Subject
                ' BodyFormat is never read, so a body marked olFormatHTML goes out as plain text,
                ' unlike in Outlook.
                mail.Body = Body
                For Each bestand In Attachments
                    mail.Attachments.Add(New Attachment(bestand))
                Next
                client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                client.PickupDirectoryLocation = map
                client.Send(mail)
            End Using
        End Sub

        Private Shared Sub Vul(doel As MailAddressCollection, adressen As String)
            For Each adres In adressen.Split(";"c, ","c)
                If adres.Trim <> "" Then doel.Add(adres.Trim)
            Next
        End Sub
    End Class

End Namespace
