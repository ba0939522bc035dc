Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Shows the payment statement in a print-preview control and lets the user print it, pick a
''' printer, save it as a PDF or mail it. The caller must set SetKasstaatData and PrintOpties before
''' the form loads. Load builds the single shared report from them through PrintActies and
''' FillTableRange, and only then hands it to the preview. Print, PDF and e-mail all use that same
''' report, and the PDF and e-mail paths share one password rule driven by WG(39) and the flag at
''' position 40 of WG(40). On closing, the form either reopens frm_06BetaalSlipPeriode or, after
''' Einde, closes it together with frm_06WerkgeverKies.
''' </summary>
Public Class frm_06PrintKasStaat

    ''' <summary>
    ''' Print options: department filter, extra date column and SEPA settings. PrintActies,
    ''' FillTableRange and cmd_Email_Click read them, so PrintOpties must be set before Load runs.
    ''' </summary>
    Private kasStaatPrintOpties As objBetalenPrintOpties
    ''' <summary>
    ''' Statement data: title, employer, rows and totals. It must be set through SetKasstaatData
    ''' before Load, because Load reads its members without a null check.
    ''' </summary>
    Private kasStaatGegevens As objBetalenPrintGegevens
    Private reportFunctions As New ReportFunctions
    ''' <summary>
    ''' The one document built during Load and reused unchanged for printing, the print dialog, PDF
    ''' export and e-mail.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    ''' <summary>
    ''' True while Ctrl is held, tracked by KeyDown and KeyUp, so that MouseWheel zooms only while
    ''' Ctrl is down; KeyPreview on the form lets these key events reach the form first.
    ''' </summary>
    Private CtrlIsIn As Boolean

    Public WriteOnly Property SetKasstaatData As objBetalenPrintGegevens
        Set(value As objBetalenPrintGegevens)
            kasStaatGegevens = value
        End Set
    End Property

    Public WriteOnly Property PrintOpties As objBetalenPrintOpties
        Set(value As objBetalenPrintOpties)
            kasStaatPrintOpties = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with GetReportPosition in Load. The shared quitingApplication flag picks the route:
    ''' once cmd_Einde sets it, the period and employer forms are closed; otherwise (Terug or the
    ''' window's close box) a fresh frm_06BetaalSlipPeriode is shown.
    ''' </summary>
    Private Sub frm_PrintKasStaat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SetReportPosition(Me)
            If Not quitingApplication Then
                Dim ks06KasstaatPeriode As New frm_06BetaalSlipPeriode
                ks06KasstaatPeriode.Show()
            Else
                CloseForm("frm_06BetaalSlipPeriode")
                CloseForm("frm_06WerkgeverKies")
            End If
        Catch ex As Exception
            ' Every handler in this form writes its own name into ErModule before calling ErPres,
            ' so keep that text in step when renaming a handler.
            ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKasStaat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fase and ErBnaam are shared state that each handler clears on entry and sets again
            ' before the steps that may fail.
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so focus moves to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the help page for this screen.
                Help.ShowHelp(Me, "https://helpdesk.example/html/helpdesk/Kasstaat.htm")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Ctrl is only recorded and swallowed here; KeyUp clears the flag again.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Next Then
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Prior Then
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKasStaat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Releasing Ctrl ends wheel zooming; no other key touches the flag.
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: button colours first, then tooltips, preview buttons and the saved
    ''' position, then the default layout items and margins. PrintActies fills report next, and only
    ''' after that is report attached to the preview.
    ''' </summary>
    Private Sub frm_PrintKasStaat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim reportItems As New ReportLayOutItems
        Try
            Cursor = Cursors.WaitCursor
            Fase = 123
            Dim Kb As Integer
            Dim ii As Integer
            Dim Jj As Integer
            Dim kleur As String = instellingen.KnoppenHoofdmenu
            ' KnoppenHoofdmenu is a slash-separated settings string, and the number after /KNO
            ' becomes the button colour. Example: for "/KNO255/", Jj = 1 + 3 = 4 and ii = 8 (both
            ' from the 1-based InStr), so Substring(4, 8 - 4 - 1) reads "255".
            Jj = InStr(kleur, "/KNO", 0) + 3
            ii = InStr(Jj + 1, kleur, "/", 0)
            Kb = ConvertToInt32(kleur.Substring(Jj, ii - Jj - 1))
            ' A value of 123456 makes the code read the number after /EUR instead, using the same
            ' parsing.
            If Kb = 123456 Then
                Jj = InStr(kleur, "/EUR", 0) + 3
                ii = InStr(Jj + 1, kleur, "/", 0)
                Kb = ConvertToInt32(kleur.Substring(Jj, ii - Jj - 1))
            End If
            ' FromOle reads the integer as an OLE colour with red in the low byte, so 255 gives
            ' pure red.
            cmd_Print.BackColor = System.Drawing.ColorTranslator.FromOle(Kb)
            cmd_Setup.BackColor = System.Drawing.ColorTranslator.FromOle(Kb)
            cmd_PDF.BackColor = System.Drawing.ColorTranslator.FromOle(Kb)
            cmd_Email.BackColor = System.Drawing.ColorTranslator.FromOle(Kb)
            cmd_Terug.BackColor = System.Drawing.ColorTranslator.FromOle(Kb)
            cmd_Einde.BackColor = System.Drawing.ColorTranslator.FromOle(Kb)

            Fase = 129
            ' The form and every preview panel and toolbar are painted white.
            BackColor = Color.White
            cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            cpp_PrintPreview.PreviewPane.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ContentPanel.BackColor = Color.White

            SetToolTips()
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            ' The same layout object first sets the margins and is then passed to PrintActies,
            ' which keeps changing it.
            reportItems = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, reportItems)
            PrintActies(reportItems)
            cpp_PrintPreview.Document = report
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_Load"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Zooms only while Ctrl is held. A negative Delta (wheel turned toward the user) zooms out;
    ''' zero or a positive Delta zooms in.
    ''' </summary>
    Private Sub frm_PrintKasStaat_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0
            ErBnaam = ""
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintKasStaat_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Keeps the preview sized to the form on every resize, including the maximised start.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - frm_PrintKasStaat_Resize"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds report from top to bottom. reportItems is one mutable layout object, and each AddText
    ''' uses whatever position, font and flags are set on it at that moment. Settings therefore
    ''' carry over to later calls, and the order of assignments matters.
    ''' </summary>
    Private Sub PrintActies(ByVal reportItems As ReportLayOutItems)
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 711
            report.DocumentInfo.Title = "SelnoDor Betalen"
            report.DocumentInfo.Subject = "Betaalstaat"
            ' Pages are scaled to fit the printer, on portrait A4.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.ScaleToPrinter
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
            Fase = 3
            ' Header and footer data come from the globals Kop and SV; SV(10) and SV(20) are
            ' trimmed and joined as the second argument.
            GetHeaderFooterGegevens(Kop, Trim(SV(10)) & Trim(SV(20)))
            reportFunctions.SetHeaderFooter(report, reportItems, Kop, SV)

            reportItems.positionLeft = 20
            reportItems.fontBold = True
            ' Bold title line with today's date and the current time, both in the current
            ' culture's short formats.
            reportFunctions.AddText(report, reportItems, kasStaatGegevens.titel & "           Geprint " & Date.Today.ToShortDateString & " " & DateTime.Now.ToShortTimeString)

            reportItems.positionToPreviousControl = True
            ' Still bold from the title line, and placed relative to the previous control.
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.fontBold = True
            reportItems.positionLeft = 36
            ' The employer name goes on the same line as "Werkgever:", moved to position 36.
            reportItems.positionOnSameLine = True
            reportFunctions.AddText(report, reportItems, kasStaatGegevens.naamWerkgever)

            ' Bold and same-line are switched off so the following lines stack under each other at
            ' position 20.
            reportItems.fontBold = False
            reportItems.positionLeft = 20
            reportItems.positionOnSameLine = False
            reportFunctions.AddText(report, reportItems, kasStaatGegevens.printPeriodeRegel)

            ' A non-zero afdeling adds one line of text, which is why the table top moves from 50
            ' to 60 below.
            If kasStaatPrintOpties.afdeling <> 0 Then
                reportFunctions.AddText(report, reportItems, "Beperkt tot afdeling " & kasStaatPrintOpties.afdeling)
            End If

            Dim tableName As String = "Kasstaat"
            ' FillTableRange later finds the table by this name, so the two names must match.
            reportItems.tableName = tableName
            reportItems.positionLeft = 10
            ' The table uses an absolute top position rather than one relative to the text above.
            reportItems.positionToPreviousControl = False
            reportItems.fontSize = 6
            If kasStaatPrintOpties.afdeling = 0 Then
                reportItems.positionTop = 50
            Else
                reportItems.positionTop = 60
            End If
            ' Widths, headers and alignment must have the same length. With kolomMaakDatum there
            ' are nine columns, and FillTableRange writes column 8 only under the same flag. Only
            ' the Bedrag column is right-aligned.
            If kasStaatPrintOpties.kolomMaakDatum Then
                reportItems.tableColumnWidths = {"10mm", "8mm", "18mm", "30mm", "25mm", "30mm", "16mm", "35mm", "18mm"}
                reportItems.tableColumnHeaders = {"Wn", "Per", "PerDatum", "Naam", "Woonplaats", "Rekening", "Bedrag", "Omschrijving", "Gemaakt"}
                reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, _
                                         C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, _
                                         C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left}
            Else
                reportItems.tableColumnWidths = {"10mm", "8mm", "18mm", "30mm", "25mm", "30mm", "16mm", "35mm"}
                reportItems.tableColumnHeaders = {"Wn", "Per", "PerDatum", "Naam", "Woonplaats", "Rekening", "Bedrag", "Omschrijving"}
                reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, _
                                         C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, _
                                         C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left}
            End If

            ' AddTable creates the empty table, and FillTableRange then writes the rows into it by
            ' name.
            reportFunctions.AddTable(report, reportItems)
            FillTableRange(report, tableName, kasStaatGegevens)
            ' From here the text follows the table: two blank lines, then 8-point summary lines.
            reportItems.positionToPreviousControl = True
            reportFunctions.AddLegeRegel(report, reportItems, 2)
            reportItems.fontSize = 8
            ' SEPA lines appear only when a SEPA file is made. The file path is printed only when
            ' sepaPrintBestandsLocatie is set as well.
            If kasStaatPrintOpties.maakSepabestand Then
                If kasStaatPrintOpties.sepaPrintBestandsLocatie Then
                    reportFunctions.AddText(report, reportItems, "SEPA-bestand naam en locatie " & kasStaatPrintOpties.sepaBestandsNaam)
                End If
                reportFunctions.AddText(report, reportItems, "Betaaldatum: " & kasStaatPrintOpties.sepaBetaalDatum)
            End If
            ' Cash and bank totals are always printed with two decimals, whether or not a SEPA
            ' file is made.
            reportFunctions.AddText(report, reportItems, "Per kas: " & GeneralFunctions.FormatNumber(kasStaatGegevens.totaalPerKas, 2))
            reportFunctions.AddText(report, reportItems, "Per bank: " & GeneralFunctions.FormatNumber(kasStaatGegevens.totaalPerBank, 2))
            If kasStaatPrintOpties.maakSepabestand Then
                reportFunctions.AddText(report, reportItems, "Aantal posten: " & kasStaatGegevens.aantalPostenSepa)
                reportFunctions.AddText(report, reportItems, "IBAN werkgever: " & kasStaatGegevens.ibanWerkgever)
                ' When skipped entries are reported, a warning and the meaning of the *** marker
                ' in the account column are added.
                If kasStaatGegevens.aantalOvergeslagenInSepa Then
                    reportFunctions.AddText(report, reportItems, "Er zijn 1 of meer posten overgeslagen! Zie kolom bankrekening.")
                    reportFunctions.AddText(report, reportItems, "*** = Werknemer uitgezonderd van Sepa")
                End If
                reportFunctions.AddText(report, reportItems, "Let op: Als u betaalt met Rabo dan kiest u bij Telebankieren niet voor SEPA-xml maar voor Eurobestanden.")
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - PrintActies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints report directly. The button is disabled during the call so it cannot be pressed
    ''' twice.
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            cmd_Print.Enabled = False
            report.Print()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Closes without setting quitingApplication, so FormClosing reopens frm_06BetaalSlipPeriode.
    ''' </summary>
    Private Sub cmd_Terug_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - cmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports report to a PDF path built from Pad and WgNr, optionally with a password. It then
    ''' writes a mail job holding that PDF, plus the SEPA file when one is made, and starts the mail
    ''' program in Pad with the login name.
    ''' </summary>
    Private Sub cmd_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            Dim encryptieAangevraagd As Boolean = False
            ' WG(39) holds the stored PDF password, and character 40 of WG(40) is the don't-ask
            ' flag.
            Dim wachtwoord As String = WG(39)
            ' Padding keeps Substring(39, 1) from failing on a short WG(40); for example, a
            ' 10-character value becomes 50 long.
            If WG(40).Length < 40 Then
                WG(40) &= Space(40)
            End If
            ' When the flag is "1", no dialog is shown and the PDF is encrypted only if a stored
            ' password exists. Otherwise the user is asked.
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    encryptieAangevraagd = False
                Else
                    encryptieAangevraagd = True
                End If
            Else
                ' The password dialog opens with the stored password filled in.
                Dim frmW As New frm_PdfWachtwoord
                Fase = 12
                frmW.txtWw.Text = WG(39).Trim
                frmW.ShowDialog()
                Dim vlagGewijzigd As Boolean = False
                Dim nietVragen As String = "0"
                If frmW.ChkNietVragen.Checked Then nietVragen = "1"
                ' The don't-ask checkbox is written back into position 40 only when it differs
                ' from the stored flag.
                If WG(40).Substring(39, 1) <> nietVragen Then
                    WG(40) = VervangDeelString(WG(40), 40, nietVragen)
                    vlagGewijzigd = True
                End If
                ' SchrijfWgStam is called at most once per click: either for a changed password
                ' the user chose to keep, or for a flag change alone.
                If frmW.txtWw.Text.Trim <> WG(39).Trim And frmW.chkOpslaan.Checked Then
                    WG(39) = frmW.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf vlagGewijzigd Then
                    SchrijfWgStam()
                End If
                ' Any non-blank entry encrypts this export, even when the user did not save it.
                If frmW.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    encryptieAangevraagd = True
                    wachtwoord = frmW.txtWw.Text.Trim
                End If
            End If
            Dim listEmails As New List(Of objMailGegevens)
            Dim email As New objMailGegevens
            Fase = 10
            ' The name depends only on Pad and WgNr, so repeated mails for the same WgNr reuse the
            ' same path.
            Dim FullName = Pad & WgNr & "\LMail" & WgNr & "Betalen.pdf"
            If encryptieAangevraagd Then
                Fase = 18
                ' The password export sets the user password, blocks editing of content and
                ' annotations, allows copying and shows no options dialog.
                Dim pdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                pdfExporter.Document = report
                pdfExporter.Security.UserPassword = wachtwoord
                pdfExporter.Security.AllowEditContent = False
                pdfExporter.Security.AllowEditAnnotations = False
                pdfExporter.Security.AllowCopyContent = True
                pdfExporter.ShowOptions = False
                pdfExporter.Export(FullName)
            Else
                report.Export(FullName, True)
            End If
            email.Email = WG(10)
            email.Onderwerp = "Betaalstaat/bestand"
            email.BodyTekst = "Bijgaand uw " & email.Onderwerp
            email.listAttachments.Add(FullName)
            ' The SEPA file is attached by the name stored in the options, and only when a SEPA
            ' file is made.
            If kasStaatPrintOpties.maakSepabestand Then
                email.listAttachments.Add(kasStaatPrintOpties.sepaBestandsNaam)
            End If
            listEmails.Add(email)
            ' The mail job must be written before the mail program starts, because both use the
            ' same login name.
            email.WriteFile(listEmails, objMailGegevens.eOptie.PrintEmailAttachmentWait, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam holds the program path while the program is started.
            ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same password rule as cmd_Email_Click, but the user picks the path. Cancelling the
    ''' save dialog does nothing.
    ''' </summary>
    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click
        Dim bestand As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            sfd_SaveAsPdf.FileName = WgNr & "Betaalstaat.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The dialog starts in the folder from WG(36) when that folder exists, and otherwise
            ' in the root of C:.
            If IO.Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "C:" & "\"
            End If
            ' A padded copy is used only to choose the title. The title mentions the password when
            ' the flag is "1" and a password is stored; And evaluates both sides.
            Dim wrng As String = WG(40) & Space(40)
            If wrng.Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                sfd_SaveAsPdf.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                sfd_SaveAsPdf.Title = "Opslaan PDF"
            End If
            If sfd_SaveAsPdf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                bestand = sfd_SaveAsPdf.FileName
                ErBnaam = bestand
                Fase = 10
                Dim encryptieAangevraagd As Boolean = False
                Dim wachtwoord As String = WG(39)
                ' From here the steps mirror the e-mail handler: pad, check the flag, maybe ask,
                ' maybe save, then export with or without a password.
                If WG(40).Length < 40 Then
                    WG(40) &= Space(40)
                End If
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        encryptieAangevraagd = False
                    Else
                        encryptieAangevraagd = True
                    End If
                Else
                    Dim frmW As New frm_PdfWachtwoord
                    Fase = 12
                    frmW.txtWw.Text = WG(39).Trim
                    frmW.ShowDialog()
                    Dim vlagGewijzigd As Boolean = False
                    Dim nietVragen As String = "0"
                    If frmW.ChkNietVragen.Checked Then nietVragen = "1"
                    If WG(40).Substring(39, 1) <> nietVragen Then
                        WG(40) = VervangDeelString(WG(40), 40, nietVragen)
                        vlagGewijzigd = True
                    End If
                    If frmW.txtWw.Text.Trim <> WG(39).Trim And frmW.chkOpslaan.Checked Then
                        WG(39) = frmW.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf vlagGewijzigd Then
                        SchrijfWgStam()
                    End If
                    If frmW.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        encryptieAangevraagd = True
                        wachtwoord = frmW.txtWw.Text.Trim
                    End If
                End If
                If encryptieAangevraagd Then
                    Fase = 18
                    Dim pdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    pdfExporter.Document = report
                    pdfExporter.Security.UserPassword = wachtwoord
                    pdfExporter.Security.AllowEditContent = False
                    pdfExporter.Security.AllowEditAnnotations = False
                    pdfExporter.Security.AllowCopyContent = True
                    pdfExporter.ShowOptions = False
                    pdfExporter.Export(bestand)
                Else
                    Fase = 30
                    report.Export(bestand, True)
                End If
                Pause(2)
                Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - cmd_PDF_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the report's print dialog for choosing the printer and number of copies. The button
    ''' stays disabled while the dialog is open.
    ''' </summary>
    Private Sub cmd_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            report.PrintDialog()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Setup_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Sets the shared flag before closing, so FormClosing closes the other forms instead
            ' of reopening the period form.
            quitingApplication = True
            Me.Close()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per employee starting at row 1, leaving row 0 untouched, then a blank row and
    ''' a total row. Example: three employees fill rows 1 to 3, row 4 gets a blank in column 5, and
    ''' row 5 gets "Totaal" in column 5 and nettoTotaal in column 6.
    ''' </summary>
    Private Sub FillTableRange(ByVal report As C1.C1Preview.C1PrintDocument, ByVal tableName As String, _
                                           ByVal kasStaatGegevens As objBetalenPrintGegevens)
        Dim renderTable As C1.C1Preview.RenderTable = Nothing
        Dim rowIndex As Integer = 1
        Try
            Fase = 0
            ErBnaam = ""
            renderTable = reportFunctions.FindTable(report, tableName)

            ' Without a table of that name, the method returns without writing anything.
            If renderTable Is Nothing Then Exit Sub

            For Each gegevens As objWerknemerGegevens In kasStaatGegevens.listKasstaatGegevens
                With renderTable
                    .Cells(rowIndex, 0).Text = gegevens.nummer
                    .Cells(rowIndex, 1).Text = gegevens.periode
                    ' Slashes in the dates are shown as dashes.
                    .Cells(rowIndex, 2).Text = gegevens.periodeDatum.Replace("/", "-")
                    .Cells(rowIndex, 3).Text = gegevens.naam
                    .Cells(rowIndex, 4).Text = gegevens.woonPlaats
                    .Cells(rowIndex, 5).Text = gegevens.iban
                    .Cells(rowIndex, 6).Text = gegevens.bedrag
                    .Cells(rowIndex, 7).Text = gegevens.omschrijving
                    If kasStaatPrintOpties.kolomMaakDatum Then
                        .Cells(rowIndex, 8).Text = gegevens.gemaaktOp.Replace("/", "-")
                    End If
                End With
                rowIndex += 1
            Next
            renderTable.Cells(rowIndex, 5).Text = " "
            renderTable.Cells(rowIndex + 1, 5).Text = "Totaal"
            ' The total comes from nettoTotaal, not from adding up the rows written above, and is
            ' shown with two decimals.
            renderTable.Cells(rowIndex + 1, 6).Text = GeneralFunctions.FormatNumber(kasStaatGegevens.nettoTotaal, 2)
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - FillTableRange"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new ToolTip on each call; Load calls this once.
    ''' </summary>
    Private Sub SetToolTips()
        Dim toolTip As New ToolTip
        Try
            Fase = 0
            ErBnaam = ""
            ' VB treats Nothing as an empty string in string comparisons, so the printer name is
            ' shown only when it is neither empty nor "0".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTip.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTip.SetToolTip(cmd_Print, "Print")
            End If
            toolTip.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTip.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTip.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip.SetToolTip(cmd_Terug, "Terug")
            toolTip.SetToolTip(cmd_Einde, "Einde")
        Catch ex As Exception
            ErModule = "Kasstaat - frm_PrintKasStaat - SetToolTips"
            ErPres()
        End Try
    End Sub
End Class
