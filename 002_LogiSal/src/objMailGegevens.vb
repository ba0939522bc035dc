Imports System.Windows.Forms
''' <summary>
''' One object is one mail to send. Series options use the name, attachment, employer number and
''' payment fields, while EnkeleMail uses subject, body and listAttachments. ReadFile, WriteFile and
''' DeleteFiles work on a list that is passed in, not on the instance itself. CheckBijlages alone
''' works on the instance's own attachments.
''' </summary>
Public Class objMailGegevens
    ''' <summary>
    ''' The option value selects both the file name and the record layout in ReadFile, WriteFile and
    ''' DeleteFiles, so all three must treat each option alike.
    ''' </summary>
    Public Enum eOptie
        'Slip en KostPrijs NIET WIJZIGEN: Wordt geschreven als enc
        SeriePrintenSlips = 0
        SeriePrintenKostPrijs = 1
        SerieLoonAangiftes = 2
        SerieJaarOpgaves = 3
        EnkeleMail = 4
        Onbekend = EnkeleMail
        Algemeen = EnkeleMail
        MailMetAttachment = EnkeleMail
        StuurUitMetAttachement = EnkeleMail
        ControlAndQuit = EnkeleMail
        PrintEmailAttachmentWait = EnkeleMail
        VoorGebruiker = EnkeleMail
        SendFromApplication = EnkeleMail
        alleenMail = EnkeleMail
        teMail = EnkeleMail
        File = EnkeleMail
        Mailen = EnkeleMail
        Overig = EnkeleMail
        SerieLa = SerieLoonAangiftes
        alsBuffer = SerieLoonAangiftes
        SerieJo = SerieJaarOpgaves
    End Enum

    Private _werkNemerNaam As String
    Private _email As String
    Private _attachment As String
    Private _werkGeverNummer As String
    ''' <summary>
    ''' Kept as an integer because the series files store it as the first field. ReadFile assigns
    ''' the raw text to it, so a non-numeric value throws and the whole read fails.
    ''' </summary>
    Private _mailVerzonden As Int32
    Private _naamTijdvak As String
    Private _ontvangstBetalingUiterlijk As String
    Private _betaalKenmerk As String
    Private _bedrag As String
    ''' <summary>
    ''' Only filled and written for the EnkeleMail option.
    ''' </summary>
    Private _bodyTekst, _onderwerp As String
    ''' <summary>
    ''' For EnkeleMail this holds every line after the third line of the mail file. The series
    ''' options use the single Attachment field instead. CheckBijlages prunes this list in place.
    ''' </summary>
    Public listAttachments As New List(Of String)

    Public Property WerkNemerNaam As String
        Get
            Return _werkNemerNaam
        End Get
        Set(value As String)
            _werkNemerNaam = value
        End Set
    End Property
    Public Property Email As String
        Get
            Return _email
        End Get
        Set(value As String)
            _email = value
        End Set
    End Property
    Public Property Attachment As String
        Get
            Return _attachment
        End Get
        Set(value As String)
            _attachment = value
        End Set
    End Property
    Public Property WerkgeverNummer As String
        Get
            Return _werkGeverNummer
        End Get
        Set(value As String)
            _werkGeverNummer = value
        End Set
    End Property
    ''' <summary>
    ''' Any nonzero stored value reads as True. The setter normalises the value to 1 or 0, which is
    ''' the form WriteFile puts in the first field.
    ''' </summary>
    Public Property MailVerzonden As Boolean
        Get
            If _mailVerzonden = 0 Then Return False
            Return True
        End Get
        Set(value As Boolean)
            If value = True Then _mailVerzonden = 1 Else _mailVerzonden = 0
        End Set
    End Property
    ''' <summary>
    ''' Reports the same flag as MailVerzonden, but as the Dutch text "Ja" or "Nee" for display.
    ''' </summary>
    Public ReadOnly Property MailVerzondenAsJaNee As String
        Get
            If _mailVerzonden = 0 Then Return "Nee"
            Return "Ja"
        End Get
    End Property
    Public Property NaamTijdvak As String
        Get
            Return _naamTijdvak
        End Get
        Set(value As String)
            _naamTijdvak = value
        End Set
    End Property
    Public Property OntvangstBetalingUiterlijk As String
        Get
            Return _ontvangstBetalingUiterlijk
        End Get
        Set(value As String)
            _ontvangstBetalingUiterlijk = value
        End Set
    End Property
    Public Property BetaalKenmerk As String
        Get
            Return _betaalKenmerk
        End Get
        Set(value As String)
            _betaalKenmerk = value
        End Set
    End Property
    Public Property Bedrag As String
        Get
            Return _bedrag
        End Get
        Set(value As String)
            _bedrag = value
        End Set
    End Property
    Public Property BodyTekst As String
        Get
            Return _bodyTekst
        End Get
        Set(value As String)
            _bodyTekst = value
        End Set
    End Property
    Public Property Onderwerp As String
        Get
            Return _onderwerp
        End Get
        Set(value As String)
            _onderwerp = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the caller's list rather than returning one, so items already in it are kept and new
    ''' ones are appended. Returns False when the file is missing (after telling the user) or when
    ''' any line can't be parsed. In that case the list may already hold the records read before the
    ''' failing line.
    ''' </summary>
    Public Function ReadFile(ByVal listMailGegevens As List(Of objMailGegevens), ByVal optie As objMailGegevens.eOptie, ByVal userName As String) As Boolean
        Try
            Dim line As String
            Dim ligeFile As String = ""
            ' Each option has its own file, and a non-empty userName is inserted before the
            ' extension so users sharing one Pad don't share a file. VB compares a String with
            ' Nothing as if it were empty, so both Nothing and "" pick the shared name. Pad is
            ' prepended with no separator added.
            Select Case optie
                Case eOptie.SeriePrintenSlips
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailSlipFiles" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailSlipFiles.tmp"
                    End If                                             '<<< Multi user
                Case eOptie.SeriePrintenKostPrijs
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailKostPrijs" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailKostPrijs.tmp"
                    End If                                             '<<< Multi user
                Case eOptie.EnkeleMail
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "emeel" & userName & ".txt" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "emeel.txt"
                    End If                                             '<<< Multi user
                Case eOptie.SerieLoonAangiftes
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailLa" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailLa.tmp"
                    End If                                             '<<< Multi user
                Case eOptie.SerieJaarOpgaves
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailJo" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailJo.tmp"
                    End If                                             '<<< Multi user
            End Select
            ' Only existence is checked here. An empty file passes and yields no records, or for
            ' EnkeleMail one record with no fields set.
            If Not IO.File.Exists(Pad & ligeFile) Then
                MessageBox.Show("Het bestand met de mailgegevens kon niet gevonden worden. Probeer het opnieuw vanuit de module vanwaar u kwam of neem contact op met de helpdesk.", "LogiMail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' The single-mail file is line-oriented: the first line is the address, the second the
            ' subject, the third the body, and every further line an attachment path. The body
            ' must therefore fit on one line, because a second body line would be read as an
            ' attachment.
            If optie = eOptie.EnkeleMail Then
                Using sr As New IO.StreamReader(Pad & ligeFile)
                    Dim mailGegevens As New objMailGegevens
                    Dim cnt As Int32 = 0
                    While sr.EndOfStream = False
                        ' Double quotes are stripped from every line, so they can never reach the
                        ' address, subject, body or a path.
                        line = sr.ReadLine.Replace(Chr(34), "")
                        If cnt = 0 Then
                            mailGegevens.Email = line
                        ElseIf cnt = 1 Then
                            mailGegevens._onderwerp = line
                        ElseIf cnt = 2 Then
                            mailGegevens._bodyTekst = line
                        Else
                            mailGegevens.listAttachments.Add(line)
                        End If
                        cnt += 1
                    End While
                    ' Exactly one object is added, whatever the number of lines.
                    listMailGegevens.Add(mailGegevens)
                End Using
            Else
                Using sr As New IO.StreamReader(Pad & ligeFile)
                    Dim sa() As String, i As Int32

                    ' Series files hold one record per line with ";"-separated fields, and every
                    ' line becomes one object. A blank line splits into a single empty field,
                    ' which throws on conversion or indexing and ends the read with False.
                    While sr.EndOfStream = False
                        Select Case optie
                            ' Layout: sent flag; employee name; attachment path; employer number;
                            ' then one or more address fields. A line with fewer than four fields
                            ' throws on sa(3) and the read fails.
                            Case eOptie.SeriePrintenSlips, eOptie.SeriePrintenKostPrijs
                                sa = sr.ReadLine.Split(";")
                                Dim mailgegevens As New objMailGegevens
                                mailgegevens._mailVerzonden = sa(0)
                                mailgegevens.WerkNemerNaam = sa(1)
                                mailgegevens._attachment = sa(2)
                                mailgegevens._werkGeverNummer = sa(3)
                                ' The address fields are joined back with ";" up to the first
                                ' empty one, undoing the split of a multi-address value written by
                                ' WriteFile. Example: "1;Jansen;s.pdf;123;x;y" gives Email "x;y"
                                ' and MailVerzonden True. If field 4 itself is empty, Email
                                ' becomes "Geen E-mail!". If the line ends after field 3, the loop
                                ' does not run and Email stays Nothing.
                                For i = 4 To sa.GetUpperBound(0)
                                    If sa(i).Length > 0 Then
                                        If i = 4 Then
                                            mailgegevens._email = sa(i)
                                        Else
                                            mailgegevens._email &= ";" & sa(i)
                                        End If
                                    Else
                                        If i = 4 Then
                                            mailgegevens._email = "Geen E-mail!"
                                        End If
                                        Exit For
                                    End If
                                Next
                                listMailGegevens.Add(mailgegevens)
                            ' Layout: sent flag; period name; pay-by date text; employer number;
                            ' payment reference; amount; then addresses from field 6 onwards,
                            ' joined the same way as above. Dates and amounts stay as text and are
                            ' not parsed here.
                            Case eOptie.SerieLoonAangiftes
                                sa = sr.ReadLine.Split(";")
                                Dim mailgegevens As New objMailGegevens
                                mailgegevens._mailVerzonden = sa(0)
                                mailgegevens._naamTijdvak = sa(1)
                                mailgegevens._ontvangstBetalingUiterlijk = sa(2)
                                mailgegevens._werkGeverNummer = sa(3)
                                mailgegevens._betaalKenmerk = sa(4)
                                mailgegevens._bedrag = sa(5)
                                For i = 6 To sa.GetUpperBound(0)
                                    If sa(i).Length > 0 Then
                                        If i = 6 Then
                                            mailgegevens.Email = sa(i)
                                        Else
                                            mailgegevens.Email &= ";" & sa(i)
                                        End If
                                    Else
                                        If i = 6 Then
                                            mailgegevens.Email = "Geen E-mail!"
                                        End If
                                        Exit For
                                    End If
                                Next
                                listMailGegevens.Add(mailgegevens)
                            ' Layout: sent flag; employee name; attachment path; then addresses
                            ' from field 3 onwards, with no employer-number field. The flag goes
                            ' through the Boolean property, so its text is converted by VB's
                            ' string-to-Boolean rules and then stored as 1 or 0.
                            Case eOptie.SerieJaarOpgaves
                                sa = sr.ReadLine.Split(";")
                                Dim mailgegevens As New objMailGegevens
                                mailgegevens.MailVerzonden = sa(0)
                                mailgegevens.WerkNemerNaam = sa(1)
                                mailgegevens.Attachment = sa(2)
                                For i = 3 To sa.GetUpperBound(0)
                                    If sa(i).Length > 0 Then
                                        If i = 3 Then
                                            mailgegevens._email = sa(i)
                                        Else
                                            mailgegevens._email &= ";" & sa(i)
                                        End If
                                    Else
                                        If i = 3 Then
                                            mailgegevens._email = "Geen E-mail!"
                                        End If
                                        Exit For
                                    End If
                                Next
                                listMailGegevens.Add(mailgegevens)
                        End Select
                    End While
                End Using
            End If

            Return True
        Catch ex As Exception
            ErModule = "DataClasses - MailGegevens - ReadFile"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the whole file in memory from the list and overwrites it, so the series file
    ''' afterwards holds exactly the passed records; an empty list leaves an empty file. The field
    ''' order for each option mirrors ReadFile, and the file names are the ones ReadFile opens.
    ''' </summary>
    Public Function WriteFile(ByVal listMailGegevens As List(Of objMailGegevens), ByVal optie As objMailGegevens.eOptie, ByVal userName As String) As Boolean
        Try
            Dim ligeFile As String = ""
            Dim line As String = ""
            Select Case optie
                Case eOptie.EnkeleMail
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "emeel" & userName & ".txt" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "emeel.txt"
                    End If                                             '<<< Multi user
                    ' Writes the address, subject and body each on its own line, then one line per
                    ' attachment, which is the layout ReadFile expects for EnkeleMail. Text
                    ' containing line breaks would shift the later fields when read back.
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        line = mailgegevens.Email & Environment.NewLine &
                                  mailgegevens._onderwerp & Environment.NewLine &
                                   mailgegevens._bodyTekst & Environment.NewLine
                        For Each item As String In mailgegevens.listAttachments
                            line &= item & Environment.NewLine
                        Next
                    Next
                Case eOptie.SeriePrintenSlips
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailSlipFiles" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailSlipFiles.tmp"
                    End If                                             '<<< Multi user
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        ' _email is written as is, so a multi-address value "x;y" spreads over
                        ' several fields and ReadFile rejoins it. A stored "Geen E-mail!" is
                        ' written back literally.
                        line &= mailgegevens._mailVerzonden & ";" &
                                    mailgegevens._werkNemerNaam & ";" &
                                    mailgegevens._attachment & ";" &
                                    mailgegevens._werkGeverNummer & ";" &
                                    mailgegevens._email & Environment.NewLine
                    Next
                Case eOptie.SeriePrintenKostPrijs
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailKostPrijs" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailKostPrijs.tmp"
                    End If                                             '<<< Multi user
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        line &= mailgegevens._mailVerzonden & ";" &
                                    mailgegevens._werkNemerNaam & ";" &
                                    mailgegevens._attachment & ";" &
                                    mailgegevens._werkGeverNummer & ";" &
                                    mailgegevens._email & Environment.NewLine
                    Next
                Case eOptie.SerieLoonAangiftes
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailLa" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailLa.tmp"
                    End If                                             '<<< Multi user
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        ' Same principle, with the six fixed fields of the wage-tax layout placed
                        ' in front of the addresses.
                        line &= mailgegevens._mailVerzonden & ";" &
                                    mailgegevens._naamTijdvak & ";" &
                                    mailgegevens._ontvangstBetalingUiterlijk & ";" &
                                    mailgegevens._werkGeverNummer & ";" &
                                    mailgegevens._betaalKenmerk & ";" &
                                    mailgegevens._bedrag & ";" &
                                    mailgegevens._email & Environment.NewLine
                    Next
                Case eOptie.SerieJaarOpgaves
                    If userName <> Nothing Then '<<< Multi user
                        ligeFile = "LogiMailJo" & userName & ".tmp" '<<< Multi user
                    Else                                               '<<< Multi user
                        ligeFile = "LogiMailJo.tmp"
                    End If                                             '<<< Multi user
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        ' Only four fields. The flag is written as the stored integer, so the file
                        ' holds the same 1 or 0 that ReadFile reads back.
                        line &= mailgegevens._mailVerzonden & ";" &
                                    mailgegevens._werkNemerNaam & ";" &
                                    mailgegevens._attachment & ";" &
                                    mailgegevens.Email & Environment.NewLine
                    Next
            End Select
            ' A StreamWriter opened with only a path creates or overwrites the file, so any
            ' earlier contents are replaced rather than appended to.
            Using sw As New IO.StreamWriter(Pad & ligeFile)
                sw.Write(line)
            End Using
            Return True
        Catch ex As Exception
            ErModule = "DataClasses - MailGegevens - WriteFile"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes the attachment files named in the records, then the list file for the option.
    ''' File.Delete does not throw when a file is absent, but it does throw on a null or empty path
    ''' or a locked file. In that case the remaining deletions are skipped, the list file stays, and
    ''' False is returned.
    ''' </summary>
    Public Function DeleteFiles(ByVal listMailGegevens As List(Of objMailGegevens), ByVal optie As objMailGegevens.eOptie, ByVal userName As String) As Boolean
        Try
            Dim ligeFile As String
            Select Case optie
                Case eOptie.EnkeleMail
                    ' Only the first record's attachments are removed, matching ReadFile, which
                    ' builds a single record for this option. An empty list throws here and
                    ' returns False.
                    For Each file As String In listMailGegevens(0).listAttachments
                        IO.File.Delete(file)
                    Next
                    If userName = Nothing Then  '<<< Multi user
                        ligeFile = "emeel.txt"
                    Else    '<<< Multi user
                        ligeFile = "emeel" & userName & ".txt"     '<<< Multi user
                    End If '<<< Multi user
                    IO.File.Delete(Pad & ligeFile)

                Case eOptie.SeriePrintenSlips
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        IO.File.Delete(mailgegevens.Attachment)
                    Next
                    If userName = Nothing Then  '<<< Multi user
                        ligeFile = "LogiMailSlipFiles.tmp"
                    Else    '<<< Multi user
                        ligeFile = "LogiMailSlipFiles" & userName & ".tmp"     '<<< Multi user
                    End If '<<< Multi user
                    IO.File.Delete(Pad & ligeFile)
                Case eOptie.SeriePrintenKostPrijs
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        IO.File.Delete(mailgegevens.Attachment)
                    Next
                    If userName = Nothing Then  '<<< Multi user
                        ligeFile = "LogiMailKostPrijs.tmp"
                    Else    '<<< Multi user
                        ligeFile = "LogiMailKostPrijs" & userName & ".tmp"     '<<< Multi user
                    End If '<<< Multi user
                    IO.File.Delete(Pad & ligeFile)

                ' For wage-tax returns only the list file is removed; no attachment paths are
                ' touched for this option.
                Case eOptie.SerieLoonAangiftes
                    If userName = Nothing Then  '<<< Multi user
                        ligeFile = "LogiMailLa.tmp"
                    Else '<<< Multi user
                        ligeFile = "LogiMailLa" & userName & ".tmp"     '<<< Multi user
                    End If '<<< Multi user
                    IO.File.Delete(Pad & ligeFile)

                Case eOptie.SerieJaarOpgaves
                    For Each mailgegevens As objMailGegevens In listMailGegevens
                        IO.File.Delete(mailgegevens.Attachment)
                    Next
                    If userName = Nothing Then  '<<< Multi user
                        ligeFile = "LogiMailJo.tmp"
                    Else    '<<< Multi user
                        ligeFile = "LogiMailJo" & userName & ".tmp"     '<<< Multi user
                    End If '<<< Multi user
                    IO.File.Delete(Pad & ligeFile)
            End Select
            Return True
        Catch ex As Exception
            ErModule = "DataClasses - MailGegevens - DeleteFiles"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks every path in listAttachments, drops the ones that no longer exist and, if any were
    ''' dropped, asks whether to continue. Returns True when all paths exist or the user answers
    ''' Yes, and False on No or an error. The missing paths stay removed from the list even when the
    ''' user answers No.
    ''' </summary>
    Public Function CheckBijlages() As Boolean
        Try

            Dim meer As Boolean = False
            Dim msg As String = ""   'PM11H  20-11-2014
            Dim n As Integer          'PM11H  20-11-2014
            ' Walking backwards keeps RemoveAt from shifting entries that have not been checked
            ' yet. As a side effect, the message lists the missing files in reverse order.
            For n = listAttachments.Count - 1 To 0 Step -1       'PM11H  20-11-2014
                If Not IO.File.Exists(listAttachments(n)) Then   'PM11H  20-11-2014
                    meer = True
                    msg &= listAttachments(n) & Environment.NewLine    'PM11H  20-11-2014
                    listAttachments.RemoveAt(n)      'PM11H  20-11-2014
                End If
            Next
            If meer Then
                ' The user's Yes or No answer decides the result directly.
                If MessageBox.Show("Een of meerdere bijlages konden niet gevonden worden:" & Environment.NewLine & msg & Environment.NewLine & Environment.NewLine & "Wilt u toch doorgaan?", applicationTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            ErModule = "DataClasses - Mail - CheckBijlages"
            ErPres()
            Return False
        End Try
    End Function

End Class
