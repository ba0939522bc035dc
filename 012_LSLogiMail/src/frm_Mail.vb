Imports System.Windows
Imports System.IO
Imports System.ComponentModel
Imports LogiSal


''' <summary>
''' Runs the mail window for one mail or for a series of mails. On load it reads the saved SMTP
''' settings and, from the command-line mode (SERIELA, SERIEJO, SERIEPRINTENSLIPS,
''' SERIEPRINTENKOSTPRIJS or anything else), fills listMailGegevens through objMailGegevens.ReadFile
''' and shapes the screen for that mode. In single mode only item 0 is used, and its listAttachments
''' must stay index-aligned with the rows of lsv_Bijlages. SMTP sending goes through
''' CreateAndSendMail for one mail or SendBulkMail, which calls VerzendEenMailVanSerie per item; the
''' Outlook path falls back to a mailto process. cmd_Einde_Click writes the settings back and may
''' delete the attachment files that were sent, and the T0–T5 buttons swap the body with stored
''' texts.
''' </summary>
Public Class frm_Mail
    ''' <summary>
    ''' Its HelpNamespace is set in Starter, from Pad.
    ''' </summary>
    Dim myHelpProvider As New HelpProvider
    ''' <summary>
    ''' Upper-cased mode argument from the command line; it stays empty when the argument count does
    ''' not match, which selects single-mail mode. Every Select Case on the mode compares against
    ''' exact upper-case strings.
    ''' </summary>
    Dim cmdLine As String = ""
    ''' <summary>
    ''' Holds the answer given after a single SMTP send; cmd_Einde_Click deletes files from it
    ''' without asking again when vraagVerwijderenAlGesteld is True.
    ''' </summary>
    Dim verwijderBestanden As Boolean = True
    Dim vraagVerwijderenAlGesteld As Boolean = False

    ''' <summary>
    ''' Filled by objMailGegevens.ReadFile for the current mode. Item 0 is read without a count
    ''' check by the attachment buttons, FillListView's single-mail branch, the Outlook and mailto
    ''' paths and btn_T0.
    ''' </summary>
    Dim listMailGegevens As New List(Of objMailGegevens)
    ''' <summary>
    ''' Loaded by SetMailInstellingen and written back with WriteFile in cmd_Einde_Click, so edits
    ''' in the settings box last only if the window is closed through Einde.
    ''' </summary>
    Dim mailInstellingen As New objMailInstellingen

    ''' <summary>
    ''' Set by every TextChanged of txt_Body, including assignments made by code, and cleared on
    ''' focus and after a text is loaded; it decides whether the save prompt appears.
    ''' </summary>
    Dim TekstGewijzigd As Boolean
    ''' <summary>
    ''' Number 1–5 of the last text loaded by LeesMailTekst and the file OpslaanMailTekstGewijzigd
    ''' writes to. With any other value the save stores the body in item 0's BodyTekst and writes to
    ''' Pad &amp; "mailtekst" with no number or extension.
    ''' </summary>
    Dim TekstGetal As Integer = 0
    ''' <summary>
    ''' True only while the mouse is over the SMTP button; txt_Body_LostFocus then calls
    ''' cmd_SmtpSend_Click itself.
    ''' </summary>
    Dim BovenSend As Boolean = False
    ''' <summary>
    ''' True while MailViaProces is called to offer the mail without attachments.
    ''' </summary>
    Dim ZonderBijlage As Boolean = False

    ''' <summary>
    ''' Text button last used (1–5), or 0 after load and after T0; txt_Body_LostFocus offers to save
    ''' only when it is non-zero.
    ''' </summary>
    Private KnopNr As Integer


    ''' <summary>
    ''' KeyPreview is on for the form, so this sees keys before the focused control does.
    ''' </summary>
    Private Sub frm_Mail_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Dim Ctl As Control
        Dim Naam As String

        Try
            Fase = 0
            ErBnaam = ""

            ' Enter acts as Tab in every control except the multiline body, where it must still
            ' start a new line; the handler exits so the key goes no further here.
            If e.KeyCode = Keys.Enter Then
                Ctl = Me.ActiveControl
                Naam = Ctl.Name
                If Naam = "txt_Body" Then
                Else
                    SendKeys.Send("{TAB}")
                    Exit Sub
                End If
            End If

            ' F1 and F2 both open the e-mail help page.
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.payrollhelp.example/html/helpdesk/", "e_mail.htm")
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - frm_Mail_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: settings go into the fields first, then the mode setup overrides title,
    ''' recipients, subject and body, and only then is the sender checked.
    ''' </summary>
    Private Sub frm_Mail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim List() As String


        Try
            MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"

            Fase = 0
            ErBnaam = ""

            ' StarterAlGedaan is process-wide, so StartAltijd and Starter run once even if the
            ' window is loaded again.
            If StarterAlGedaan = False Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If

            'Find commandline:
            List = System.Environment.GetCommandLineArgs()
            ' Element 0 of the argument array is the exe path. When multiUser is "199959" exactly
            ' three elements are expected and the mode is the third; otherwise exactly two and the
            ' mode is the second. With "seriela" as that argument cmdLine becomes "SERIELA"; any
            ' other count leaves cmdLine empty.
            If instellingen.multiUser = "199959" Then
                If List.GetLength(0) = 3 Then '1=eigen exe, 2=aangroep vanuit frm_Main 
                    cmdLine = List(2).ToUpper
                End If
            Else
                If List.GetLength(0) = 2 Then '1=eigen exe, 2=aangroep vanuit frm_Main 
                    cmdLine = List(1).ToUpper
                End If
            End If

            Fase = 847

            SetMailInstellingen(Me)

            'Zet hier overige instellingen:
            If cmdLine = "SERIELA" Then
                SetSerieLaInstellingen(Me)
            ElseIf cmdLine = "SERIEJO" Then
                SetSerieJoInstellingen(Me)
            ElseIf cmdLine = "SERIEPRINTENSLIPS" Then
                SetSeriePrintenSlipsInstellingen(Me)
            ElseIf cmdLine = "SERIEPRINTENKOSTPRIJS" Then
                SetSeriePrintenKostPrijsInstellingen(Me)
            Else
                SetOverigeInstellingen(Me)
            End If

            ' The result is ignored here; the call only shows the warning when the sender still
            ' has the default address. The send handler calls it again and stops on True.
            CheckIfDefault()

            ' Loading texts during setup fires TextChanged; with KnopNr at 0 the first focus loss
            ' of the body does not offer to save.
            KnopNr = 0

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - frm_Mail_Load"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' In the multi-user case the user's own window and menu preferences from gebruiker overwrite
    ''' those in instellingen.
    ''' </summary>
    Private Sub Starter()
        'Ophalen instellingen
        Try

            Fase = 0
            ErBnaam = ""

            Fase = 848
            myHelpProvider.HelpNamespace = Pad + "lshelp13.chm"

            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If


        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - Starter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the settings, settles deletion of the sent files, then ends the program through
    ''' QuitApplication.
    ''' </summary>
    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Dim tekst As String
        Dim Response As DialogResult

        Try
            Fase = 0
            ErBnaam = ""

            ' SERIELA asks about the mail list; every other mode asks about the PDF files.
            Select Case cmdLine
                Case "SERIELA"
                    tekst = "Wilt u de maillijst verwijderen?"
                Case Else
                    tekst = "Wilt u alle meegezonden PDF bestanden verwijderen (advies=ja)?"
            End Select

            'bewaren:
            mailInstellingen.smtpServer = txt_MailServer.Text.Trim
            mailInstellingen.smtpGebruikersNaam = txt_UserName.Text.Trim
            mailInstellingen.smtpWachtWoord = txt_Password.Text.Trim
            ' A valid address is stored as afzender; otherwise afzender keeps its earlier value.
            ' The sender name field is stored as afzenderDisplayName.
            If CheckEmail(txt_AfzEmail.Text, False) Then
                mailInstellingen.afzender = txt_AfzEmail.Text
            End If
            mailInstellingen.afzenderDisplayName = txt_AfzNaam.Text
            ' The saved value is the selected index as text, not the port: port 587 is index 1,
            ' saved as "1", and nothing selected gives "-1". SetMailInstellingen parses it back
            ' into SelectedIndex.
            mailInstellingen.poortIndex = lst_Poorten.SelectedIndex.ToString
            mailInstellingen.authenticatie = chk_Authenticatie.Checked
            mailInstellingen.tlsStart = chk_SSLUseStart.Checked

            mailInstellingen.WriteFile()

            ' Without an earlier answer the user is asked only when the list view has rows; in
            ' series modes those rows are the mail items, not files.
            If vraagVerwijderenAlGesteld = False Then
                If lsv_Bijlages.Items.Count = 0 Then
                ElseIf MessageBox.Show(tekst, applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    VerwijderGebruikteBestanden(cmdLine)
                End If
            Else
                ' After a single SMTP send the earlier answer is reused.
                ' VerwijderGebruikteBestanden clears the list view, so files deleted then are not
                ' deleted again here.
                If lsv_Bijlages.Items.Count > 0 And verwijderBestanden = True Then
                    VerwijderGebruikteBestanden(cmdLine)
                End If
            End If
            QuitApplication()

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' SetSMTPSettings reads user name and password only when this box is checked, so disabled
    ''' fields keep their text but are not used.
    ''' </summary>
    Private Sub chk_Authenticatie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Authenticatie.CheckedChanged

        Try
            Fase = 0
            ErBnaam = ""

            If chk_Authenticatie.Checked = True Then
                txt_UserName.Enabled = True
                txt_Password.Enabled = True
                txt_UserName.Focus()
            Else
                txt_UserName.Enabled = False
                txt_Password.Enabled = False
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - chk_Authenticatie_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a file to the single mail; the dialog opens in the employer's folder when that can be
    ''' derived from the first attachment path.
    ''' </summary>
    Private Sub cmd_Toevoegen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Toevoegen.Click
        Dim Valid As String
        Dim index As Integer
        Dim zoekNaar As String
        Dim Item As ListViewItem


        Try
            Fase = 0
            ErBnaam = ""

            ' Any error in this block, such as an empty listMailGegevens or a path too short for
            ' Substring, is swallowed so the dialog still opens, only without a start folder.
            Try
                Dim bijlagePad As String = ""
                For Each scanPad As String In Me.listMailGegevens(0).listAttachments
                    bijlagePad = scanPad
                    Exit For
                Next

                ' With ditJaar 2024 the search text is "logisal2024", 11 characters. InStr is
                ' 1-based, so Substring(index + 11, 3) skips one character after the match: in
                ' "c:\logisal2024\123\x.pdf" InStr gives 4 and Substring(15, 3) yields "123". This
                ' relies on a four-digit year.
                zoekNaar = "logisal" & ditJaar.ToString
                'Als DIT jaar gebruikt
                index = InStr(bijlagePad.ToLower, zoekNaar)
                If index > 0 Then
                    WgNr = bijlagePad.Substring(index + 11, 3)
                    LeesWgStam()
                    ' The start folder is set only when the folder named by WG(36) exists after
                    ' LeesWgStam.
                    If Directory.Exists(WG(36)) Then
                        ofd_BestandToevoegen.InitialDirectory = WG(36)
                    End If
                End If
            Catch ex As Exception

            End Try

            ' The file goes into both the list view and item 0's listAttachments at the same
            ' position, which cmd_Verwijder_Click relies on.
            If ofd_BestandToevoegen.ShowDialog = Windows.Forms.DialogResult.OK Then
                Item = New ListViewItem(ofd_BestandToevoegen.FileName)
                lsv_Bijlages.Items.Add(Item)
                Me.listMailGegevens(0).listAttachments.Add(ofd_BestandToevoegen.FileName)
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - cmd_Toevoegen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes one attachment from the view and from listAttachments at the same index.
    ''' </summary>
    Private Sub cmd_Verwijder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Verwijder.Click
        Dim index As Integer

        Try
            Fase = 0
            ErBnaam = ""

            If lsv_Bijlages.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer de bijlage die verwijderd moet worden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The index must be read before Remove, because a removed item no longer has a
            ' position in the collection.
            index = lsv_Bijlages.Items.IndexOf(lsv_Bijlages.SelectedItems(0))
            lsv_Bijlages.SelectedItems(0).Remove()
            Me.listMailGegevens(0).listAttachments.RemoveAt(index)

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - cmd_Verwijder_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears both collections together so they stay aligned.
    ''' </summary>
    Private Sub cmd_VerwijderAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_VerwijderAll.Click

        Try
            Fase = 0
            ErBnaam = ""

            lsv_Bijlages.Items.Clear()
            Me.listMailGegevens(0).listAttachments.Clear()

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - cmd_VerwijderAll_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only in SERIELA mode does a click offer to drop the clicked mail from the series; other
    ''' modes ignore clicks.
    ''' </summary>
    Private Sub lsv_Bijlages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsv_Bijlages.Click
        Dim index As Integer

        Try
            Fase = 0
            ErBnaam = ""

            If lsv_Bijlages.Items.Count = 0 Then
                Exit Sub
            End If

            Select Case cmdLine
                Case "SERIELA"

                    ' FullRowSelect is on, so a click on any cell selects its row; the rows are in
                    ' listMailGegevens order, which is what makes the index usable for RemoveAt.
                    index = lsv_Bijlages.Items.IndexOf(lsv_Bijlages.SelectedItems(0))
                    If MessageBox.Show("Wilt u regel " + (index + 1).ToString + " verwijderen?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        ' The view is rebuilt from the list instead of removing just the row, so
                        ' every row again matches its item, and then it scrolls to the row above
                        ' the removed one.
                        listMailGegevens.RemoveAt(index)
                        FillListView(Me, cmdLine)
                        If index > 0 Then
                            lsv_Bijlages.EnsureVisible(index - 1)
                        End If
                    End If


            End Select


        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - lsv_Bijlages_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Asks whether to keep the edited body and, on Yes, writes it to the text file picked by
    ''' TekstGetal, the same file LeesMailTekst reads.
    ''' </summary>
    Private Sub OpslaanMailTekstGewijzigd()
        Dim response As DialogResult
        Dim bestandsNaam As String
        Dim Bestand As String

        Try

            response = MessageBox.Show("Wilt u de tekst opslaan?", "Mail tekst gewijzigd.", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If response = Windows.Forms.DialogResult.Yes Then
                bestandsNaam = Pad & "mailtekst"

                ' TekstGetal 3 gives Pad & "mailtekst3.kop".
                Select Case TekstGetal
                    Case 1
                        bestandsNaam = bestandsNaam + "1.kop"
                    Case 2
                        bestandsNaam = bestandsNaam + "2.kop"
                    Case 3
                        bestandsNaam = bestandsNaam + "3.kop"
                    Case 4
                        bestandsNaam = bestandsNaam + "4.kop"
                    Case 5
                        bestandsNaam = bestandsNaam + "5.kop"
                    Case Else
                        listMailGegevens(0).BodyTekst = txt_Body.Text
                End Select

                ' ErBnaam carries the file name into the error report if the write fails.
                ErBnaam = bestandsNaam
                Dim sw As New System.IO.StreamWriter(bestandsNaam)
                sw.WriteLine(txt_Body.Text)
                sw.Close()
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - OpslaanMailTekstGewijzigd"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Validates, disables the button while sending and restores it afterwards, also when an
    ''' exception is caught.
    ''' </summary>
    Private Sub cmd_SmtpSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SmtpSend.Click
        Dim MailVerzonden As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 429

            '1. Controleer instellingen
            '2. Log in en verstuur:
            Fase = 456
            ' A sender still on the default address stops the send before the button or cursor
            ' change.
            If CheckIfDefault() Then Exit Sub

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Fase = 1
            Me.cmd_SmtpSend.Text = "Moment a.u.b."
            Me.cmd_SmtpSend.Enabled = False

            ' CheckSmtpSettings checks only the sender and, in single mode, the recipient; a False
            ' result leaves the form open.
            If CheckSmtpSettings() Then
                Select Case cmdLine
                    ' Series modes report through the log window of SendBulkMail and leave this
                    ' form open afterwards.
                    Case "SERIELA", "SERIEJO", "SERIEPRINTENSLIPS", "SERIEPRINTENKOSTPRIJS"
                        MailVerzonden = SendBulkMail(cmdLine)
                    Case Else
                        MailVerzonden = CreateAndSendMail(cmdLine, Me.listMailGegevens(0))

                        If MailVerzonden Then
                            ' After a successful single send the form closes; with attachments the
                            ' deletion question is asked now and the answer stored for
                            ' cmd_Einde_Click.
                            If lsv_Bijlages.Items.Count = 0 Then
                                MessageBox.Show("E-mail is verstuurd.", "LogiMail")
                                Me.Close()
                            ElseIf MessageBox.Show("E-mail(s) is/zijn verstuurd." & System.Environment.NewLine & _
                              "Wilt u de verstuurde bijlage(n) verwijderen (advies=Ja)?", applicationTitle, _
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                VerwijderGebruikteBestanden(cmdLine)
                            Else
                                verwijderBestanden = False
                            End If
                            vraagVerwijderenAlGesteld = True
                            Me.Close()
                        End If
                End Select
            End If

            Me.cmd_SmtpSend.Text = "Verstuur via &SMTP"
            Me.cmd_SmtpSend.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - cmd_SmtpSend_Click"
            ErPres()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmd_SmtpSend.Text = "Verstuur via &SMTP"
            Me.cmd_SmtpSend.Enabled = True
        End Try
    End Sub

    Private Sub VulMailAan(ByRef mail As MailBee.SmtpMail.Smtp, Optional ByVal mailItem As objMailGegevens = Nothing)
        Dim empLijst() As String, empLijstEmail() As String
        Dim adres As String
        Dim email As String


        Try
            Fase = 0
            ErBnaam = ""

            If mailItem Is Nothing Then
                If txt_Aan.Text.Trim.Length > 0 Then
                    empLijst = txt_Aan.Text.Split(";")
                    For Each adres In empLijst
                        mail.To.Add(adres)
                    Next
                End If
            Else
                '29-09-2015 hiervoor was op elke pas een werknemer toegevoegd voeg 16-09-2015() en het eerste adres stond er al in. 
                mail.To.Clear()
                empLijstEmail = mailItem.Email.Split(";")
                For Each email In empLijstEmail
                    mail.To.Add(email)
                Next
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - VulMailAan"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same ";" split as the To list, applied to txt_CC; a blank field adds nothing.
    ''' </summary>
    Private Sub VulMailCc(ByRef mail As MailBee.SmtpMail.Smtp)
        Dim empLijst() As String
        Dim adres As String
        Try
            Fase = 0
            ErBnaam = ""

            If txt_CC.Text.Trim.Length > 0 Then
                empLijst = txt_CC.Text.Split(";")
                For Each adres In empLijst
                    mail.Cc.Add(adres)
                Next
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - VulMailCc"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same ";" split for txt_BCC; series mails use this too, so one BCC copy goes out for every
    ''' mail of the series.
    ''' </summary>
    Private Sub VulMailBcc(ByRef mail As MailBee.SmtpMail.Smtp)
        Dim empLijst() As String
        Dim adres As String

        Try
            Fase = 0
            ErBnaam = ""

            If txt_BCC.Text.Trim.Length > 0 Then
                empLijst = txt_BCC.Text.Split(";")
                For Each adres In empLijst
                    mail.Bcc.Add(adres)
                Next
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - VulMailBcc"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a plain-text SMTP mail. Sender and recipients are read from the form's text boxes by
    ''' the VulMail helpers; on an error Nothing is returned.
    ''' </summary>
    Private Function SetMail(ByVal onderwerp As String, ByVal body As String, ByVal afzender As String, _
                            ByVal aan As String, ByVal bcc As String, ByVal cc As String) As MailBee.SmtpMail.Smtp
        Dim returnValue As New MailBee.SmtpMail.Smtp

        Try
            Fase = 0
            ErBnaam = ""

            returnValue.Subject = onderwerp
            returnValue.BodyPlainText = body
            returnValue.From.AsString = txt_AfzEmail.Text
            returnValue.From.DisplayName = txt_AfzNaam.Text
            VulMailAan(returnValue)
            VulMailCc(returnValue)
            VulMailBcc(returnValue)
            Return returnValue

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetMail"
            ErPres()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The server object is built from the form's current fields on each call, so changed settings
    ''' take effect without saving.
    ''' </summary>
    Private Function SetSMTPSettings() As MailBee.SmtpMail.SmtpServer
        Dim returnValue As New MailBee.SmtpMail.SmtpServer(txt_MailServer.Text)

        Try
            Fase = 0
            ErBnaam = ""

            ' Integer.Parse on the selected item throws when no port is selected; the Catch then
            ' returns Nothing.
            returnValue.Port = Integer.Parse(lst_Poorten.SelectedItem.ToString)
            returnValue.AuthOptions = MailBee.AuthenticationOptions.Default
            ' With authentication the library may try all its methods with the given account;
            ' without it no login is tried.
            If chk_Authenticatie.Checked Then
                returnValue.AuthMethods = MailBee.AuthenticationMethods.All
                returnValue.AccountName = txt_UserName.Text
                returnValue.Password = txt_Password.Text
            Else
                returnValue.AuthMethods = MailBee.AuthenticationMethods.None
            End If

            Return returnValue

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetSMTPSettings"
            ErPres()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The sender is always required. Only in single mode is txt_Aan checked, loosely: it must
    ''' contain an "@" and a "." somewhere, so "jan@bedrijf" fails. Series addresses are checked per
    ''' item by CheckEmail in VerzendEenMailVanSerie.
    ''' </summary>
    Private Function CheckSmtpSettings() As Boolean
        Dim tekst As String = ""

        Try
            Fase = 0
            ErBnaam = ""

            If txt_AfzEmail.Text.Trim.Length = 0 Then
                MessageBox.Show("Veld 'Afzender E-mail' is verplicht.", "LogiSal Mail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_AfzEmail.Focus()
                Return False
            End If

            If cmdLine <> "SERIELA" And
               cmdLine <> "SERIEJO" And
               cmdLine <> "SERIEPRINTENSLIPS" And
                cmdLine <> "SERIEPRINTENKOSTPRIJS" Then
                If txt_Aan.Text.Trim.Length = 0 Then
                    MessageBox.Show("Veld 'Aan' is verplicht.", "LogiSal Mail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_Aan.Focus()
                    Return False
                End If
                If txt_Aan.Text.IndexOf("@") = -1 Then
                    MessageBox.Show("Geen geldig e-mailadres.", "LogiSal Mail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_Aan.Focus()
                    Return False
                End If
                If txt_Aan.Text.IndexOf(".") = -1 Then
                    MessageBox.Show("Geen geldig e-mailadres.", "LogiSal Mail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_Aan.Focus()
                    Return False
                End If
            End If

            If tekst.Length <> 0 Then
                tekst = "Uw instellingen om met Gmail te mailen zijn niet goed:" + System.Environment.NewLine + tekst
                MessageBox.Show(tekst, "Gmail-instellingen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmd_SmtpSend.Enabled = True
                cmd_SmtpSend.Text = "Verstuur Mail via SMTP"
                Return False
            End If

            Return True

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - CheckSmtpSettings"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' A server name containing lowercase "gmail" sets authentication on, TLS start off and port
    ''' 465. IndexOf is case-sensitive, so "Gmail" does not match.
    ''' </summary>
    Private Sub txt_MailServer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_MailServer.Leave
        Try
            Fase = 0
            ErBnaam = ""

            If txt_MailServer.Text.IndexOf("gmail") <> -1 Then
                chk_Authenticatie.Checked = True
                chk_SSLUseStart.Checked = False
                ' Selecting 465 also fires lst_Poorten_SelectedIndexChanged, which clears TLS
                ' start as well.
                lst_Poorten.SelectedItem = "465"
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - txt_MailServer_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Maps the mode to its eOptie and lets DeleteFiles work on the whole list; any unknown mode
    ''' uses Overig.
    ''' </summary>
    Private Sub VerwijderGebruikteBestanden(ByVal cmdLine As String)
        Dim mailItem As objMailGegevens


        Try
            Fase = 0
            ErBnaam = ""

            mailItem = New objMailGegevens()

            Select Case cmdLine
                Case "SERIEPRINTENSLIPS"
                    mailItem.DeleteFiles(Me.listMailGegevens, objMailGegevens.eOptie.SeriePrintenSlips, gebruiker.loginNaam)
                Case "SERIEPRINTENKOSTPRIJS"
                    mailItem.DeleteFiles(Me.listMailGegevens, objMailGegevens.eOptie.SeriePrintenKostPrijs, gebruiker.loginNaam)
                Case "SERIELA"
                    mailItem.DeleteFiles(Me.listMailGegevens, objMailGegevens.eOptie.SerieLa, gebruiker.loginNaam)
                Case "SERIEJO"
                    mailItem.DeleteFiles(Me.listMailGegevens, objMailGegevens.eOptie.SerieJo, gebruiker.loginNaam)
                Case Else
                    mailItem.DeleteFiles(Me.listMailGegevens, objMailGegevens.eOptie.Overig, gebruiker.loginNaam)
            End Select
            ' Emptying the view makes cmd_Einde_Click see zero rows, so nothing is deleted twice.
            lsv_Bijlages.Items.Clear()

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - VerwijderGebruikteBestanden"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Branches on the form's cmdLine. SERIELA and SERIEJO attach item.Attachment as it is; slips
    ''' and cost-price mails build Pad + WerkgeverNummer + "\" + Attachment, for example "C:\LS\" +
    ''' "123" + "\" + "slip.pdf". Single mode attaches all of item 0's files.
    ''' </summary>
    Private Sub SetAtachments(ByRef mail As MailBee.SmtpMail.Smtp, ByVal optie As String, Optional ByVal item As objMailGegevens = Nothing)
        Dim attach As String
        Dim bijlagePad As String

        Try
            Fase = 0
            ErBnaam = ""

            Select Case cmdLine
                Case "SERIELA"
                    ' In VB a string equals Nothing when it is Nothing or empty, so both cases add
                    ' no attachment.
                    If item.Attachment <> Nothing Then
                        mail.Message.Attachments.Add(item.Attachment)
                    End If
                Case "SERIEJO"
                    If item.Attachment <> Nothing Then
                        mail.Message.Attachments.Add(item.Attachment)
                    End If
                Case "SERIEPRINTENSLIPS", "SERIEPRINTENKOSTPRIJS"
                    If item.Attachment <> Nothing Then
                        bijlagePad = Pad + item.WerkgeverNummer + "\" + item.Attachment
                        mail.Message.Attachments.Add(bijlagePad)
                    End If
                Case Else
                    If listMailGegevens.Count > 0 Then
                        For Each attach In listMailGegevens(0).listAttachments
                            mail.Message.Attachments.Add(attach)
                        Next
                    End If
            End Select

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetAtachments"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends the payment reference and the amount to the body text for SERIELA mails.
    ''' </summary>
    Private Function CreateBody(ByVal item As objMailGegevens) As String
        Dim tekst As String

        Try
            Fase = 0
            ErBnaam = ""

            tekst = txt_Body.Text + System.Environment.NewLine + System.Environment.NewLine + _
                    "Betaalkenmerk " + item.BetaalKenmerk + System.Environment.NewLine + System.Environment.NewLine + _
                    "Bedrag Euro " + item.Bedrag + ".--"

            ' Val reads the leading number with a period as decimal sign: "-15" and "" give 0 or
            ' less and add the warning, "12,50" gives 12 and adds none.
            If Val(item.Bedrag) <= 0 Then
                tekst = tekst + System.Environment.NewLine + System.Environment.NewLine + _
                        "Let op: het bedrag is NUL of NEGATIEF."
            End If

            Return tekst

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - CreateBody"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Sends through the local mail client; txt_Aan is only checked for length, without trimming.
    ''' </summary>
    Private Sub cmd_MailLokaal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_MailLokaal.Click
        Try

            If txt_Aan.Text.Length = 0 Then
                MessageBox.Show("Veld 'Aan' is verplicht.", "LogiSal Mail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 429
            '0. opslaan afwijkende mailtekst 

            If TekstGewijzigd = True And KnopNr <> 0 Then
                OpslaanMailTekstGewijzigd()
            End If

            Fase = 444
            '1. opslaan instellingen
            'Nu niet nodig. Wordt afgehandeld in de werkgever-prg. 

            '2. Windows pakket:
            MailViaOutlook()

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - cmd_MailLokaal"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a mailto string from the fields and hands it to Process.Start, so the shell opens it
    ''' with the registered mail handler.
    ''' </summary>
    Private Sub MailViaProces()
        Dim attachment As String
        Dim sendThis As String
        Dim bericht As String
        Dim response As DialogResult

        Try
            sendThis = ""
            Fase = 1

            sendThis = "mailto:" + txt_Aan.Text

            Fase = 30
            sendThis = sendThis + "?subject="
            sendThis = sendThis + Uri.EscapeDataString(txt_Onderwerp.Text)

            Fase = 11
            ' CC and BCC are added only when longer than four characters after trimming.
            If Len(Trim(txt_CC.Text)) > 4 Then
                sendThis = sendThis + "&cc="
                sendThis = sendThis + txt_CC.Text
            End If

            Fase = 20
            If Len(Trim(txt_BCC.Text)) > 4 Then
                sendThis = sendThis + "&bcc="
                sendThis = sendThis + txt_BCC.Text
            End If

            Fase = 40
            sendThis = sendThis + "&body="
            sendThis = sendThis + Uri.EscapeDataString(txt_Body.Text)

            ' Each of item 0's files is appended as an attachment parameter, unless the mail is
            ' offered without attachments.
            Fase = 50
            If Not ZonderBijlage Then
                For Each attachment In Me.listMailGegevens(0).listAttachments
                    Fase = 51
                    sendThis = sendThis + "&attachment="
                    sendThis = sendThis + attachment
                Next
            End If

            Fase = 60
            ' The composed string is shown to the user before it is started.
            MsgBox(sendThis)

            Fase = 70
            Process.Start(sendThis)

            Fase = 80
            bericht = "De e-mail is aangeboden via het Process-protocoll " & System.Environment.NewLine

            response = MessageBox.Show(bericht, "E-mail via Process", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - MailViaProces"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Creates and sends a mail through Outlook automation. Fase marks the step reached, and the
    ''' Catch uses it to choose the message and fallback.
    ''' </summary>
    Private Sub MailViaOutlook()

        Dim oOL As Microsoft.Office.Interop.Outlook.Application
        Dim MailItem As Microsoft.Office.Interop.Outlook.MailItem
        Dim oRecips As Microsoft.Office.Interop.Outlook.Recipients
        Dim oFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim oNS As Microsoft.Office.Interop.Outlook._NameSpace
        Dim attachment As String
        Dim bericht As String
        Dim caption As String
        Dim response As DialogResult


        Try
            Fase = 1
            Fase = 2
            oOL = New Microsoft.Office.Interop.Outlook.Application
            Fase = 3
            oNS = oOL.Session
            Fase = 4

            Fase = 5
            oFolder = oNS.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)

            Fase = 10
            MailItem = oOL.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

            Fase = 20
            oRecips = MailItem.Recipients

            Fase = 30
            ' The whole txt_Aan text is added as one recipient entry.
            oRecips.Add(txt_Aan.Text)

            Fase = 40
            If Len(Trim(txt_CC.Text)) > 4 Then
                MailItem.CC = txt_CC.Text
            End If

            Fase = 50
            If Len(Trim(txt_BCC.Text)) > 4 Then
                MailItem.BCC = txt_BCC.Text
            End If

            Fase = 60
            MailItem.Subject = txt_Onderwerp.Text

            Fase = 70
            MailItem.Body = txt_Body.Text

            Fase = 80
            MailItem.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML

            Fase = 90
            ' Attachments come from item 0; a failure here leaves Fase at 90.
            For Each attachment In Me.listMailGegevens(0).listAttachments
                MailItem.Attachments.Add(attachment, , , )
            Next

            Fase = 100
            ' The confirmation message that follows depends on the mail client whether the mail
            ' sits in the outbox or is sent.
            MailItem.Send()

            Fase = 150
            bericht = "De e-mail is aangeboden aan uw e-mailpakket via het Outlook-protocoll " & System.Environment.NewLine
            bericht = bericht & "Afhankelijk van de instellingen van dat pakket staat de mail in het postvak UIT of is de mail verzonden."
            caption = "Mail"

            MessageBox.Show(bericht, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - MailViaOutlook"
            ' A failure while adding attachments offers to continue through MailViaProces;
            ' declining falls through to ErPres.
            If Fase = 90 Or Fase = 110 Then
                bericht = "Uw e-mailpakket accepteert de bijlage niet. " & System.Environment.NewLine
                bericht = bericht & "Dat kan aan het e-mailpakket liggen maar ook aan uw anti-virusbescherming." & System.Environment.NewLine
                bericht = bericht & "Wilt u de e-mail aanbieden zonder bijlage?." & System.Environment.NewLine
                caption = "E-mail mislukt"
                If MessageBox.Show(bericht, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    ZonderBijlage = True
                    MailViaProces()
                    ZonderBijlage = False
                    Exit Sub
                End If
            Else
                ' Any other failure reports the step number and always continues through
                ' MailViaProces without reaching ErPres.
                bericht = "Er is een fout opgetreden in fase " & Fase.ToString & System.Environment.NewLine
                bericht = bericht & "LogiSal probeert het nog op een andere manier." & System.Environment.NewLine
                bericht = bericht & "Het kan zijn dat de bijlagen niet mee komen." & System.Environment.NewLine
                caption = "E-mail mislukt"

                response = MessageBox.Show(Me, bericht, caption, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, _
                             CType(0, MessageBoxOptions), "https://www.payrollhelp.example/html/helpdesk/fout_2.htm")

                MailViaProces()
                Exit Sub
            End If
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Sends one mail over SMTP from the form fields and item's attachments. Validation has been
    ''' done by the caller.
    ''' </summary>
    Private Function CreateAndSendMail(ByVal optie As String, ByVal item As objMailGegevens) As Boolean
        Dim mail As New MailBee.SmtpMail.Smtp

        Try
            Fase = 0
            ErBnaam = ""

            'instellingen zijn al gecheckt.
            Fase = 10
            mail = SetMail(txt_Onderwerp.Text, txt_Body.Text, txt_AfzEmail.Text, txt_Aan.Text, txt_BCC.Text, txt_CC.Text)
            Fase = 20
            SetAtachments(mail, cmdLine, item)

            Fase = 30
            Dim server As MailBee.SmtpMail.SmtpServer
            Fase = 32
            server = SetSMTPSettings()
            Fase = 34
            mail.SmtpServers.Add(server)

            Fase = 40
            ' Success means Send raised no exception; on an exception the server message is shown,
            ' the mail disposed and False returned.
            Try
                mail.Send()
                Fase = 50
                mail.Dispose()
                Fase = 99
                Return True
            Catch ex As Exception
                ' FoutInMailSend reads Err.Description, so it must run before Err.Clear.
                FoutInMailSend()
                Err.Clear()
                Fase = 60
                mail.Dispose()
                Fase = 199
                Return False
            End Try

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - CreateAndSendMail"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shows the send error with the message text from Err, which VB fills from the exception
    ''' caught by the caller.
    ''' </summary>
    Private Sub FoutInMailSend()
        Dim bericht As String
        Dim caption As String
        Dim response As DialogResult

        Try
            bericht = "Er is een fout opgetreden tijdens het versturen van de mail. "
            bericht = bericht & System.Environment.NewLine
            bericht = bericht & "De mail is niet verstuurd."
            bericht = bericht & System.Environment.NewLine
            bericht = bericht & "Hieronder wordt de melding van de server weergegeven."
            bericht = bericht & System.Environment.NewLine
            bericht = bericht & "Druk op de knop HELP voor tips om de problemen op te lossen. "
            bericht = bericht & System.Environment.NewLine
            bericht = bericht & System.Environment.NewLine
            bericht = bericht + Err.Description
            caption = "Fout in verzenden mail"
            response = MessageBox.Show(Me, bericht, caption, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, _
                                        CType(0, MessageBoxOptions), "https://www.payrollhelp.example/html/helpdesk/emailproblemen.htm")


        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - FoutInMailSend"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Port 25 turns TLS start on and 465 turns it off; 587 and 2626 leave it as it is.
    ''' </summary>
    Private Sub lst_Poorten_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Poorten.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""

            If lst_Poorten.SelectedItem = "25" Then
                chk_SSLUseStart.Checked = True
            ElseIf lst_Poorten.SelectedItem = "465" Then
                chk_SSLUseStart.Checked = False
            End If
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - lst_Poorten_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends every mail of a series and logs progress in a frm_MailLog window. It returns True when
    ''' the loop completes, even if every mail failed, and False only on an exception.
    ''' </summary>
    Private Function SendBulkMail(ByVal optie As String) As Boolean
        Dim mailItem As objMailGegevens
        ' Both counters are passed ByRef to VerzendEenMailVanSerie, which increments them per
        ' item.
        Dim teller(1) As Integer   'Op 0 teller mail verstuurd, op 1 teller verkeerd email of anderlei fout.
        Dim index As Integer = 0
        Dim VerzendEnMail As Boolean = False
        Dim msgLog As frm_MailLog
        Dim Response As DialogResult
        Dim Bericht As String
        Dim sec As Integer

        Try
            Fase = 0
            ErBnaam = ""

            msgLog = New frm_MailLog
            msgLog.Show()
            msgLog.txt_Log.Text = "Mailproces is gestart: " + Date.Now.ToString + System.Environment.NewLine
            msgLog.Refresh()

            sec = 0
            ' The pause box takes at most three digits, so 0–999 seconds; empty means no pause.
            If Not lgs_PauzeTussenMails.IsEmpty Then sec = CInt(lgs_PauzeTussenMails.GetalAsInteger)

            'Vraag bij eerdere versturing of iedereen of alleen de mislukte weer moet
            index = Me.listMailGegevens.FindIndex(Function(m) m.MailVerzonden = True)
            ' FindIndex gives -1 when nothing is marked sent yet; otherwise Yes resends everything
            ' and No sends only items not yet marked.
            If index >= 0 Then
                Bericht = "U heeft al één of meerdere mails verstuurd. Wilt u deze opnieuw versturen"
                Response = MessageBox.Show(Bericht, applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If Response = Windows.Forms.DialogResult.Yes Then VerzendEnMail = True
            End If

            For Each mailItem In Me.listMailGegevens
                'Bij eerdere SendMailActie: wel reeds verstuurde mails versturen
                If VerzendEnMail = True Then
                    VerzendEenMailVanSerie(mailItem, msgLog, optie, teller(0), teller(1))
                Else
                    'Bij eerdere SendMailActie: alleen mislukte mails versturen
                    If mailItem.MailVerzonden = False Then VerzendEenMailVanSerie(mailItem, msgLog, optie, teller(0), teller(1))
                End If

                ' The pause follows every item, also skipped ones and the last. Sleep blocks the
                ' UI thread: 20 items at 5 seconds add 100 seconds with the form unresponsive.
                If sec > 0 Then
                    'Seconden * 1000 = milliseconden
                    System.Threading.Thread.Sleep(sec * 1000)
                End If
            Next

            ' The summary counts only items that were attempted; skipped items are in neither
            ' counter.
            msgLog.txt_Log.Text += System.Environment.NewLine + "Mailproces is klaar: " + Date.Now.ToString + System.Environment.NewLine + System.Environment.NewLine
            msgLog.txt_Log.Text += "Totaal mails verstuurd: " & teller(0)
            If teller(1) <> 0 Then
                msgLog.txt_Log.Text += System.Environment.NewLine + "Totaal mails niet verstuurd: " & teller(1)
            End If

            msgLog.txt_Log.Select(msgLog.txt_Log.TextLength, 0)
            msgLog.txt_Log.ScrollToCaret()
            msgLog.Refresh()


            ' Writes the list back with the updated MailVerzonden flags, so a later run can offer
            ' to send only the failures.
            Dim mailGegevens As New objMailGegevens
            Select Case optie
                Case "SERIELA"
                    mailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.SerieLa, gebruiker.loginNaam)
                Case "SERIEPRINTENSLIPS"
                    mailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.SeriePrintenSlips, gebruiker.loginNaam)
                Case "SERIEPRINTENKOSTPRIJS"
                    mailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.SeriePrintenKostPrijs, gebruiker.loginNaam)
                Case "SERIEJO"
                    mailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.SerieJo, gebruiker.loginNaam)
            End Select

            Return True

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SendBulkMail"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the stored settings into the fields. If poortIndex is not numeric, Parse throws and
    ''' the TLS and authentication boxes keep their defaults.
    ''' </summary>
    Private Sub SetMailInstellingen(ByVal frm As frm_Mail)
        ' Zet de mailinstellingen in het scherm

        Try
            Fase = 0
            ErBnaam = ""

            mailInstellingen.ReadFile()
            Fase = 67

            frm.txt_MailServer.Text = mailInstellingen.smtpServer
            frm.txt_UserName.Text = mailInstellingen.smtpGebruikersNaam
            frm.txt_Password.Text = mailInstellingen.smtpWachtWoord
            frm.txt_AfzEmail.Text = mailInstellingen.afzender
            frm.txt_AfzNaam.Text = mailInstellingen.afzenderDisplayName
            ' A stored BCC of "0" or "1" is shown as an empty field.
            If mailInstellingen.bcc = "0" Or mailInstellingen.bcc = "1" Then
                txt_BCC.Text = ""
            Else
                txt_BCC.Text = mailInstellingen.bcc
            End If
            ' The port is set before the TLS box, so the saved TLS value overrides what
            ' lst_Poorten_SelectedIndexChanged set for that port.
            frm.lst_Poorten.SelectedIndex = Integer.Parse(mailInstellingen.poortIndex)
            frm.chk_SSLUseStart.Checked = mailInstellingen.tlsStart
            frm.chk_Authenticatie.Checked = mailInstellingen.authenticatie

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetMailInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the single-mail data. On success the view lists item 0's attachments and the
    ''' recipient, subject and body come from item 0; on failure the fields are left as they were.
    ''' </summary>
    Private Sub SetMailGegevens(ByVal frm As frm_Mail)

        Dim teller As Integer = 1

        Try
            Fase = 0
            ErBnaam = ""

            Dim mailGegevens As New objMailGegevens

            If mailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.Overig, gebruiker.loginNaam) = True Then
                FillListView(frm, "Overig")
                Fase = 75
                frm.txt_Aan.Text = listMailGegevens(0).Email
                frm.txt_Onderwerp.Text = listMailGegevens(0).Onderwerp
                Fase = 81
                frm.txt_Body.Text = "Geachte heer/mevrouw," + System.Environment.NewLine + System.Environment.NewLine + _
                                    listMailGegevens(0).BodyTekst
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetMailGegevens"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Single mode is the only one that shows the local mail-client button.
    ''' </summary>
    Private Sub SetOverigeInstellingen(ByVal frm As frm_Mail)

        Try
            Fase = 0
            ErBnaam = ""

            frm.cmd_MailLokaal.Visible = True
            frm.lbl_FormTitle.Text = "E-mailkeuze: u kunt op 3 manieren e-mailen:" + System.Environment.NewLine + _
                                     "1. LogiSal verstuurt deze mail (via SMTP) met uw Gmail account" + System.Environment.NewLine + _
                                     "2. LogiSal verstuurt rechtstreeks via uw smtp-server (let op: U heeft geen historie dus gebruik BCC)." + System.Environment.NewLine + _
                                     "3. LogiSal stuurt de mail naar uw Windows e-mailpakket." + System.Environment.NewLine + _
                                     "4. Opslaan als PDF en vervolgens zelf een e-mail maken met deze PDF als bijlage." + System.Environment.NewLine + _
                                     "* Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."

            SetMailGegevens(frm)

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetOverigeInstellingen"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Cost-price series. FillListView is given "SeriePrintenSlips", so it uses the same
    ''' four-column layout as payslips.
    ''' </summary>
    Private Sub SetSeriePrintenKostPrijsInstellingen(ByVal frm As frm_Mail)

        Try
            Fase = 0
            ErBnaam = ""

            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Emailen kostprijsgegevens klaar." + System.Environment.NewLine + _
                                     "Het onderwerp wordt door LogiSal bepaald." + System.Environment.NewLine + _
                                     "Pas de tekst eventueel aan." + System.Environment.NewLine + System.Environment.NewLine + _
                                     "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."

            frm.txt_Onderwerp.Text = "Kostprijsspecificaties"
            Dim mailGegevens As New objMailGegevens

            If mailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.SeriePrintenKostPrijs, gebruiker.loginNaam) = True Then
                FillListView(frm, "SeriePrintenSlips")

                ' The attachment buttons are hidden because rows are mail items here. CC is hidden
                ' because series sends only fill To and BCC.
                frm.cmd_Toevoegen.Visible = False
                frm.cmd_Verwijder.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.txt_CC.Visible = False
                frm.lbl_CC.Visible = False
                frm.txt_Aan.Text = "Lijst van werknemers"
                ' VerzendEenMailVanSerie builds its own subject per mail, so this text is not used
                ' in series sends.
                frm.txt_Onderwerp.Text = "Kostprijsspecificaties " & instellingen.boekJaar
                frm.txt_Onderwerp.Enabled = True
                ' The list grows 40 pixels into the row where the hidden buttons sat.
                frm.lsv_Bijlages.Height += 40
                Fase = 245

                frm.txt_Body.Text = "Geachte heer/mevrouw," + System.Environment.NewLine + System.Environment.NewLine + _
                                    "Bijgaand sturen wij u uw kostprijsspecificatie."
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetSeriePrintenKostPrijsInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Payslip series. Each mail's subject comes from its attachment's file name in
    ''' VerzendEenMailVanSerie.
    ''' </summary>
    Public Sub SetSeriePrintenSlipsInstellingen(ByVal frm As frm_Mail)

        Try
            Fase = 0
            ErBnaam = ""

            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Emailen salarisspecificaties klaar." + System.Environment.NewLine + _
                                     "Het onderwerp wordt door LogiSal bepaald." + System.Environment.NewLine + _
                                     "Pas de tekst eventueel aan." + System.Environment.NewLine + System.Environment.NewLine + _
                                     "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."

            frm.txt_Onderwerp.Text = "Salarisspecificaties"
            Dim mailGegevens As New objMailGegevens

            If mailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.SeriePrintenSlips, gebruiker.loginNaam) = True Then

                FillListView(frm, "SeriePrintenSlips")

                frm.cmd_Toevoegen.Visible = False
                frm.cmd_Verwijder.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.txt_CC.Visible = False
                frm.lbl_CC.Visible = False
                frm.txt_Aan.Text = "Lijst van werknemers"
                frm.txt_Onderwerp.Text = "Wordt automatisch gegenereerd"
                frm.txt_Onderwerp.Enabled = True
                frm.lsv_Bijlages.Height += 40
                Fase = 245

                frm.txt_Body.Text = "Geachte heer/mevrouw," + System.Environment.NewLine + System.Environment.NewLine + _
                                    "Bijgaand sturen wij u uw salarisspecificatie."
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetSeriePrintenSlipsInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Annual-statement series, set up like the payslip series.
    ''' </summary>
    Public Sub SetSerieJoInstellingen(ByVal frm As frm_Mail)

        Try
            Fase = 0
            ErBnaam = ""

            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Email Jaaropgaven klaar." + System.Environment.NewLine + _
                                     "Het onderwerp wordt door LogiSal bepaald." + System.Environment.NewLine + _
                                     "Pas de tekst indien gewenst aan." + System.Environment.NewLine + System.Environment.NewLine + _
                                     "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."
            frm.txt_Onderwerp.Text = "Jaaropgave"

            Dim mailGegevens As New objMailGegevens

            If mailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.SerieJo, gebruiker.loginNaam) = True Then
                FillListView(frm, "SerieJo")
                Fase = 541
                frm.cmd_Toevoegen.Visible = False
                frm.cmd_Verwijder.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.txt_CC.Visible = False
                frm.lbl_CC.Visible = False
                frm.txt_Aan.Text = "Lijst van werknemers"
                frm.txt_Onderwerp.Text = "Wordt automatisch gegenereerd"
                frm.txt_Onderwerp.Enabled = True
                frm.lsv_Bijlages.Height += 40
                Fase = 245

                frm.txt_Body.Text = "Geachte heer/mevrouw," + System.Environment.NewLine + System.Environment.NewLine + _
                                    "Bijgaand sturen wij u uw jaaropgaaf."
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetSerieJoInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Payroll-tax series. The subject box is disabled because each subject is built from
    ''' NaamTijdvak and WerkgeverNummer.
    ''' </summary>
    Private Sub SetSerieLaInstellingen(ByVal frm As frm_Mail)

        Try
            Fase = 0
            ErBnaam = ""

            frm.cmd_MailLokaal.Visible = False
            frm.lbl_FormTitle.Text = "Er staat een bestand Emailen Loonaangiften klaar." + System.Environment.NewLine + _
                                     "Het onderwerp wordt door LogiSal bepaald." + System.Environment.NewLine + _
                                     "Pas de tekst eventueel aan. LogiSal vult deze aan met betaalkenmerk en bedrag." + System.Environment.NewLine + System.Environment.NewLine + _
                                     "Gmail: Server=smtp.gmail.com. Authenticatie aan. Vul uw Gmail email en ww in. Poort=465. TLS uit."

            frm.txt_Onderwerp.Text = "Loonaangifte betaalinformatie"

            Dim mailGegevens As New objMailGegevens

            If mailGegevens.ReadFile(listMailGegevens, objMailGegevens.eOptie.SerieLa, gebruiker.loginNaam) = True Then
                FillListView(frm, "SerieLa")
                Fase = 241
                frm.cmd_Toevoegen.Visible = False
                frm.cmd_Verwijder.Visible = False
                frm.cmd_VerwijderAll.Visible = False
                frm.txt_CC.Visible = False
                frm.lbl_CC.Visible = False
                frm.txt_Aan.Text = "Lijst van loonaangiften"
                frm.txt_Onderwerp.Text = "Loonaangifte <tijdvak> <klantnr+naam>"
                frm.txt_Onderwerp.Enabled = False
                frm.lsv_Bijlages.Height += 40
                Fase = 245

                ' The payment deadline comes from item 0 and is the same for every mail;
                ' CreateBody appends each item's reference and amount.
                frm.txt_Body.Text = "Geachte heer/mevrouw," + System.Environment.NewLine + System.Environment.NewLine + _
                    "Wij hebben uw loonaangifte samengesteld en ingediend." + System.Environment.NewLine + _
                    "Het bedrag moet ontvangen zijn op " + listMailGegevens(0).OntvangstBetalingUiterlijk + "." + System.Environment.NewLine + System.Environment.NewLine + _
                    "Belastingdienst IBAN: NL86INGB0002445588 BIC: INGBNL2A." + System.Environment.NewLine + _
                    "Vanaf G-rekening: IBAN: NL78INGB0000444040 BIC: INGBNL2A." + System.Environment.NewLine + _
                    System.Environment.NewLine + "Deze e-mail is geautomatiseerd vervaardigd en daarom niet ondertekend." + System.Environment.NewLine + System.Environment.NewLine + _
                    "Hieronder vindt u de informatie voor het betalen."
            End If
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - SetSerieLaInstellingen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds columns and rows for the given mode, compared upper-cased. The rows follow
    ''' listMailGegevens order, which lsv_Bijlages_Click depends on.
    ''' </summary>
    Sub FillListView(ByVal frm As frm_Mail, ByVal optie As String)
        Dim item As objMailGegevens
        Dim listItem As ListViewItem
        Dim fileNaam As String

        Try
            Fase = 0
            ErBnaam = ""

            frm.lsv_Bijlages.Columns.Clear()
            frm.lsv_Bijlages.Items.Clear()

            ' Series modes show one row per mail item; every other value, such as "Overig", lists
            ' item 0's attachment paths in one column.
            If optie.ToUpper = "SERIELA" Then
                frm.lsv_Bijlages.Columns.Add("Bedrijf", 200)
                frm.lsv_Bijlages.Columns.Add("Betalingskenmerk", 150)
                frm.lsv_Bijlages.Columns.Add("Bedrag", 100)
                frm.lsv_Bijlages.Columns.Add("E-mail", 150)
                For Each mailItem As objMailGegevens In listMailGegevens
                    listItem = New ListViewItem(mailItem.WerkgeverNummer, 0)
                    listItem.SubItems.Add(mailItem.BetaalKenmerk)
                    listItem.SubItems.Add(mailItem.Bedrag)
                    listItem.SubItems.Add(mailItem.Email)
                    frm.lsv_Bijlages.Items.Add(listItem)
                Next

            ElseIf optie.ToUpper = "SERIEJO" Then
                frm.lsv_Bijlages.Columns.Add("Werknemer", 140)
                frm.lsv_Bijlages.Columns.Add("E-mail", 140)
                frm.lsv_Bijlages.Columns.Add("Bijlage", 320)

                For Each mailItem As objMailGegevens In listMailGegevens
                    listItem = New ListViewItem(mailItem.WerkNemerNaam, 0)
                    listItem.SubItems.Add(mailItem.Email)
                    listItem.SubItems.Add(mailItem.Attachment)
                    frm.lsv_Bijlages.Items.Add(listItem)
                Next

            ElseIf optie.ToUpper = "SERIEPRINTENSLIPS" Then
                frm.lsv_Bijlages.Columns.Add("Werknemer", 140)
                frm.lsv_Bijlages.Columns.Add("E-mail", 140)
                frm.lsv_Bijlages.Columns.Add("Bijlage", 150)
                frm.lsv_Bijlages.Columns.Add("Werkgever", 100)

                For Each mailItem As objMailGegevens In listMailGegevens
                    listItem = New ListViewItem(mailItem.WerkNemerNaam, 0)
                    listItem.SubItems.Add(mailItem.Email)
                    listItem.SubItems.Add(mailItem.Attachment)
                    listItem.SubItems.Add(mailItem.WerkgeverNummer)
                    frm.lsv_Bijlages.Items.Add(listItem)
                Next

            Else
                ' Width minus 10 leaves room for the list view border.
                frm.lsv_Bijlages.Columns.Add("Bijlage", frm.lsv_Bijlages.Width - 10)
                For Each fileNaam In Me.listMailGegevens(0).listAttachments
                    frm.lsv_Bijlages.Items.Add(fileNaam)
                Next

            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - FillListView"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True, after telling the user the settings are still the defaults, only when the
    ''' sender text exactly equals the literal address here; the comparison is case-sensitive.
    ''' </summary>
    Private Function CheckIfDefault() As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            If txt_AfzEmail.Text = "u@uwbedrijf.nl" Then
                MessageBox.Show("Uw mailinstellingen staan nog op de default instellingen, inclusief fictief e-mailadres. Pas ze aan voordat u op versturen klikt", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - CheckIfDefault"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub frm_Mail_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Raises the window above others once it is first shown.
            Me.BringToFront()
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - frm_Mail_Shown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends one series mail with a new Smtp object and logs the result; a mail is marked sent only
    ''' when Send returns True.
    ''' </summary>
    Private Sub VerzendEenMailVanSerie(ByVal mailItem As objMailGegevens, ByVal frm As frm_MailLog, ByVal optie As String, _
                                       ByRef tellerSuccesvol As Integer, ByRef tellerFailed As Integer)
        Dim mail As MailBee.SmtpMail.Smtp = Nothing
        Dim server As MailBee.SmtpMail.SmtpServer
        Dim bericht As String

        Try
            server = SetSMTPSettings()
            mail = New MailBee.SmtpMail.Smtp
            mail.SmtpServers.Add(server)
            ' From.Email is set after AsString, so the sender address that stays is the text box
            ' value, with the name from txt_AfzNaam.
            mail.From.AsString = mailInstellingen.afzender
            mail.From.Email = txt_AfzEmail.Text
            mail.From.DisplayName = txt_AfzNaam.Text
            mail.MaxThreadCount = 1
            ' "GEEN E-MAIL!" in any letter case, or an address CheckEmail rejects, counts as
            ' failed without sending. MailVerzonden is left as it was, so a later run tries the
            ' item again.
            If mailItem.Email.ToUpper = "GEEN E-MAIL!" Then
                tellerFailed += 1
                ' WerkNemerNaam is Nothing or empty for SERIELA items, so the " Wn: " part is left
                ' out.
                frm.txt_Log.Text += "FOUT Wg: " + mailItem.WerkgeverNummer + If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " + mailItem.WerkNemerNaam) + " Geen e-mailadres" + System.Environment.NewLine
                ' Moving the caret to the end and scrolling keeps the newest line visible; Refresh
                ' repaints because the loop runs on the UI thread.
                frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                frm.txt_Log.ScrollToCaret()
                frm.Refresh()
            ElseIf Not CheckEmail(mailItem.Email, False) Then
                tellerFailed += 1
                frm.txt_Log.Text += "FOUT Wg: " + mailItem.WerkgeverNummer + If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " + mailItem.WerkNemerNaam) + " Foutief e-mailadres" + System.Environment.NewLine
                frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                frm.txt_Log.ScrollToCaret()
                frm.Refresh()
            Else
                VulMailAan(mail, mailItem)
                ' No CC is added for series mails, but the BCC field applies to each one.
                VulMailBcc(mail)

                Select Case optie
                    Case "SERIELA"
                        bericht = CreateBody(mailItem)
                        mail.BodyPlainText = bericht
                        mail.Message.Subject = "Loonaangifte " & mailItem.NaamTijdvak & " - " & mailItem.WerkgeverNummer
                    Case "SERIEPRINTENSLIPS"
                        mail.BodyPlainText = txt_Body.Text
                        ' The subject ends in the file name after the last backslash: "C:\x\Jan
                        ' 2024.pdf" gives "Salarisspecificatie Jan 2024.pdf". Without a backslash
                        ' LastIndexOf is -1, so the whole string is used.
                        mail.Message.Subject = "Salarisspecificatie " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                    Case "SERIEPRINTENKOSTPRIJS"
                        mail.BodyPlainText = txt_Body.Text
                        mail.Message.Subject = "Kostprijsspecificatie " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                    Case "SERIEJO"
                        mail.BodyPlainText = txt_Body.Text
                        mail.Message.Subject = "Jaaropgaaf " & mailItem.Attachment.Substring(mailItem.Attachment.LastIndexOf("\") + 1)
                    Case Else
                        mail.BodyPlainText = txt_Body.Text
                        mail.Message.Subject = txt_Onderwerp.Text
                End Select

                If mailItem.Attachment <> Nothing Then
                    ' Cleared first so the mail carries only this item's file.
                    mail.Message.Attachments.Clear()
                    mail.Message.Attachments.Add(mailItem.Attachment)
                End If

                If mail.Send() Then
                    mailItem.MailVerzonden = True
                    tellerSuccesvol += 1
                    frm.txt_Log.Text += "Wg: " + mailItem.WerkgeverNummer + If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " + mailItem.WerkNemerNaam) + "    mail verstuurd naar " + mailItem.Email + System.Environment.NewLine
                    frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                    frm.txt_Log.ScrollToCaret()
                    frm.Refresh()
                Else
                    tellerFailed += 1
                    frm.txt_Log.Text += "FOUT Wn: " + mailItem.WerkNemerNaam + " email " + mailItem.Email + System.Environment.NewLine
                    frm.txt_Log.Select(frm.txt_Log.TextLength, 0)
                    frm.txt_Log.ScrollToCaret()
                    frm.Refresh()
                End If
            End If
            mail.Dispose()

        Catch ex As Exception
            tellerFailed += 1
            frm.txt_Log.Text += "FOUT Wg: " + mailItem.WerkgeverNummer + If(mailItem.WerkNemerNaam = Nothing, "", " Wn: " + mailItem.WerkNemerNaam) + " " + ex.Message + System.Environment.NewLine
            If mail IsNot Nothing Then mail.Dispose()
            ErModule = "LogiMail - frm_Mail - VerzendEenMailVanSerie"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores a new sender address only when the text is not empty, differs from both stored
    ''' values, and CheckEmail accepts it.
    ''' </summary>
    Private Sub txt_Afzender_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AfzEmail.Leave
        Try
            Dim txt = txt_AfzEmail.Text
            If txt <> "" And
                txt <> mailInstellingen.afzender And
                txt <> mailInstellingen.afzenderDisplayName Then
                If CheckEmail(txt_AfzEmail.Text, True) Then
                    mailInstellingen.afzender = txt_AfzEmail.Text
                End If
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - txt_Afzender_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads text 1 into the body. TekstGewijzigd is cleared afterwards because the load itself
    ''' fired TextChanged.
    ''' </summary>
    Private Sub btn_T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T1.Click
        Try
            LeesMailTekst(1)
            TekstGewijzigd = False
            KnopNr = 1
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T1_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Reads Pad &amp; "mailtekstN.kop" into the body; MailNr 3 reads "mailtekst3.kop". The body is
    ''' cleared first, so a missing file leaves it empty.
    ''' </summary>
    Private Sub LeesMailTekst(ByVal MailNr As Integer)
        Dim bestandsNaam As String
        Dim MailTekst As String
        Try
            bestandsNaam = Pad & "mailtekst" + MailNr.ToString + ".kop"
            ErBnaam = bestandsNaam

            ' Set before reading, so a later save targets the same file even when it does not
            ' exist yet.
            TekstGetal = MailNr
            txt_Body.Text = ""

            If File.Exists(bestandsNaam) Then
                Dim sr As StreamReader = File.OpenText(bestandsNaam)
                MailTekst = sr.ReadToEnd
                sr.Close()
                txt_Body.Text = MailTekst
            End If

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - LeesMailTekst"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Only edits made during this stay in the body count as changes.
    ''' </summary>
    Private Sub txt_Body_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Body.GotFocus
        TekstGewijzigd = False
    End Sub
    ''' <summary>
    ''' Offers to save an edited stored text; as that prompt takes the click, it then sends over
    ''' SMTP when the mouse was over the send button.
    ''' </summary>
    Private Sub txt_Body_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Body.LostFocus
        Dim MetSend As Boolean

        Try
            ' BovenSend is copied before the modal save prompt, so the decision uses the value
            ' from the moment focus left the body.
            MetSend = BovenSend
            If TekstGewijzigd = True And KnopNr <> 0 Then
                OpslaanMailTekstGewijzigd()
                If MetSend = True Then
                    cmd_SmtpSend_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - Body_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Body_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Body.TextChanged
        Try
            TekstGewijzigd = True

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - txt_Body_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Sub btn_T2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T2.Click
        Try
            LeesMailTekst(2)
            TekstGewijzigd = False
            KnopNr = 2
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T2_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btn_T3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T3.Click
        Try
            LeesMailTekst(3)
            TekstGewijzigd = False
            KnopNr = 3
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T3_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btn_T4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T4.Click
        Try
            LeesMailTekst(4)
            TekstGewijzigd = False
            KnopNr = 4
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T4_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btn_T5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T5.Click
        Try
            LeesMailTekst(5)
            TekstGewijzigd = False
            KnopNr = 5
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T5_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the greeting plus item 0's BodyTekst. KnopNr 0 keeps txt_Body_LostFocus from
    ''' offering to save, while TekstGetal keeps its last value.
    ''' </summary>
    Private Sub btn_T0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T0.Click
        Try
            txt_Body.Text = "Geachte heer/mevrouw," + System.Environment.NewLine + System.Environment.NewLine + _
                                    listMailGegevens(0).BodyTekst
            KnopNr = 0
        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T0_Click"
            ErPres()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Result As DialogResult = MessageBox.Show(Me, "Message with Help file.", "Help Caption", MessageBoxButtons.OK, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, _
            CType(0, MessageBoxOptions), "https://www.payrollhelp.example/html/helpdesk/fout_2.htm")

        Catch ex As Exception
            ErModule = "LogiMail - frm_Mail - btn_T0_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Together with MouseLeave this keeps BovenSend True only while the pointer is over the SMTP
    ''' button.
    ''' </summary>
    Private Sub cmd_SmtpSend_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SmtpSend.MouseHover
        BovenSend = True
    End Sub

    Private Sub cmd_SmtpSend_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_SmtpSend.MouseLeave
        BovenSend = False
    End Sub
End Class
