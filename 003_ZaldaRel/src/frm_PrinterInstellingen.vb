Imports LogiSal
Imports LogiSal.GeneralFunctions

Partial Public Class frm_PrinterInstellingen
    ''' <summary>
    ''' The same settings object is filled by ReadFile when the form loads and written back by
    ''' WriteFile when it closes, so any field the form does not show keeps its loaded value.
    ''' </summary>
    Dim mailSettings As New objMailInstellingen
    ''' <summary>
    ''' True only while Load fills the controls. It stops the SMTP advice box and the server-name
    ''' defaults from firing in reaction to values set in code.
    ''' </summary>
    Dim formLoad As Boolean = False

    ''' <summary>
    ''' Copies every control back into the mail settings and the general settings and saves both.
    ''' Closing is the only place anything is saved, including a printer picked with
    ''' cmd_PrinterSelect.
    ''' </summary>
    Private Sub frm_PrinterInstellingen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            mailSettings.smtpServer = txt_ServerNaam.Text
            mailSettings.smtpGebruikersNaam = txt_GebruikersNaam.Text
            mailSettings.smtpWachtWoord = txt_WachtWoord.Text
            mailSettings.afzender = txt_EmailAfzender.Text
            mailSettings.afzenderDisplayName = txt_EmailAfzenderDisplayName.Text
            mailSettings.bcc = txt_Bcc.Text
            ' Saves the list index, not the port number. With nothing selected this is "-1", and
            ' Load later parses that back into an empty selection.
            mailSettings.poortIndex = lst_Poorten.SelectedIndex.ToString
            mailSettings.authenticatie = chk_Authenticatie.Checked
            mailSettings.tlsStart = chk_SslUseStartTls.Checked
            ' Load treats every value except "ONVEILIG" as checked, so an empty or unknown stored
            ' value reopens with the box ticked.
            mailSettings.extraBeveiliging = If(chk_EmailVeilig.Checked = False, "ONVEILIG", "VEILIG")
            ' The mail file is written first. If it throws, the catch block is reached before
            ' instellingen is written.
            mailSettings.WriteFile()
            If chk_EmailSmtp.Checked Then
                ' Load compares against this exact "SMTPMAIL" text to decide whether the SMTP box
                ' starts ticked.
                instellingen.smtpMail = "SMTPMAIL"
            Else
                instellingen.smtpMail = ""
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "frm_PrinterInstellingen_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_PrinterInstellingen_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' The designer sets KeyPreview, so the form sees these keys before the focused
            ' control. Enter is turned into Tab to move to the next field.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/E-mail_instellingen.htm")
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "frm_PrinterInstellingen_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_PrinterInstellingen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""
            ' ditJaar is appended to the caption, which replaces the designer's title.
            Me.Text = "Instellen printer en e-mail " & ditJaar.ToString

            SetToolTips()
            Application.EnableVisualStyles()
            formLoad = True
            ' Start with the dependent fields disabled. They are re-enabled below from the stored
            ' SMTP and authentication choices.
            txt_ServerNaam.Enabled = False
            txt_GebruikersNaam.Enabled = False
            txt_WachtWoord.Enabled = False
            txt_EmailAfzender.Enabled = False
            lst_Poorten.Enabled = False
            mailSettings.ReadFile()
            txt_ServerNaam.Text = mailSettings.smtpServer
            txt_GebruikersNaam.Text = mailSettings.smtpGebruikersNaam
            txt_WachtWoord.Text = mailSettings.smtpWachtWoord
            txt_EmailAfzender.Text = mailSettings.afzender
            txt_EmailAfzenderDisplayName.Text = mailSettings.afzenderDisplayName
            ' The stored values "0" and "1" are shown as an empty Bcc box, so closing the form
            ' saves them as "".
            If mailSettings.bcc = "0" Or mailSettings.bcc = "1" Then
                txt_Bcc.Text = ""
            Else
                txt_Bcc.Text = mailSettings.bcc
            End If
            ' This selection fires lst_Poorten_SelectedIndexChanged, which sets the TLS box by
            ' port. The next lines must follow it so the stored tlsStart overrides that automatic
            ' choice. A value that is not a number throws here and skips the rest of loading.
            lst_Poorten.SelectedIndex = Integer.Parse(mailSettings.poortIndex)
            chk_Authenticatie.Checked = mailSettings.authenticatie
            chk_SslUseStartTls.Checked = mailSettings.tlsStart
            ' Called directly because setting Checked to its current value raises no event.
            ' Calling it keeps username and password enabled exactly when authentication is on.
            chk_Authenticatie_CheckedChanged(Me, e)

            lbl_Printer.Text = "Standaard printer = " &
                instellingen.printerNaam
            Fase = 10
            Fase = 20
            ' Setting chk_EmailSmtp.Checked fires its handler, but that handler returns early
            ' while formLoad is True. The enabling it would have done is therefore repeated at the
            ' end of this method.
            If instellingen.smtpMail = "SMTPMAIL" Then
                chk_EmailSmtp.Checked = True
            Else
                chk_EmailSmtp.Checked = False
            End If
            If mailSettings.extraBeveiliging = "ONVEILIG" Then
                chk_EmailVeilig.Checked = False
            Else
                chk_EmailVeilig.Checked = True
            End If
            txt_ServerNaam.Enabled = chk_EmailSmtp.Checked
            chk_Authenticatie.Enabled = chk_EmailSmtp.Checked
            txt_EmailAfzender.Enabled = chk_EmailSmtp.Checked
            txt_Bcc.Enabled = chk_EmailSmtp.Checked
            lst_Poorten.Enabled = chk_EmailSmtp.Checked
            ' Clearing the flag only at the end keeps all the programmatic changes above from
            ' showing the advice box or resetting the port.
            formLoad = False
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "frm_PrinterInstellingen_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_PrinterSelect_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles cmd_PrinterSelect.Click
        ' Selection, page ranges, current page and print-to-file are turned off, so the dialog is
        ' used only to pick a printer.
        Dim PrintDialog As New PrintDialog()

        Try
            Fase = 0
            ErBnaam = ""

            PrintDialog.AllowSelection = False
            PrintDialog.AllowSomePages = False
            PrintDialog.AllowCurrentPage = False
            PrintDialog.AllowPrintToFile = False

            If PrintDialog.ShowDialog() = DialogResult.OK Then
                ' Only OK changes the printer name. It is kept in instellingen and reaches disk
                ' when FormClosing calls WriteFile.
                instellingen.printerNaam = PrintDialog.PrinterSettings.PrinterName
                lbl_Printer.Text = "Standaard printer = " &
                    instellingen.printerNaam
            End If
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "cmd_PrinterSelect_Click"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Close raises FormClosing, where all values are saved.
            Me.Close()
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub chk_Authenticatie_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Authenticatie.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            ' Username and password follow only this box. The SMTP box does not toggle them.
            txt_GebruikersNaam.Enabled = chk_Authenticatie.Checked
            txt_WachtWoord.Enabled = chk_Authenticatie.Checked
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "chk_Authenticatie_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub chk_EmailSmtp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_EmailSmtp.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            ' During Load no advice is shown and enabling is skipped. Load sets the enabled states
            ' itself after reading the stored values.
            If formLoad Then Exit Sub
            ' The advice box appears each time the user ticks SMTP, not when it is unticked.
            If chk_EmailSmtp.Checked Then
                MessageBox.Show("Wij adviseren te e-mailen via een gmail-account." &
                Environment.NewLine &
                "De mails komen dan bij uw Verzonden Mails te staan. SelnoDor bewaart geen historie." &
                Environment.NewLine &
                "Als u mailt via uw eigen smtp-adres dan adviseren u altijd een bcc naar een eigen e-mailadres te sturen.",
                applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            txt_ServerNaam.Enabled = chk_EmailSmtp.Checked
            chk_Authenticatie.Enabled = chk_EmailSmtp.Checked
            txt_EmailAfzender.Enabled = chk_EmailSmtp.Checked
            txt_Bcc.Enabled = chk_EmailSmtp.Checked
            lst_Poorten.Enabled = chk_EmailSmtp.Checked

        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "chk_EmailSmtp_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        ' A new ToolTip is created on each call. Load calls this once per form instance.
        Dim buttonToolTip As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            'printer en email tooltips
            buttonToolTip.SetToolTip(cmd_PrinterSelect, "Klik hier om de " _
                    & "standaard printer in te stellen")
            buttonToolTip.SetToolTip(txt_ServerNaam, "Bijvoorbeeld: smtp." _
                    & "upcmail.nl (informeer bij uw provider)")
            buttonToolTip.SetToolTip(chk_Authenticatie, "Hiermee emailt " _
                    & "u rechtstreeks over de server (mits beschikbaar). " _
                    & "U kunt verzonden mails niet raadplegen. " _
                    & "Raadpleeg de helpdesk als u hulp nodig heeft. ")
            buttonToolTip.SetToolTip(txt_EmailAfzender, "Bijvoorbeeld: MijnBedrijf <loonadministratie@mjinbedrijf.nl>")
            buttonToolTip.SetToolTip(txt_Bcc, "Bcc versturen (bijvoorbeeld naar uw eigen e-mailadres)")
        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "SetToolTips"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_Poorten_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_Poorten.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""

            ' Port 465 turns the TLS box off; 587 and every other entry (25, 2626) turn it on.
            ' After the selection is cleared, SelectedItem is Nothing, so ToString throws and the
            ' catch block handles it.
            If lst_Poorten.SelectedItem.ToString = "465" Then
                chk_SslUseStartTls.Checked = False
            ElseIf lst_Poorten.SelectedItem.ToString = "587" Then
                chk_SslUseStartTls.Checked = True
            Else 'anders bij alle ister waarde 2626
                chk_SslUseStartTls.Checked = True
            End If

        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "lst_Poorten_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_ServerNaam_TextChanged(sender As Object, e As EventArgs) Handles txt_ServerNaam.TextChanged
        Try
            Fase = 0
            ErBnaam = ""

            ' TextChanged fires on every keystroke, so the defaults apply as soon as the text
            ' exactly equals "smtp.gmail.com". The comparison is case-sensitive.
            If formLoad = False Then
                If txt_ServerNaam.Text = "smtp.gmail.com" Then
                    ' Index 2 is "465" in the designer's list. Selecting it fires
                    ' SelectedIndexChanged, which also unchecks TLS, matching the next line.
                    lst_Poorten.SelectedIndex = 2       'default poort 
                    chk_Authenticatie.Checked = True
                    chk_SslUseStartTls.Checked = False  'tls uitschakelen
                End If
            End If

        Catch ex As Exception
            ErModule = "SelnoDor Hoofdmenu - frm_PrinterInstellingen - " &
                "txt_ServerNaam_TextChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
