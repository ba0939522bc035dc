Imports System.Net  'hier moeten de using van en   Imports System.Net.Mail  NIET in stoppen staan, gaat fout!
''' <summary>
''' Holds the outgoing mail server settings. They are loaded from and saved to mail.fix under Pad as
''' one value per line, in a fixed order: server, user name, password, sender with optional display
''' name, bcc, port index, a three-character flag string, extra security.
''' </summary>
Public Class objMailInstellingen
    Public smtpServer, smtpGebruikersNaam, smtpWachtWoord, afzender, afzenderDisplayName, bcc As String
    Public poortIndex As String
    Public authenticatie As Boolean
    Public tlsStart As Boolean
    Public extraBeveiliging As String
    ''' <summary>
    ''' Leaves all fields unchanged when the file is absent. If the file has fewer lines, ReadLine
    ''' returns Nothing and the Replace call throws, except for a missing last line, which reads as
    ''' an empty extra security value. The fields read so far stay set, and the rest keep their old values.
    ''' </summary>
    Public Sub ReadFile()
        Try
            Dim fileName As String = Pad & "mail.fix" ' PM21A
            If Not IO.File.Exists(fileName) Then Exit Sub  ' PM21A
            Using sr As New IO.StreamReader(fileName) ' PM21A
                smtpServer = sr.ReadLine.Replace(Chr(34), "") '<<< FIXED SMTP

                smtpGebruikersNaam = sr.ReadLine.Replace(Chr(34), "") '<<< FIXED SMTP
                smtpWachtWoord = sr.ReadLine.Replace(Chr(34), "") '<<< FIXED SMTP

                Dim line As String = sr.ReadLine.Replace(Chr(34), "") '<<< FIXED SMTP gebruikersnaam/displaynaam, Ze mogen niet leeg zijn mag niet!!!!!
                ' Without a ";" the display name is not assigned, so it keeps any earlier value.
                Dim sa As String() = line.Split(";"c)
                afzender = sa(0)
                If sa.Count > 1 Then
                    afzenderDisplayName = sa(1)
                End If

                bcc = sr.ReadLine.Replace(Chr(34), "") '<<< FIXED SMTP
                poortIndex = sr.ReadLine.Replace(Chr(34), "")
                Dim eneNulDrie As String = sr.ReadLine.Replace(Chr(34), "")
                ' Only the second and third characters count: the second sets tlsStart and the
                ' third sets authenticatie, matching what WriteFile writes. An empty line, or one
                ' of any other length, turns both on. Example: "010" takes TLS from "1" and
                ' authentication from "0".
                If eneNulDrie <> Nothing Then
                    If eneNulDrie.Length = 3 Then
                        tlsStart = ConvertToBoolean(eneNulDrie.Substring(1, 1))    'intPos = 2
                        authenticatie = ConvertToBoolean(eneNulDrie.Substring(2, 1))        'intPos = 3
                    Else
                        tlsStart = True
                        authenticatie = True
                    End If
                Else
                    tlsStart = True
                    authenticatie = True
                End If

                extraBeveiliging = If(sr.ReadLine, "").Replace(Chr(34), "") '<<< FIXED SMTP
            End Using                                               ' PM21A
        Catch ex As Exception
            ErModule = "DataClasses - Mail - ReadFile"
            ErPres()
        End Try
    End Sub
    Public Sub WriteFile()
        Try
            Dim fileName As String = Pad & "mail.fix"
            Dim line As String = smtpServer & Environment.NewLine &
                     smtpGebruikersNaam & Environment.NewLine &
                      smtpWachtWoord & Environment.NewLine &
                      afzender & ";" & afzenderDisplayName & Environment.NewLine &
                      bcc & Environment.NewLine &
                      poortIndex & Environment.NewLine &
                      "0" & If(tlsStart, "1", "0") & If(authenticatie, "1", "0") & Environment.NewLine &
                      extraBeveiliging

            Using sw As New IO.StreamWriter(fileName)
                sw.Write(line)
            End Using

        Catch ex As Exception
            ErModule = "DataClasses - Mail - WriteFile"
            ErPres()
        End Try
    End Sub
End Class
