Imports LogiSal, LogiSal.GeneralFunctions, Journaal.ModJournaal

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one semicolon-separated export line with eight fields: JRNlaatste, BHP(10), a prefix
    ''' of grt(xT), xY, a date, the period, a description and the amount. The amount comes last and
    ''' has no trailing separator. Fase is updated before each step, so its value when an exception
    ''' occurs shows which field was being built.
    ''' </summary>
    Public Sub XXOSFinancials(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            Dim CSVregel As String = ""

            Fase = 2 : Oude = JRNlaatste.ToString : CSVregel += Oude & ";"

            Fase = 4 : CSVregel += BHP(10) & ";" 'Jaarnummer

            ' Strings.Left keeps only the first BHP(3) characters. Convert.ToInt32 throws if
            ' BHP(3) is not numeric, which lands in the Catch.
            Fase = 6 : CSVregel += Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";" 'Inclusief/Exclusief BTW/ geen BTW

            Fase = 8 : Oude = xY.ToString : CSVregel += Oude & ";" 'Unieke Journaalregel Tz-nummer

            Fase = 10
            ' Keuze 0 takes the date belonging to the period from PerList. Any other Keuze uses
            ' the single date DDtm.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If

            CSVregel += Oude & ";"

            Fase = 12 : Oude = xPerPr.ToString : CSVregel += Oude & ";"

            Fase = 14
            ' BHP(6) chooses the description: "0" or empty builds one from grt(xT), "1" gives a
            ' fixed text, and any other value is written literally. That last case is how a
            ' description typed in CmdExport reaches the line. For example, BHP(6) = "Loon maart"
            ' puts "Loon maart" in the field.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030 : Oude = "Salaris LogiSal"
            Else
                Fase = 1031 : Oude = BHP(6)
            End If

            CSVregel += Oude & ";"

            ' The amount passes through Bedrag, so the decimal and minus conventions in BHP(4) and
            ' BHP(5) apply to this field too.
            Fase = 16 : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal) : CSVregel += Oude

            Fase = 18 : ExpRegel = CSVregel : CSVregel = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXOSFinancials" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Formats an amount for export. The sign is taken off first, the absolute value is formatted
    ''' with two decimals, and the sign is then placed according to BHP(5). If BHP(4) is anything
    ''' other than 0, 1 or 2, no branch runs and the result is an empty string.
    ''' </summary>
    Public Function Bedrag(F As Double) As String
        Try
            Fase = 0 : ErBnaam = ""
            Dim MinusFoutief As Boolean
            Dim Bdr As String = ""

            If F < 0 Then MinusFoutief = True
            F = Math.Abs(F)

            ' BHP(4) 0 keeps the formatted text as is, 1 removes every dot, and 2 turns every dot
            ' into a comma.
            If Val(BHP(4)) = 0 Then
                Bdr = DoubleToDecs(F, 2)
            ElseIf Val(BHP(4)) = 1 Then
                Bdr = DoubleToDecs(F, 2).Replace(".", "")
            ElseIf Val(BHP(4)) = 2 Then
                Bdr = DoubleToDecs(F, 2).Replace(".", ",")
            End If

            ' BHP(5) 0 puts the minus in front; any other value puts it behind. For example, -12.5
            ' with BHP(5) = 1 becomes the formatted 12.5 followed by "-". Zero and positive
            ' amounts never get a sign.
            If MinusFoutief Then
                If Val(BHP(5)) = 0 Then
                    Bdr = "-" & Bdr
                Else
                    Bdr = Bdr & "-"
                End If
            End If

            Bedrag = Bdr

            Return Bedrag
        Catch ex As Exception
            Bedrag = ""
            ErModule = "Journaal - FrmPrJourn - Function Bedrag" : ErPres()
        End Try
    End Function

    Private Sub cmdTerug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Restores the "ask each time" setting that CmdExport overwrote with the typed
            ' description. Without this, the typed text would remain in BHP(6) as the fixed
            ' description. CmdExport also restores it once the export has run.
            If Bhp6Was2 Then
                BHP(6) = "2"
                Bhp6Was2 = False
            End If
            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - cmdTerug_click" : ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' The button stays disabled while the print dialog is open, so a second click cannot
            ' open another dialog.
            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False : Refresh()
            CP.PrintDialog()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - CmdSetup" : ErPres()
        End Try
    End Sub

    Private Sub cmdEmail_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""

            Fase = 10
            Dim MoetWW As Boolean = False
            Dim PDFww As String = WG(39)

            ' Padding guarantees at least 40 characters, so that Substring(39, 1), the 40th
            ' character, cannot throw on a short value.
            If WG(40).Length < 40 Then WG(40) += Space(40)
            ' A "1" in position 40 means "don't ask". The stored password in WG(39) is then
            ' applied if it is non-blank, and no dialog is shown.
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    MoetWW = False
                Else
                    MoetWW = True
                End If
            Else
                Dim wwFrm As New frm_PdfWachtwoord

                Fase = 12
                ' The dialog opens prefilled with the stored password. Whatever it holds on close
                ' decides the password for this export, even if the user chose not to store it.
                wwFrm.txtWw.Text = WG(39).Trim
                wwFrm.ShowDialog()

                Dim Veranderd As Boolean = False
                Dim chkOpslaan As String

                chkOpslaan = "0"
                If wwFrm.ChkNietVragen.Checked Then chkOpslaan = "1"
                ' VervangDeelString is given the 1-based position 40, which is the same character
                ' that Substring(39, 1) reads.
                If WG(40).Substring(39, 1) <> chkOpslaan Then
                    WG(40) = VervangDeelString(WG(40), 40, chkOpslaan)
                    Veranderd = True
                End If
                ' The new password is stored only when it differs from the stored one and its save
                ' box is checked. SchrijfWgStam then runs once, whether the password, the flag or
                ' both changed.
                If wwFrm.txtWw.Text.Trim <> WG(39).Trim And wwFrm.chkOpslaan.Checked Then
                    WG(39) = wwFrm.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf Veranderd Then
                    SchrijfWgStam()
                End If

                ' A cleared text box produces an unprotected PDF, even when WG(39) still holds a
                ' password.
                If wwFrm.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    MoetWW = True
                    PDFww = wwFrm.txtWw.Text.Trim
                End If
            End If

            Dim bijlagen As New List(Of objMailGegevens)
            Dim ml As New objMailGegevens, PDFnaam As String

            Fase = 10
            ' The attachment is written to a fixed path under the WgNr folder, so each e-mail
            ' overwrites the previous journal PDF.
            PDFnaam = Pad & WgNr & "\LMail" & WgNr & "Journaal.pdf"

            If MoetWW Then
                Fase = 18
                ' The exporter is used with its options dialog switched off. The resulting file
                ' needs the password to open, blocks content and annotation edits, and still
                ' allows copying.
                Dim exporter As C1.C1Preview.Export.PdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                exporter.Document = CP
                exporter.Security.UserPassword = PDFww
                exporter.Security.AllowEditContent = False
                exporter.Security.AllowEditAnnotations = False
                exporter.Security.AllowCopyContent = True
                exporter.ShowOptions = False
                exporter.Export(PDFnaam)
            Else
                CP.Export(PDFnaam, True)
            End If

            ml.Email = WG(10).Trim
            ml.Onderwerp = "Journaal "
            ml.BodyTekst = "Bijgaand uw " & ml.Onderwerp.ToLower
            ml.listAttachments.Add(PDFnaam)
            ml.CheckBijlages()
            bijlagen.Add(ml)

            ' The mail data, including the attachment list, is written for the logged-in user
            ' before LogiMail is started with that same login name.
            ml.WriteFile(bijlagen, objMailGegevens.eOptie.VoorGebruiker, gebruiker.loginNaam)

            ' ErBnaam holds the program path, so a failing Process.Start is reported with the file
            ' it tried to run.
            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Loonaangifte-frm_6PrLA-cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click
        Try
            ' ErBnaam doubles as the default file name offered in the save dialog.
            Fase = 0 : ErBnaam = WgNr & "Journaal.pdf"

            'Instellingen voor save-dialog bepalen en laten zien
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam

            Fase = 4
            ' WG(36) is used as the starting folder only when it exists; otherwise the dialog
            ' starts at C:\.
            If IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            Fase = 41
            ' Appending 40 spaces makes the check safe without changing WG(40). The title warns of
            ' a password only when "don't ask" is set and a password is stored.
            If (WG(40) & Space(40)).Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If

            Fase = 42
            ' The password logic matches cmdEmail_Click but runs only after OK, so cancelling
            ' writes nothing and shows no password dialog.
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fase = 42
                'Bepaal of er een wachtwoord toegevoegd moet worden
                Dim MoetWW As Boolean = False
                Dim PDFww As String = WG(39)

                If WG(40).Length < 40 Then WG(40) += Space(40)
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        MoetWW = False
                    Else
                        MoetWW = True
                    End If
                Else
                    Dim wwFrm As New frm_PdfWachtwoord

                    Fase = 12
                    wwFrm.txtWw.Text = WG(39).Trim
                    wwFrm.ShowDialog()

                    Dim Veranderd As Boolean = False
                    Dim chkOpslaan As String

                    chkOpslaan = "0"
                    If wwFrm.ChkNietVragen.Checked Then chkOpslaan = "1"
                    If WG(40).Substring(39, 1) <> chkOpslaan Then
                        WG(40) = VervangDeelString(WG(40), 40, chkOpslaan)
                        Veranderd = True
                    End If
                    If wwFrm.txtWw.Text.Trim <> WG(39).Trim And wwFrm.chkOpslaan.Checked Then
                        WG(39) = wwFrm.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf Veranderd Then
                        SchrijfWgStam()
                    End If

                    If wwFrm.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        MoetWW = True
                        PDFww = wwFrm.txtWw.Text.Trim
                    End If
                End If

                Fase = 491
                If MoetWW Then
                    Fase = 18
                    Dim exporter As C1.C1Preview.Export.PdfExporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    exporter.Document = CP
                    exporter.Security.UserPassword = PDFww
                    exporter.Security.AllowEditContent = False
                    exporter.Security.AllowEditAnnotations = False
                    exporter.Security.AllowCopyContent = True
                    exporter.ShowOptions = False
                    exporter.Export(SaveFileDialog1.FileName)
                Else
                    Fase = 27 : ErBnaam = SaveFileDialog1.FileName
                    Fase = 29 : CP.Export(ErBnaam)
                End If
            End If
        Catch ex As Exception
            ErModule = "JournaaL(dn) - FrmPrJournaal - CmdPDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim ToolTip1 As New ToolTip()

        Try
            Fase = 0 : ErBnaam = ""

            'http://www.dotnetperls.com/tooltip-vbnet
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                ToolTip1.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                ToolTip1.SetToolTip(Me.cmd_Print, "Print")
            End If
            ToolTip1.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            ToolTip1.SetToolTip(Me.cmd_PDF, "Maak pdf-bestand")
            ToolTip1.SetToolTip(Me.cmd_Email, "E-mail deze print als pdf-bijlage")
            ToolTip1.SetToolTip(Me.cmd_Terug, "Terug")
            ToolTip1.SetToolTip(Me.Cmd_Einde, "Einde")

            ToolTip1.SetToolTip(Me.CmdExport, "Exporteer boekingen naar boekhoudpakket: " & BHP(1))

            ToolTip1.SetToolTip(Me.CmdBoek, "Boeken: LogiSal onthoudt deze journaalpost zodat u " &
                                "later eventueel een aanvullende kunt maken.")

        Catch ex As Exception
            ErModule = "JournaaL(dn) - FrmPrJournaal - SetToolTips" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a package is chosen and lets the user pick the target file. It then warns, per
    ''' period, when a booking already exists, and may ask for a one-off description. Only after
    ''' that does it call Vastleggen and then XBoekHoudPakketExport, in that order. Answering No to
    ''' the warning stops the whole export before anything is recorded.
    ''' </summary>
    Private Sub CmdExport_Click(sender As System.Object, e As System.EventArgs) Handles CmdExport.Click
        Try
            Dim Z1 As Integer, Y1 As Integer, XX As Integer
            Dim PathOnly As String, BestandsNaamOnly As String

            ErBnaam = ""

            'Controles
            Fase = 2
            If BHP(1) = "Geen" Then
                Oude = "U geeft aan te willen exporteren maar er is nog geen boekhoudpakket gekozen."
                Oude += Environment.NewLine()
                Oude += "Sluit eerst deze module af."
                Oude += Environment.NewLine()
                Oude += "Ga naar WERKGEVER, tab EXPORT en kies daar een boekhoudpakket."
                MessKop = "Export Boekhoudpakket niet mogelijk." : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Het pad en de bestandsnaam splitsen
            Fase = 43
            BestandsNaamOnly = "" : PathOnly = ""
            ' Finds the last backslash in BHP(2). For "D:\Exp\jrn.csv", InStr first returns 3, and
            ' the loop then finds 7 and stops at 0. PathOnly becomes "D:\Exp\" and
            ' BestandsNaamOnly becomes "jrn.csv". Without any backslash, PathOnly stays the whole
            ' value and the file name stays empty.
            PathOnly = BHP(2) : XX = InStr(BHP(2), "\")
            If XX > 0 Then
                Z1 = XX
                Do
                    XX = InStr(XX + 1, BHP(2), "\")
                    If XX > Z1 Then Z1 = XX
                Loop Until XX <= 0
                PathOnly = Strings.Left(PathOnly, Z1)
                BestandsNaamOnly = Strings.Right(BHP(2), Len(BHP(2)) - Len(PathOnly))
            End If

            'Pad controleren, aanpassen
            Fase = 801
            ' An invalid folder is cleared so the dialog does not start in it, and the user is
            ' told to pick a location.
            If Not IO.Directory.Exists(PathOnly) Then
                Oude = "Pad fout: " & PathOnly
                PathOnly = ""
                Oude &= Environment.NewLine & "Pad = " & BHP(2)
                Oude &= Environment.NewLine & "U kunt zelf een opslaglocatie kiezen."
                MessageBox.Show(Oude)
            End If

            Fase = 802
            CD1.Title = "Journaalboeking opslaan als "
            CD1.InitialDirectory = PathOnly
            CD1.FileName = BestandsNaamOnly
            ' The filter follows the last three characters of the stored file name, ignoring case.
            ' Any extension other than XML or TXT gets the combined CSV/TXT/ASC filter.
            If UCase(Strings.Right(BHP(2), 3)) = "XML" Then
                CD1.Filter = "XML bestanden (*.XML)|*.xml"
            ElseIf UCase(Strings.Right(BHP(2), 3)) = "TXT" Then
                CD1.Filter = "TXT bestanden (*.TXT)|*.txt"
            Else
                CD1.Filter = "CSV bestanden (*.CSV)|*.csv| TXT bestanden (*.TXT)|*.txt | ASC bestanden (*.ASC)|*.asc"
            End If
            If CD1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

            Fase = 803
            ' The chosen name replaces BHP(2), so the next export starts from this location.
            BHP(2) = CD1.FileName

            Fase = 5
            ' With Keuze 1, the range collapses to the single period TijdVakPerNr.
            If Keuze = 1 Then
                Pvan = TijdVakPerNr : Ptm = TijdVakPerNr
            End If

            Fase = 6
            For Z1 = Pvan To Ptm

                Fase = Z1

                ' The check only applies when the journal is not supplementary (Aanv), because a
                ' full journal would book the period a second time.
                If Not Aanv Then
                    Fout = 0
                    For Y1 = 1 To JRNlaatste
                        ' An entry matches when its 7th and 8th characters, read as a number,
                        ' equal the period. For example, "03" matches period 3. Entries of six
                        ' characters or fewer are skipped, and a non-numeric pair throws into the
                        ' Catch.
                        If Len(index(Y1)) > 6 Then
                            If Convert.ToInt32(Mid(index(Y1), 7, 2)) = Z1 Then
                                Fout = 1 : Exit For
                            End If
                        End If
                    Next
                    If Fout = 1 Then
                        Oude = "Er is al een geboekte jp van deze periode."
                        Oude += Environment.NewLine()
                        Oude += "U heeft niet gekozen voor AANVULLENDE jp in het vorige scherm dus dit is jp van alle boekingen in deze periode."
                        Oude += Environment.NewLine()
                        Oude += "Wij adviseren niet te boeken en een aanvullende jp te maken of eerst via Historie te kijken wat er al geboekt is."
                        Oude += Environment.NewLine()
                        Oude += "U kunt ook kiezen voor WEL boeken en hierna via Historie de eerdere boeking(en) verwijderen."
                        Oude += Environment.NewLine()
                        Oude += "Weet u zeker dat u wilt boeken?"
                        MessKop = "LogiSal Journaal" : MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = Windows.Forms.DialogResult.No Then Exit Sub
                    End If
                End If
            Next

            Fase = 71
            If Val(BHP(6)) = 2 Then
                Oude = "U heeft ervoor gekozen om de omschrijving van de boekregel in het exportbestand per keer op te geven."
                Oude += Environment.NewLine()
                Oude += "Geef hieronder de omschrijving van de boekregel op:"
                MessBody = Oude : MessKop = "LogiSal Omschrijving" : InpBoxDefault = ""
                ' An empty answer, including a cancelled box, leaves BHP(6) empty. XXOSFinancials
                ' then builds the description itself instead of using a literal one.
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault, -1, -1)
                If InpBoxAntw = "" Then InpBoxAntw = InpBoxDefault
                BHP(6) = InpBoxAntw : Bhp6Was2 = True
            End If
            If UCase(BHP(1)) = "YUKI" Then Yukikvk = WG(20)

            ' After the loop completes, Z1 is one past Ptm; for example, it is 4 after periods 1
            ' to 3. This is the value PerPr receives.
            Fase = 75 : PerPr = Z1

            Vastleggen()

            Fase = 73 : XBoekHoudPakketExport()
            If Bhp6Was2 Then BHP(6) = "2" : Bhp6Was2 = False

            Fase = 77
            Oude = "Export is gemaakt en journaal is geboekt. U kunt het journaal inzien/verwijderen via Historie."
            MessKop = "LogiSal Journaal" : MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' BHP(7) equal to 1 closes the form after a successful export.
            If Val(BHP(7)) = 1 Then
                Me.Close()
            End If

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - CmdExport_Click" : ErPres()
        End Try
    End Sub

    Private Sub Frm_05PrJourn_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Exceptions from bringing the form to the front are ignored, so showing the form
            ' never fails because of it.
            Me.BringToFront()
        Catch ex As Exception
        End Try
    End Sub
End Class
