Imports LogiSal
Imports C1.C1Zip
Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml
''' <summary>
''' Payment-statement form. The user picks one of three range modes and the options, and
''' cmd_Ok_Click validates the input, stores the option flags in WG(40) and walks every employee's
''' bookings through SlipFileActions into one objBetalenPrintGegevens. It then optionally writes the
''' SEPA file, checks for shared IBANs and hands the result to frm_06PrintKasStaat. The methods
''' share state through module-level variables such as Fase, SL, Emp, EmpNr, SepaBetaalInfo and
''' sectorBouw, so they only work in the order cmd_Ok_Click calls them.
''' </summary>
Public Class frm_06BetaalSlipPeriode

    '#######################################################################################################################################################
    '#######################################################################################################################################################
    ' Start module constants, form variables, object and properties
    '#######################################################################################################################################################
    '#######################################################################################################################################################

    Dim iBan As String
    ''' <summary>
    ''' iBan and werkNemerNummer are fields rather than locals because the lambda in
    ''' CheckDubbeleIBAN reads them while the loop there updates them for each item. Several other
    ''' methods declare a local iBan that hides this field.
    ''' </summary>
    Dim werkNemerNummer As String

    '#######################################################################################################################################################
    '#######################################################################################################################################################
    ' End Module dimensions, constants, properties
    '#######################################################################################################################################################
    '#######################################################################################################################################################

    '#######################################################################################################################################################
    '#######################################################################################################################################################
    ' Start actions on form level
    '#######################################################################################################################################################
    '#######################################################################################################################################################
    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Einde.Click

        ' Each handler starts by resetting Fase and ErBnaam. Fase is then raised step by step, so
        ' when the Catch sets ErModule and calls ErPres, the last Fase value shows how far the
        ' method got.
        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' Einde also closes the employer chooser. Terug only closes this form and lets
            ' FormClosing show the chooser again.
            GeneralFunctions.CloseForm("frm_06WerkgeverKies")

            Close()

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - cmd_Einde_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the radio button that gets checked and also for the one that loses
    ''' its check. Each of the three range handlers therefore fills its own boxes on check and
    ''' clears them on uncheck.
    ''' </summary>
    Private Sub rdb_Periode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_Periode.CheckedChanged

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            SetControls()

            If rdb_Periode.Checked Then
                ' Both ends start at the same value WG(27), so accepting the defaults selects
                ' exactly one period.
                lgs_PeriodeVan.AddValue(WG(27))

                lgs_PeriodeTM.AddValue(WG(27))

                lgs_PeriodeVan.Focus()

            Else
                lgs_PeriodeVan.ResetText()

                lgs_PeriodeTM.ResetText()

            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - rdb_Periode_CheckedChanged"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Parameterless overload that enables only the panel of the checked radio button.
    ''' SetControls(Boolean) further down is a separate overload that locks the buttons while a run
    ''' is busy.
    ''' </summary>
    Private Sub SetControls()

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            pnl_Periode.Enabled = rdb_Periode.Checked

            pnl_Tijdvak.Enabled = rdb_TijdVak.Checked

            pnl_ProductieTijdvak.Enabled = rdb_ProductieTijdvak.Checked

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SetControls"
            ErPres()

        End Try

    End Sub

    Private Sub rdb_TijdVak_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_TijdVak.CheckedChanged

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            SetControls()

            If rdb_TijdVak.Checked Then
                ' The start is the first of the month, taken from characters 3–4 of WG(28), and
                ' the end is the first five characters of WG(28). If WG(28) begins with "dd/mm",
                ' the range becomes 01/mm to dd/mm, matching the dd/mm mask of both boxes.
                lgs_TijdVakVan.AddValue("01/" & WG(28).Substring(3, 2), False)

                lgs_TijdvakTM.AddValue(WG(28).Substring(0, 5), False)

            Else
                lgs_TijdVakVan.Reset(False)

                lgs_TijdvakTM.Reset(False)

            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - rdb_TijdVak_CheckedChanged"
            ErPres()

        End Try


    End Sub

    Private Sub rdb_ProductieTijdvak_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_ProductieTijdvak.CheckedChanged

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            SetControls()

            If rdb_ProductieTijdvak.Checked Then
                ' The production range defaults to today for both ends. cmd_Ok_Click adds one day
                ' to the end date before filtering.
                lgs_ProductieTijdvakVan.AddValue(Now, False)

                lgs_ProductieTijdvakTM.AddValue(Now, False)

            Else
                lgs_ProductieTijdvakVan.Reset(False)

                lgs_ProductieTijdvakTM.Reset(False)

            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - rdb_ProductieTijdvak_CheckedChanged"
            ErPres()

        End Try

    End Sub

    Private Sub frm_06BetaalSlipPeriode_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' cmd_Ok_Click hides this form instead of closing it, so this handler only runs on
            ' Terug, Einde or the window's close box. The chooser is made visible again unless the
            ' application is shutting down.
            If Not quitingApplication Then
                Application.OpenForms("frm_06WerkgeverKies").Visible = True
            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - frm_06BetaalSlipPeriode_FormClosing"
            ErPres()

        End Try

    End Sub

    Private Sub frm_BetaalSlipPeriode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' KeyPreview is set in the designer, so the form sees keys before the focused control.
            ' Enter is turned into Tab to move to the next field, and F1 or F2 opens the help
            ' page. SuppressKeyPress keeps the original key from reaching the control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")

                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.payroll-help.example/html/helpdesk/Kasstaat.htm")

                e.SuppressKeyPress = True

            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - frm_BetaalSlipPeriode_KeyDown"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Load fills the title and the payment text from the employer data and decides which fund and
    ''' wage options the sector allows. It then selects period mode and restores the checkbox states
    ''' that WerkWgBij saved in WG(40) on an earlier run. Setting checkboxes here fires their
    ''' CheckedChanged handlers, so a stored SEPA flag already validates the employer IBAN and
    ''' enables the SEPA fields while the form loads.
    ''' </summary>
    Private Sub frm_BetaalSlipPeriode_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Dim i As Integer = 0

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Text = "Betaalstaat " & WgNr & " " & WG(1)

            TxtSepatekst.Text = WG(47).Trim

            Fase = 26
            ' A stored "0" is shown as an empty memo field. The value is replaced in WG(16)
            ' itself, and txtBoodschap_LostFocus only writes WG(16) back when the text differs
            ' from it.
            If WG(16) = "0" Then
                WG(16) = ""

            End If

            txtBoodschap.Text = WG(16)

            Fase = 30
            LeesReserveringen(WgNr)

            Fase = 40
            ' sectorBouw is a shared flag that GetGegevensBor and GetGegevensBouwLonenTsf read to
            ' name the fund line "St.Tijdspaarfonds" or "Vakantiefonds". It is set for the listed
            ' sector IDs, or otherwise when WG(25) starts with "10 -" or "51 -". PadRight(4) keeps
            ' Substring from throwing when WG(25) is shorter than four characters.
            If SectorID = "003" Or SectorID = "056" Or
               SectorID = "057" Or SectorID = "058" Or
               SectorID = "059" Or SectorID = "060" Or
               SectorID = "006" Then
                sectorBouw = True

            Else
                sectorBouw = False

                If WG(25).PadRight(4).Substring(0, 4) = "10 -" Or
                    WG(25).PadRight(4).Substring(0, 4) = "51 -" Then
                    sectorBouw = True

                End If

            End If
            ' Leaving out ordinary net wages is offered only when sectorBouw is set, with sectors
            ' 012 and 052 enabled as extra cases just below.
            chk_GewoonLoon.Enabled = sectorBouw

            If SectorID = "012" Or SectorID = "052" Then
                chk_GewoonLoon.Enabled = True
            End If

            ' The fund option is forced on for the listed sectors and when Val(WG(73)) is 393, and
            ' forced off otherwise. The stored flag read further down can still change Checked
            ' afterwards, even while the box is disabled.
            If SectorID = "003" Or
               SectorID = "006" Or
               SectorID = "012" Or
               SectorID = "052" Or
               SectorID = "058" Or
               SectorID = "059" Or
               SectorID = "060" Or
               SectorID = "017" Or
               Val(WG(73)) = 393 Then
                chk_TsfEnVakgFonds.Enabled = True
                chk_TsfEnVakgFonds.Checked = True
            Else
                chk_TsfEnVakgFonds.Enabled = False
                chk_TsfEnVakgFonds.Checked = False
            End If

            ' Checking this radio button fires rdb_Periode_CheckedChanged, which fills both period
            ' boxes and moves the focus there.
            rdb_Periode.Checked = True

            ' Characters 22 through 29 of WG(40) hold eight "1"/"0" flags in the same order
            ' WerkWgBij writes them. The length test keeps Substring(29, 1) in range. With a
            ' shorter string, all boxes keep their designer or sector defaults.
            If WG(40).Length >= 30 Then

                chk_LevensLoop.Checked = If(WG(40).Substring(22, 1) = "1", True, False)
                chk_TweedeRekening.Checked = If(WG(40).Substring(23, 1) = "1", True, False)
                chk_BankSparen.Checked = If(WG(40).Substring(24, 1) = "1", True, False)
                chk_TsfEnVakgFonds.Checked = If(WG(40).Substring(25, 1) = "1", True, False)
                chk_GewoonLoon.Checked = If(WG(40).Substring(26, 1) = "1", True, False)
                chk_KolomMaakDatum.Checked = If(WG(40).Substring(27, 1) = "1", True, False)
                chk_SepaBestand.Checked = If(WG(40).Substring(28, 1) = "1", True, False)
                chk_PrintBestandsLocatie.Checked = If(WG(40).Substring(29, 1) = "1", True, False)

            End If

            ' Character 37 holds the batch-booking flag, which WerkWgBij writes as position 38 in
            ' VervangDeelString, so at least 38 characters are needed here.
            If WG(40).Length >= 38 Then

                ChkBatch.Checked = If(WG(40).Substring(37, 1) = "1", True, False)
            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - frm_BetaalSlipPeriode_Load"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' The employer IBAN is checked as soon as SEPA is ticked. Unchecking the box inside this
    ''' handler raises CheckedChanged again, and that nested call disables the SEPA fields and
    ''' clears the pay date, so the outer call can simply exit.
    ''' </summary>
    Private Sub chk_SepaBestand_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_SepaBestand.CheckedChanged

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Fase = 2
            If chk_SepaBestand.Checked Then
                Fase = 4
                ' The first 34 characters of WG(11) are the employer IBAN; cmd_Ok_Click reads the
                ' BIC from the 11 characters after them. Padding to 34 before trimming lets a
                ' shorter WG(11) still be checked.
                Dim iBan As String = AddCharToString(WG(11), " ", 34, GeneralFunctions.StartPosition.Left, 0).Trim

                Fase = 6
                If Not CheckIban(iBan, True) Then
                    MessageBox.Show("Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chk_SepaBestand.Checked = False
                    Exit Sub

                End If

            End If

            Fase = 8
            ' All SEPA-only inputs follow the checkbox together, so none of them is editable
            ' without a SEPA run.
            lbl_BetaalDatum.Enabled = chk_SepaBestand.Checked
            lgs_BetaalDatum.Enabled = chk_SepaBestand.Checked
            chk_PrintBestandsLocatie.Enabled = chk_SepaBestand.Checked
            lblSepatekst.Enabled = chk_SepaBestand.Checked
            TxtSepatekst.Enabled = chk_SepaBestand.Checked
            ChkBatch.Enabled = chk_SepaBestand.Checked


            Fase = 10
            ' Clearing the pay date on uncheck means a new SEPA run always needs a fresh date,
            ' which VerplichteVeldenCheck enforces.
            If chk_SepaBestand.Checked = False Then
                Fase = 8
                lgs_BetaalDatum.Reset(False)

            End If

            Fase = 16
            lgs_BetaalDatum.Focus()

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - chk_SepaBestand_CheckedChanged"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Runs a whole statement in a fixed order: validate, save the option flags, lock the buttons,
    ''' and build the options and range. It then asks for the SEPA target and password, reloads
    ''' employer and employees, collects all bookings, writes the SEPA file, checks for shared IBANs
    ''' and opens the print form. Every early exit after SetControls(False) calls SetControls(True)
    ''' so the buttons are usable again.
    ''' </summary>
    Private Sub cmd_Ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Ok.Click

        Dim kasStaatGegevens As New objBetalenPrintGegevens
        Dim printOpties As New objBetalenPrintOpties

        Dim printSepaFile As Boolean
        Dim wachtWoord As String
        Dim eenWachtWoordCheck As frm_PdfWachtwoord
        Dim nietVragen As String
        Dim vlagGewijzigd As Boolean
        Dim bicNummer As objBicNummer
        Dim i As Integer

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Fase = 2
            ' Validation comes before WerkWgBij, so nothing is saved when a required field is
            ' missing.
            If Not VerplichteVeldenCheck() Then
                Exit Sub
            End If

            Fase = 4
            ' SepaBetaalInfo is shared with the GetGegevens methods, which use it for remittance
            ' text. GetGegevensBor replaces an empty value with "Salaris" for the rest of the run.
            SepaBetaalInfo = TxtSepatekst.Text

            Fase = 6
            ' The checkbox choices are written to WG(40) and saved before any data is read, so
            ' they are remembered even if the user later cancels the file dialog.
            WerkWgBij()

            Fase = 8
            ' From here on, the Ok, Einde and Terug buttons are disabled and the wait cursor is
            ' shown.
            SetControls(False)

            Fase = 10
            printOpties.levensLoop = chk_LevensLoop.Checked
            printOpties.tweedeRekening = chk_TweedeRekening.Checked
            printOpties.bankSparen = chk_BankSparen.Checked
            printOpties.tsfEnVakgFonds = chk_TsfEnVakgFonds.Checked
            printOpties.gewoonLoonNietMeenemen = chk_GewoonLoon.Checked
            printOpties.kolomMaakDatum = chk_KolomMaakDatum.Checked
            ' Zero means all departments. SlipFileCheck only filters when this value is non-zero.
            printOpties.afdeling = lgs_AfdelingNummer.GetalAsInteger
            printOpties.maakSepabestand = chk_SepaBestand.Checked

            Fase = 12
            ' Extra opties voor sepa bestand

            If chk_SepaBestand.Checked Then
                ' The formatted pay date is expected as dd/mm/yyyy, because MaakHetSepaBestand
                ' slices it at offsets 0, 3 and 6 for ReqdExctnDt and the zip name.
                printOpties.sepaBetaalDatum = lgs_BetaalDatum.DatumAsFormatted
                printOpties.sepaPrintBestandsLocatie = chk_PrintBestandsLocatie.Checked
            End If

            printOpties.Spaww = True
            Fase = 20
            ' Opties voor periode, tijdvak of productie tijdvak kiezen

            With kasStaatGegevens
                ' Only the branch of the checked radio button fills its fields. gekozenPeriode
                ' must match the Case strings in SlipFileCheck exactly, or no booking is accepted.
                If rdb_Periode.Checked Then
                    Fase = 22
                    .gekozenPeriode = "Periode"
                    .printPeriodeRegel = "Van periode " & lgs_PeriodeVan.GetalAsFormatted & " t/m periode " & lgs_PeriodeTM.GetalAsFormatted
                    .periodeVan = lgs_PeriodeVan.GetalAsInteger
                    .periodeTM = lgs_PeriodeTM.GetalAsInteger

                ElseIf rdb_TijdVak.Checked Then
                    Fase = 24
                    .gekozenPeriode = "Tijdvak"
                    .printPeriodeRegel = "Tijdvak van " & lgs_TijdVakVan.DatumAsFormatted & " t/m " & lgs_TijdvakTM.DatumAsFormatted
                    .tijdvakVan = lgs_TijdVakVan.DatumAsDate
                    .tijdvakTM = lgs_TijdvakTM.DatumAsDate

                ElseIf rdb_ProductieTijdvak.Checked Then
                    Fase = 26
                    .gekozenPeriode = "ProductieTijdvak"
                    .printPeriodeRegel = "Productietijdvak van " & lgs_ProductieTijdvakVan.DatumAsFormatted & " t/m " & lgs_ProductieTijdvakTM.DatumAsFormatted
                    .prodTijdvakVan = lgs_ProductieTijdvakVan.DatumAsDate
                    ' The end is moved one day later and SlipFileCheck compares with <. A
                    ' chosen end of day D therefore accepts values before D+1 at midnight.
                    .prodTijdvakTM = lgs_ProductieTijdvakTM.DatumAsDate.AddDays(1)

                End If
            End With

            Fase = 30
            ' The message is informational only. The department filter in SlipFileCheck compares
            ' with the department stored in each booking, SL(1, 5), not with the employee's
            ' current one.
            If lgs_AfdelingNummer.GetalAsInteger <> 0 Then
                MessageBox.Show("Het afdelingnummer gaat mee in de boeking." & Environment.NewLine &
                            "Er wordt gekeken naar een match tussen de door u geselecteerde afdeling" & Environment.NewLine &
                            "en de afdeling in de boeking." & Environment.NewLine &
                            "Er wordt niet vergeleken met de huidige afdeling (die kan anders zijn).", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Fase = 36
            If printOpties.maakSepabestand Then
                ' The dialog opens in the folder from WG(36) with a default name made of "SEPA",
                ' the text of the period-to box, ditJaar and ".XML"; for period-to 6 this is
                ' SEPA6, the year and .XML. The period-to box is used in every range mode.
                sfd_SaveBestandAs.InitialDirectory = WG(36)
                sfd_SaveBestandAs.Title = "Sepa bestand"
                sfd_SaveBestandAs.Filter = "XML bestanden (*.XML)|*.XML"
                sfd_SaveBestandAs.FilterIndex = 1
                sfd_SaveBestandAs.FileName = "SEPA" & lgs_PeriodeTM.Text & ditJaar.ToString & ".XML"

                Fase = 38
                ' Cancelling the dialog restores the buttons and cursor and stops the run without
                ' writing anything.
                If sfd_SaveBestandAs.ShowDialog = Windows.Forms.DialogResult.OK Then
                    printOpties.sepaBestandsNaam = sfd_SaveBestandAs.FileName
                Else
                    SetControls(True)
                    Cursor = Cursors.Default
                    Exit Sub

                End If
            End If
            Fase = 40
            Fase = 10
            ' Decides whether to zip. Character 39 of WG(40) is the "don't ask again" flag: when
            ' it is "1", no dialog is shown and the stored password WG(39) is used if it is not
            ' blank. Otherwise frm_PdfWachtwoord asks, pre-filled with the stored password.
            printSepaFile = False
            wachtWoord = WG(39)
            If printOpties.maakSepabestand Then
                ' Padding to at least 40 characters keeps Substring(39, 1) in range for a short
                ' stored string.
                If WG(40).Length < 40 Then
                    WG(40) += Space(40)
                End If

                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then
                        printSepaFile = False
                    Else
                        printSepaFile = True
                    End If
                Else
                    eenWachtWoordCheck = New frm_PdfWachtwoord()

                    Fase = 12
                    eenWachtWoordCheck.lblVraag.Text = "Wilt u het bestand zippen en versleutelen met een wachtwoord?"
                    eenWachtWoordCheck.txtWw.Text = WG(39).Trim
                    ' ShowDialog blocks until frm_PdfWachtwoord closes; its checkboxes and text
                    ' box are read only afterwards.
                    eenWachtWoordCheck.ShowDialog()

                    vlagGewijzigd = False
                    nietVragen = "0"

                    If eenWachtWoordCheck.ChkNietVragen.Checked Then
                        nietVragen = "1"
                    End If

                    ' Position 40 here is paired with Substring(39, 1) above, just as position 38
                    ' is paired with Substring(37, 1) in WerkWgBij and Load.
                    If WG(40).Substring(39, 1) <> nietVragen Then
                        WG(40) = VervangDeelString(WG(40), 40, nietVragen)
                        vlagGewijzigd = True
                    End If

                    ' The employer record is saved at most once. It is saved when a changed
                    ' password is to be stored, which also stores the flag, or else when only the
                    ' flag changed.
                    If eenWachtWoordCheck.txtWw.Text.Trim <> WG(39).Trim And eenWachtWoordCheck.chkOpslaan.Checked Then
                        WG(39) = eenWachtWoordCheck.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf vlagGewijzigd = True Then
                        SchrijfWgStam()
                    End If

                    ' A non-blank password from the dialog turns zipping on for this run, whether
                    ' or not it was saved.
                    If eenWachtWoordCheck.txtWw.Text.Trim <> "" Then
                        Fase = 16

                        printSepaFile = True
                        wachtWoord = eenWachtWoordCheck.txtWw.Text.Trim
                    End If

                End If
            End If
            Fase = 60
            ' The employer data and the employee index are reloaded after the possible
            ' SchrijfWgStam calls. WerkNemerSorteer then applies the order from
            ' instellingen.werkNemerVolgorde, which becomes the order of the lines on the
            ' statement and in the SEPA file.
            LeesWgStam()
            LeesEmpDex()
            WerkNemerSorteer(Not ConvertToBoolean(instellingen.werkNemerVolgorde))

            Fase = 64

            kasStaatGegevens.titel = "BETAALSTAAT"
            kasStaatGegevens.naamWerkgever = WgNr & " " & WG(1)
            ' WG(11) is padded to 45 characters here. Characters 0–33 hold the IBAN and 34–44
            ' the BIC, and both have their spaces removed for the XML.
            kasStaatGegevens.ibanWerkgever = WG(11).PadRight(45).Substring(0, 34).Trim.Replace(" ", "")
            kasStaatGegevens.bicWerkgever = WG(11).PadRight(45).Substring(34, 11).Trim.Replace(" ", "")

            ' When no BIC is stored, objBicNummer derives one from the IBAN.
            If kasStaatGegevens.bicWerkgever.Length = 0 Then
                Fase = 68
                bicNummer = New objBicNummer()

                kasStaatGegevens.bicWerkgever = bicNummer.GetBicNummer(kasStaatGegevens.ibanWerkgever)
            End If

            Fase = 70
            ' EmpNr, taken from the first four characters of each index entry, and the Emp data
            ' loaded by LeesEmpStam are the shared state that SlipFileActions and the GetGegevens
            ' methods read. LeesEmpStam must therefore run before SlipFileActions for each
            ' employee.
            For i = 1 To EmpLaatste
                EmpNr = EmpDex(i).Substring(0, 4)               ' Nummer werknemer
                LeesEmpStam()                                   ' Lees werknemer
                SlipFileActions(kasStaatGegevens, printOpties)  ' Kijken welke boekingen toepasselijk zijn en toevoegen aan lijst
            Next

            Fase = 72
            If printOpties.maakSepabestand Then               'Maken Sepa bestand
                ' The SEPA file is written before the shared-IBAN check, so it already exists on
                ' disk if the user then declines to continue.
                MaakHetSepaBestand(kasStaatGegevens, printOpties, printSepaFile, wachtWoord)
            End If

            Fase = 74
            ' Declining at the shared-IBAN prompt restores the buttons and ends without printing.
            If Not CheckDubbeleIBAN(kasStaatGegevens) Then
                SetControls(True)
                Exit Sub
            End If

            Fase = 76
            Dim printKasStaat As New frm_06PrintKasStaat

            printKasStaat.PrintOpties = printOpties
            printKasStaat.SetKasstaatData = kasStaatGegevens
            printKasStaat.Show()

            Fase = 78
            ' The form is hidden rather than closed, so FormClosing, which brings the chooser
            ' back, does not run yet.
            Visible = False

            Cursor = Cursors.Default

            Fase = 99
            'Geen fout

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - cmd_Ok_Click"
            ErPres()
            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Returns False at the first failing check, after telling the user and selecting the field.
    ''' The checks run in this order: SEPA pay date, production range, date range, department,
    ''' employer IBAN, empty pay date, and the membership number needed for the fund option.
    ''' </summary>
    Private Function VerplichteVeldenCheck() As Boolean

        Dim nullDate As Date

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Fase = 2

            If chk_SepaBestand.Checked Then

                Try
                    ' Convert.ToDateTime throws on text it cannot parse, such as an unfilled mask,
                    ' and the inner Catch reports this as a missing date. The date is compared
                    ' with Now.Date, so today passes and yesterday is rejected.
                    nullDate = Convert.ToDateTime(lgs_BetaalDatum.Text, New Globalization.CultureInfo("nl-NL"))

                    If (nullDate < Now.Date) Then

                        Fase = 8
                        MessageBox.Show("Betaaldatum mag niet voor vandaag zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        lgs_BetaalDatum.Select()
                        Return False
                    Else
                        Fout = 0
                    End If
                Catch ex As Exception
                    Fase = 8
                    MessageBox.Show("Betaaldatum is niet ingevuld.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    lgs_BetaalDatum.Select()
                    Return False
                End Try
            End If

            Fase = 4
            If rdb_ProductieTijdvak.Checked Then
                If lgs_ProductieTijdvakVan.IsEmpty Then
                    MessageBox.Show("Datum van is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_ProductieTijdvakVan.Select()
                    Return False

                End If

                If lgs_ProductieTijdvakTM.IsEmpty Then
                    MessageBox.Show("Datum t/m is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_ProductieTijdvakTM.Select()
                    Return False
                End If
                ' ControleOpDatum with KleinerDan is used here to refuse an end date before the
                ' start date, as the message states.
                If lgs_ProductieTijdvakVan.ControleOpDatum(lgs_ProductieTijdvakTM.DatumAsDate, LogiSalDateBox.CheckOpties.KleinerDan) Then
                    MessageBox.Show("Datum t/m kan niet kleiner zijn dan datum start.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_ProductieTijdvakTM.Select()
                    Return False
                End If
            End If

            If rdb_TijdVak.Checked Then
                If lgs_TijdVakVan.IsEmpty Then
                    MessageBox.Show("Datum van is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_TijdVakVan.Select()
                    Return False

                End If

                If lgs_TijdvakTM.IsEmpty Then
                    MessageBox.Show("Datum t/m is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_TijdvakTM.Select()
                    Return False

                End If
                If lgs_TijdVakVan.ControleOpDatum(lgs_TijdvakTM.DatumAsDate, LogiSalDateBox.CheckOpties.KleinerDan) Then
                    MessageBox.Show("Datum t/m kan niet kleiner zijn dan datum start.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_TijdvakTM.Select()
                    Return False
                End If

            End If

            Fase = 6
            ' An empty box is refused because zero, not blank, is the value for all departments.
            If lgs_AfdelingNummer.Text = "" Then
                MessageBox.Show("Veld afdeling mag niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_AfdelingNummer.Select()
                Return False

            End If

            Fase = 8
            If chk_SepaBestand.Checked Then
                Fase = 16
                Dim iBan As String = AddCharToString(WG(11), " ", 34, GeneralFunctions.StartPosition.Left, 0)

                Fase = 18
                ' The same IBAN check as chk_SepaBestand_CheckedChanged, here on the first 34
                ' characters without trimming. Failing it also unticks the SEPA box.
                If Not CheckIban(iBan, True) Then
                    MessageBox.Show("IBAN werkgever fout. Er kan geen bestand gemaakt worden.", "SEPA controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chk_SepaBestand.Checked = False
                    Return False

                End If

                Fase = 20
                If lgs_BetaalDatum.IsEmpty Then
                    MessageBox.Show("Veld 'betaaldatum is verplicht", "SEPA Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_BetaalDatum.Focus()
                    Return False

                End If

            End If
            Fase = 23
            If chk_TsfEnVakgFonds.Checked Then
                ' A trimmed WG(13) of "-" blocks the fund option. GetGegevensBouwLonenTsf takes
                ' the last nine characters of WG(13) for its remittance text.
                If WG(13).Trim = "-" Then
                    MessageBox.Show("Het ledennummer Cordares is niet gevuld. U kunt dit doen bij Werkgever.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - VerplichteVeldenCheck"
            ErPres()
            Return False

        End Try

    End Function

    Private Sub cmd_Terug_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Terug.Click

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' Closing runs FormClosing, which shows the chooser form again.
            Close()

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - cmd_Terug_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Builds a pain.001.001.03 credit-transfer message line by line in sepaBestand, starting at
    ''' index 1, and passes it to WegschrijvenBestand. The transaction count and control sum are not
    ''' known until all transactions are written, so their slots are reserved in the group header
    ''' and in the payment block and filled after the loop. When zipping is on and a password is
    ''' given, the written XML is also put into a password-protected zip next to it.
    ''' </summary>
    Private Sub MaakHetSepaBestand(ByVal kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties,
                                   Optional ByVal versleutel As Boolean = False, Optional ByVal wachtwoord As String = "")

        ' Maken van sepa bestanden

        Dim aantal As Integer
        ' volgNummer numbers the written transactions from 1 and keeps each EndToEndId distinct
        ' within the file, even for identical names.
        Dim volgNummer As Integer
        Dim zandlopertjes As Boolean = False

        Dim dag As String
        Dim maand As String
        Dim herkomst As String

        Dim uur As String
        Dim minuut As String
        Dim seconde As String

        Dim indexRegel As Integer
        Dim indexRegelBetaling As Integer

        Dim indexRegel2 As Integer
        Dim indexRegel2Betaling As Integer

        Dim endToEndId As String

        ' Extra tabel om eerst de tekst in te zetten. Eerst kijken
        ' hoeveelheid werknemers met sepa file en tegemoetkoming
        ' zoals gedefinieerd bij sociale informatie

        Dim sepaBestand(30000) As String
        Dim sepaText As String
        ' sepaTeller is the last filled slot of sepaBestand, whose size is fixed. The header uses
        ' slots 1–38, each transaction 26 and the closing tags 3, so at most (30000 − 41) / 26 =
        ' 1152 transactions fit.
        Dim sepaTeller As Integer

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Fase = 1
            sepaTeller += 1
            ' The first three slots hold the XML declaration and the Document start tag with the
            ' pain.001.001.03 and schema-instance namespaces, split over two lines.
            sepaText = "<?xml version=""1.0"" encoding=""UTF-8""?>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 2
            sepaTeller += 1
            sepaText = "<Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"""
            sepaBestand(sepaTeller) = sepaText

            Fase = 3
            sepaTeller += 1
            sepaText = "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">"
            sepaBestand(sepaTeller) = sepaText

            Fase = 16
            sepaTeller += 1
            sepaText = vbTab & "<CstmrCdtTrfInitn>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 18
            sepaTeller += 1
            sepaText = vbTab & vbTab & "<GrpHdr>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 20
            ' MessageID samenstellen
            sepaTeller += 1
            ' MsgId is "MID", the employer number, a dash and the current date and time as
            ' yyyy-mm-ddThh:mm:ss. Each part is padded to two digits, so day 5 becomes "05" and
            ' hour 9 becomes "09".
            sepaText = "MID" & WgNr & "-"

            dag = Date.Today.Day.ToString
            If dag.Length = 1 Then dag = "0" & dag

            maand = Date.Today.Month.ToString
            If maand.Length = 1 Then maand = "0" & maand

            uur = TimeOfDay.Hour.ToString
            If uur.Length = 1 Then uur = "0" & uur

            minuut = TimeOfDay.Minute.ToString
            If minuut.Length = 1 Then minuut = "0" & minuut

            seconde = TimeOfDay.Second.ToString
            If seconde.Length = 1 Then seconde = "0" & seconde

            sepaText = vbTab & vbTab & vbTab & "<MsgId>" &
                                                        sepaText &
                                                        Date.Today.Year & "-" & maand & "-" & dag & "T" &
                                                        uur & ":" & minuut & ":" & seconde &
                                                        "</MsgId>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 22
            ' Datum & Tijd
            sepaTeller += 1

            ' The time is read again for CreDtTm, while the day and month strings from the MsgId
            ' step are reused, so both elements normally carry the same timestamp.
            uur = TimeOfDay.Hour.ToString
            If uur.Length = 1 Then uur = "0" & uur

            minuut = TimeOfDay.Minute.ToString
            If minuut.Length = 1 Then minuut = "0" & minuut

            seconde = TimeOfDay.Second.ToString
            If seconde.Length = 1 Then seconde = "0" & seconde

            sepaText = vbTab & vbTab & vbTab & "<CreDtTm>" &
                                          Date.Today.Year & "-" & maand & "-" & dag & "T" &
                                          uur & ":" & minuut & ":" & seconde &
                                          "</CreDtTm>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 24
            ' Genoteer regel nummer voor totalen (aantal en bedrag)
            sepaTeller += 1
            ' Slots 8 and 9 stay empty here for NbOfTxs and CtrlSum in the group header and are
            ' filled after the transaction loop.
            indexRegel = sepaTeller
            sepaTeller += 1
            indexRegel2 = sepaTeller

            Fase = 28
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<InitgPty>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 30
            sepaTeller += 1
            ' Sepa naam werkgever
            If WG(48).Trim <> "" And WG(48) <> "0" Then
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & WG(48).Trim & "</Nm>"
            Else
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & WG(1).Trim & "</Nm>"
            End If
            sepaBestand(sepaTeller) = sepaText

            Fase = 98
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</InitgPty>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 99
            sepaTeller += 1
            sepaText = vbTab & vbTab & "</GrpHdr>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 100
            sepaTeller += 1
            sepaText = vbTab & vbTab & "<PmtInf>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 102
            sepaTeller += 1
            If SepaBetaalInfo.Trim.Length > 1 Then
                sepaText = SepaBetaalInfo.Trim
            End If
            sepaText = "Loonbetaling datum " & Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year

            ' PmtInfId is limited to 35 characters. "Loonbetaling datum " is 19 characters and the
            ' date adds at most 10, so the current text stays within that limit.
            If sepaText.Length > 35 Then sepaText = sepaText.Substring(0, 35)
            sepaText = vbTab & vbTab & vbTab & "<PmtInfId>" & sepaText & "</PmtInfId>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 104
            sepaTeller += 1
            ' TRF marks the payment block as credit transfers.
            sepaText = vbTab & vbTab & vbTab & "<PmtMtd>TRF</PmtMtd>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 106
            ' Batch / afschriften
            herkomst = "true"
            If WG(40).Substring(37, 1) = "0" Then herkomst = "false"
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<BtchBookg>" & herkomst & "</BtchBookg>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 109
            ' Genoteer regel nummer voor totalen (aantal en bedrag)
            sepaTeller += 1
            ' Slots 18 and 19 are the payment-block counterparts of slots 8 and 9 and receive the
            ' same values after the loop.
            indexRegelBetaling = sepaTeller
            sepaTeller += 1
            indexRegel2Betaling = sepaTeller

            Fase = 107
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<PmtTpInf>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 110
            sepaTeller += 1
            ' Service level SEPA and category purpose SALA apply to every transaction in this
            ' block.
            sepaText = vbTab & vbTab & vbTab & vbTab & "<SvcLvl> <Cd>SEPA</Cd> </SvcLvl>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 112
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<CtgyPurp><Cd>SALA</Cd></CtgyPurp>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 117
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</PmtTpInf>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 110
            sepaTeller += 1
            ' Rearranges the dd/mm/yyyy pay date into the ISO yyyy-mm-dd form: characters 6–9 give
            ' the year, 3–4 the month and 0–1 the day.
            sepaText = printOpties.sepaBetaalDatum.Substring(6, 4) & "-" & printOpties.sepaBetaalDatum.Substring(3, 2) & "-" & printOpties.sepaBetaalDatum.Substring(0, 2)
            sepaText = vbTab & vbTab & vbTab & "<ReqdExctnDt>" & sepaText & "</ReqdExctnDt>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 120
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<Dbtr>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 121
            sepaTeller += 1

            ' Sepa naam werkgever
            If WG(48).Trim <> "" And WG(48) <> "0" Then
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & WG(48).Trim & "</Nm>"
            Else
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & WG(1).Trim & "</Nm>"
            End If

            ' Only this debtor name passes through Diakriet; the same name in InitgPty above is
            ' written as stored.
            sepaBestand(sepaTeller) = Diakriet(sepaText)

            Fase = 129
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</Dbtr>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 130
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<DbtrAcct>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 131
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<Id>"
            sepaBestand(sepaTeller) = sepaText


            Fase = 133
            sepaTeller += 1
            ' ibanWerkgever and bicWerkgever had their spaces removed in cmd_Ok_Click.
            sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<IBAN>" & kasStaatGegevens.ibanWerkgever & "</IBAN>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 138
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "</Id>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 139
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</DbtrAcct>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 140
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<DbtrAgt>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 141
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<FinInstnId>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 143
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<BIC>" & kasStaatGegevens.bicWerkgever & "</BIC>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 148
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "</FinInstnId>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 149
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</DbtrAgt>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 160
            sepaTeller += 1
            ' SLEV is written once as the charge-bearer code for the whole payment block.
            sepaText = vbTab & vbTab & vbTab & "<ChrgBr>SLEV</ChrgBr>"
            sepaBestand(sepaTeller) = sepaText

            ' Elke werknemer die in reeks vallen en wel een haken heeft 

            aantal = 0
            ' totaalBedrag adds up the written amounts inside the loop. The CtrlSum placed in the
            ' header after the loop is taken from kasStaatGegevens.totaalPerBank.
            Dim totaalBedrag As Double = 0
            Dim somBedrag As Integer = 0

            For Each kasRegel As objWerknemerGegevens In kasStaatGegevens.listKasstaatGegevens
                Fase = 200 ' sepabestand opbouwen
                zandlopertjes = False

                ' Lines flagged sepaOverslaan stay in listKasstaatGegevens but get no transaction.
                ' aantal counts only the written transactions and becomes NbOfTxs.
                If Not kasRegel.sepaOverslaan Then
                    aantal += 1
                    ' This increment leaves one slot empty before each transaction, and
                    ' WegschrijvenBestand writes that slot as a blank line.
                    sepaTeller += 1

                    Fase = 210
                    ' Maak de text
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & "<CdtTrfTxInf>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 212
                    ' Maak de text
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<PmtId>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 214
                    sepaTeller += 1
                    volgNummer += 1
                    maand = Date.Today.Month.ToString
                    If maand.Length = 1 Then maand = "0" & maand

                    dag = Date.Today.Day.ToString
                    If dag.Length = 1 Then dag = "0" & dag

                    ' EndToEndId is the date as yyyymmdd, the sequence number and the name; the
                    ' third transaction for "A B" gives the date digits followed by "3A B". Values
                    ' longer than 35 characters are cut to 34, and then Diakriet replaces accented
                    ' letters.
                    endToEndId = Date.Today.Year & maand & dag & volgNummer & kasRegel.naam.Trim

                    If endToEndId.Length > 35 Then endToEndId = endToEndId.Substring(0, 34)
                    endToEndId = Diakriet(endToEndId)

                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<EndToEndId>" & endToEndId & "</EndToEndId>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 218
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</PmtId>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 220
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<Amt>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 222
                    sepaTeller += 1
                    totaalBedrag += ConvertToDouble(kasRegel.bedrag)
                    ' Two decimals without digit grouping, then any decimal comma becomes a point.
                    ' Under a comma-decimal culture, 1234,5 becomes "1234,50" and then "1234.50".
                    sepaText = FormatNumber(kasRegel.bedrag, 2, False, True, False, 0)
                    sepaText = sepaText.Replace(",", ".")
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<InstdAmt Ccy=""EUR"">" & sepaText & "</InstdAmt>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 229
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</Amt>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 230
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<CdtrAgt>"
                    sepaBestand(sepaTeller) = sepaText
                    Fase = 232
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<FinInstnId>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 234
                    sepaTeller += 1
                    ' kasRegel.bic and, further down, kasRegel.iban are written exactly as held in
                    ' the line; this method does not validate them.
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<BIC>" & kasRegel.bic & "</BIC>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 236
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "</FinInstnId>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 239
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</CdtrAgt>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 240
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<Cdtr>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 244
                    sepaTeller += 1
                    ' Names are cut to 70 characters and passed through Diakriet. The same name is
                    ' written again as Nm inside CdtrAcct.
                    sepaText = kasRegel.naam
                    If sepaText.Length > 70 Then sepaText = sepaText.Substring(0, 70)
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Nm>" & Diakriet(sepaText) & "</Nm>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 249

                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</Cdtr>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 250
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<CdtrAcct>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 252
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Id>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 254
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<IBAN>" & kasRegel.iban & "</IBAN>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 256
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "</Id>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 257

                    sepaTeller += 1
                    sepaText = kasRegel.naam
                    If sepaText.Length > 70 Then sepaText = sepaText.Substring(0, 70)
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Nm>" & Diakriet(sepaText) & "</Nm>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 259

                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</CdtrAcct>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 230
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<RmtInf>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 232
                    sepaTeller += 1
                    ' The remittance text is written unchanged and without Diakriet; only the
                    ' removal of "&" in WegschrijvenBestand applies to it.
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Ustrd>" & kasRegel.omschrijving & "</Ustrd>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 239
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</RmtInf>"
                    sepaBestand(sepaTeller) = sepaText

                    Fase = 299
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & "</CdtTrfTxInf>"
                    sepaBestand(sepaTeller) = sepaText
                End If

            Next

            Fase = 816
            sepaTeller += 1
            sepaText = vbTab & vbTab & "</PmtInf>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 820
            sepaTeller += 1
            sepaText = vbTab & "</CstmrCdtTrfInitn>"
            sepaBestand(sepaTeller) = sepaText

            Fase = 821
            sepaTeller += 1
            sepaText = "</Document>"
            sepaBestand(sepaTeller) = sepaText

            ' Both placeholder pairs receive identical values because the file holds a single
            ' PmtInf block with all transactions.
            Dim aantalPosten As String = vbTab & vbTab & vbTab & "<NbOfTxs>" & aantal & "</NbOfTxs>"
            sepaBestand(indexRegel) = aantalPosten
            sepaBestand(indexRegelBetaling) = aantalPosten

            ' totaalPerBank is formatted like each amount: two decimals, no grouping, and the
            ' comma replaced by a point.
            Dim bedragen As String = FormatNumber(kasStaatGegevens.totaalPerBank.ToString, 2, False, True, False, 0)
            bedragen = bedragen.Replace(",", ".")
            bedragen = vbTab & vbTab & vbTab & "<CtrlSum>" & bedragen & "</CtrlSum>"

            sepaBestand(indexRegel2) = bedragen
            sepaBestand(indexRegel2Betaling) = bedragen

            WegschrijvenBestand(printOpties, sepaBestand, sepaTeller)

            If versleutel And wachtwoord.Trim <> "" Then
                Fase = 500
                ' Pause(1) runs between writing the XML and opening it for the zip.
                Pause(1)

                Fase = 501
                ' 2 bestaden zip en xml kiezen

                ' zip bestand maken

                Fase = 540
                Dim eenC1ZipFile As New C1ZipFile

                Fase = 550
                ' The zip goes into the folder of the XML file, meaning everything up to and
                ' including the last backslash. It is named "Sepa" plus the pay date with slashes
                ' turned into dashes, so dd/mm/yyyy gives Sepadd-mm-yyyy.zip. ErBnaam holds this
                ' path while the zip is built.
                Dim lastPosition As Integer = printOpties.sepaBestandsNaam.LastIndexOf(IO.Path.DirectorySeparatorChar)
                Dim eenSepaMap As String = printOpties.sepaBestandsNaam.Substring(0, lastPosition + 1)
                Dim eenDatum As String = printOpties.sepaBetaalDatum.Substring(0, 2) & printOpties.sepaBetaalDatum.Substring(3, 2)
                Dim eenZipBestandsNaam As String = "Sepa" & printOpties.sepaBetaalDatum.Replace("\", "-").Replace("/", "-") & ".zip"
                ErBnaam = eenSepaMap & eenZipBestandsNaam

                eenC1ZipFile.Create(eenSepaMap & eenZipBestandsNaam)

                Fase = 552
                ' The password is set before the entry is added, so C1Zip encrypts the added entry
                ' with it.
                eenC1ZipFile.Password = wachtwoord

                Fase = 554
                ' The XML file itself stays on disk unencrypted next to the zip, as the message
                ' tells the user.
                eenC1ZipFile.Entries.Add(printOpties.sepaBestandsNaam)
                MessageBox.Show("Er zijn 2 bestanden opgeslagen: XML (zonder wachtwoord) en ZIP (met wachtwoord).  Nu wordt de print samengesteld.", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessageBox.Show("Het Sepa bestand is gemaakt. " & printOpties.sepaBestandsNaam & ". Nu wordt de print samengesteld.", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            Fase = 560
            Fase = 556
            Cursor = Cursors.Default

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - MaakHetSepaBestand"
            ErPres()

        End Try

    End Sub
    ''' <summary>
    ''' Joins slots 1 to sepaTeller with line breaks, deletes any earlier file of the same name and
    ''' writes the text. A StreamWriter created from only a path writes UTF-8 without a byte-order
    ''' mark, which matches the encoding declared in the first line.
    ''' </summary>
    Private Sub WegschrijvenBestand(ByVal printOpties As objBetalenPrintOpties, ByVal sepaText As String(), ByVal sepaTeller As Integer)

        Dim tekst As String
        Dim regel As Integer
        Dim eenBestand As StreamWriter

        tekst = ""

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' Alle regels in 1 string

            For regel = 1 To sepaTeller
                tekst = tekst & sepaText(regel) & Environment.NewLine
            Next

            ' Removing every "&" keeps an unescaped ampersand from a name or description out of
            ' the XML. The character is dropped, not escaped.
            tekst = tekst.Replace("&", "")

            ' Bestand wegschrijven maar eerdere bestand wissen

            If IO.File.Exists(printOpties.sepaBestandsNaam) Then
                IO.File.Delete(printOpties.sepaBestandsNaam)
            End If

            eenBestand = New StreamWriter(printOpties.sepaBestandsNaam)

            Using (eenBestand)
                eenBestand.Write(tekst)
                eenBestand.Flush()
            End Using

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - WegschrijvenBestand"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Warns about IBANs used by more than one employee, looking only at ordinary net-wage lines.
    ''' For each such line that goes into SEPA, has no "*" in its IBAN and passes CheckIban, it
    ''' finds lines of other employees with the same IBAN and keeps the first. Returns True when
    ''' nothing is found or the user answers Yes. Example: if employees 10 and 11 share IBAN X, the
    ''' check for 10 keeps 11's line and the check for 11 keeps 10's line, so both are listed.
    ''' </summary>
    Private Function CheckDubbeleIBAN(ByVal kasStaatGegevens As objBetalenPrintGegevens) As Boolean
        Dim eenLijstMetIBANInfo As New List(Of objWerknemerGegevens)
        Dim omschrijving As String
        Dim logOud As String = ""
        Dim eenLijstVanPossiblePayments As List(Of objWerknemerGegevens)
        Dim eenLijstVanImpossiblePayments = New List(Of objWerknemerGegevens)

        Try
            eenLijstVanPossiblePayments = kasStaatGegevens.listKasstaatGegevens
            ' FindAll returns a new list, so the statement data itself is not filtered.
            eenLijstVanPossiblePayments = eenLijstVanPossiblePayments.FindAll(AddressOf FindToControleren)

            If eenLijstVanPossiblePayments.Count = 0 Then
                Return True
            End If
            For Each eenItem As objWerknemerGegevens In eenLijstVanPossiblePayments
                iBan = eenItem.iban
                werkNemerNummer = eenItem.nummer

                If Not eenItem.sepaOverslaan Then
                    If Not eenItem.iban.Contains("*") Then
                        If CheckIban(iBan, True) Then
                            ' logOud holds the employee of the previous item. Consecutive lines of
                            ' the same employee, such as several periods in the range, are
                            ' therefore compared only once.
                            If (Not logOud = werkNemerNummer) Then
                                eenLijstVanImpossiblePayments = eenLijstVanPossiblePayments.FindAll(
                                                    Function(x) x.iban = iBan And Not x.nummer = werkNemerNummer)
                                If eenLijstVanImpossiblePayments.Count >= 1 Then ' Soms komen er meerderen iban's
                                    eenLijstMetIBANInfo.Add(eenLijstVanImpossiblePayments(0))

                                End If

                            End If
                        End If
                    End If
                End If
                ' logOud is updated for every item, including the ones skipped by the conditions
                ' above.
                logOud = werkNemerNummer

            Next

            If eenLijstMetIBANInfo.Count = 0 Then
                Return True

            End If

            ' Sorting by IBAN places the lines that share an account next to each other in the
            ' message.
            eenLijstMetIBANInfo = eenLijstMetIBANInfo.OrderBy(Function(GetItem) GetItem.iban).ToList
            omschrijving = "Let op, sommige IBAN komen vaker voor. Dit gebeurt in de volgende gevallen." & Environment.NewLine & Environment.NewLine

            For Each eenIbanInfo As objWerknemerGegevens In eenLijstMetIBANInfo
                omschrijving = omschrijving & "Wn: " & eenIbanInfo.nummer & " IBAN: " & eenIbanInfo.iban & Environment.NewLine
            Next

            omschrijving = omschrijving & Environment.NewLine & "Wilt u toch doorgaan?"

            If (MessageBox.Show(omschrijving, "IBAN check", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes) Then
                Return True
            End If
            Return False

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - CheckDubbeleIBAN"
            ErPres()
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Predicate for FindAll that keeps only lines GetGegevensGewoonLoon marked as ordinary net
    ''' wage.
    ''' </summary>
    Private Function FindToControleren(ByVal item As objWerknemerGegevens) As Boolean

        Try
            If item.NettoLoon1 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - FindToControleren"
            ErPres()
            Return False
        End Try
    End Function

    '#######################################################################################################################################################
    '#######################################################################################################################################################
    ' Start all functions sub lines from the functional buttons
    '#######################################################################################################################################################
    '#######################################################################################################################################################
    Private Sub SlipFileActions(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties)
        Dim tellerBoekingen As Integer

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout

            ' SlipFileActions works on the current EmpNr. BoeknEind is shared and is reset for
            ' each employee. LeesSlipFile loads that employee's bookings, and LeesBoeking(n) puts
            ' booking n into SL, counting from 1.
            BoeknEind = False
            LeesSlipFile(WgNr, EmpNr)                        ' Lees de boekingsbestanden van de werknemer

            Do While Not BoeknEind
                tellerBoekingen += 1
                LeesBoeking(tellerBoekingen)

                ' "LEEG" in SL(1, 1) ends the loop. Any other booking is checked by SlipFileCheck
                ' and, if accepted, collected by GetGegevens while SL still holds it.
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True

                Else
                    Dim toevoegenRecord As Boolean = SlipFileCheck(kasStaatGegevens, printOpties)

                    If toevoegenRecord Then
                        GetGegevens(kasStaatGegevens, printOpties)

                    End If

                End If
            Loop

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SlipFileActions"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' All range tests include the chosen end, so periods 3 to 5 accept 3, 4 and 5 from SL(1, 2). Date-range
    ''' mode parses SL(1, 3) with a dd/mm/yyyy mask, and production mode parses SL(1, 4) with an
    ''' 00/00/00 mask. A booking whose date cannot be converted is left out.
    ''' </summary>
    Private Function SlipFileCheck(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties) As Boolean
        Dim resultaat As Boolean = False
        Dim tijdvak As Date

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Fase = 2
            Select Case kasStaatGegevens.gekozenPeriode
                Case "Periode"
                    Fase = 4
                    If ConvertToInt32(SL(1, 2)) >= kasStaatGegevens.periodeVan And
                       ConvertToInt32(SL(1, 2)) <= kasStaatGegevens.periodeTM Then
                        resultaat = True

                    End If

                Case "Tijdvak"
                    Fase = 6
                    If ConvertToDate(SL(1, 3), tijdvak, "00/00/0000", False, "") Then

                        If tijdvak >= kasStaatGegevens.tijdvakVan And
                           tijdvak <= kasStaatGegevens.tijdvakTM Then
                            resultaat = True

                        End If

                    End If
                Case "ProductieTijdvak"
                    Fase = 8
                    If ConvertToDate(SL(1, 4), tijdvak, "00/00/00", False, "") Then
                        Fase = 10
                        If tijdvak >= kasStaatGegevens.prodTijdvakVan And
                           tijdvak < kasStaatGegevens.prodTijdvakTM Then
                            resultaat = True

                        End If

                    End If
            End Select

            If Not resultaat Then
                Return False
            End If

            Fase = 1322
            ' printOpties.afdeling is an Integer used as a condition, so any non-zero department
            ' turns the filter on and zero accepts every booking. Convert.ToInt16 throws on a
            ' non-numeric SL(1, 5), and the Catch then returns False.
            If printOpties.afdeling Then
                If Convert.ToInt16(SL(1, 5)) = printOpties.afdeling Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If


        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SlipFileCheck"
            ErPres()
            Return False

        End Try
    End Function


    ''' <summary>
    ''' Collects the lines for the booking in SL in a fixed order: ordinary net wage unless
    ''' excluded, lines for extra bank accounts always, and fund lines when the fund option is on.
    ''' The rounding and SEPA counting below run over the whole list gathered so far, not just this
    ''' booking. After the last booking, aantalPostenSepa therefore holds the total number of lines
    ''' sent by SEPA.
    ''' </summary>
    Private Sub GetGegevens(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties)
        Dim aantalPosten As Integer

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            If Not printOpties.gewoonLoonNietMeenemen Then
                GetGegevensGewoonLoon(kasStaatGegevens, printOpties.maakSepabestand)
            End If
            GetGegevensOverigLoon(kasStaatGegevens, printOpties.maakSepabestand)

            If printOpties.tsfEnVakgFonds Then
                GetGegevensBouwLonenTsf(kasStaatGegevens, printOpties.maakSepabestand)
                GetGegevensBor(kasStaatGegevens, printOpties.maakSepabestand)

            End If

            ' De bedragen afronden op twee decimalen

            For Each eenNetto As objWerknemerGegevens In kasStaatGegevens.listKasstaatGegevens
                ' FormatNumber without grouping keeps each bedrag a plain two-decimal number,
                ' which MaakHetSepaBestand reads again. Rounding lines from earlier bookings a
                ' second time leaves them unchanged.
                eenNetto.bedrag = FormatNumber(eenNetto.bedrag, 2, False, False, False, 0)

            Next
            ' The three totals are rounded to cents after every booking, so they are always at two
            ' decimals when the print or SEPA file reads them.
            kasStaatGegevens.nettoTotaal = Math.Round(kasStaatGegevens.nettoTotaal, 2)
            kasStaatGegevens.totaalPerBank = Math.Round(kasStaatGegevens.totaalPerBank, 2)
            kasStaatGegevens.totaalPerKas = Math.Round(kasStaatGegevens.totaalPerKas, 2)

            If printOpties.maakSepabestand Then

                For Each eenLijnSepa As objWerknemerGegevens In kasStaatGegevens.listKasstaatGegevens
                    If eenLijnSepa.sepaOverslaan Then
                        ' One skipped line is enough to set this flag, and nothing in this form
                        ' clears it during a run.
                        kasStaatGegevens.aantalOvergeslagenInSepa = True
                    Else
                        aantalPosten += 1
                    End If

                Next
                kasStaatGegevens.aantalPostenSepa = aantalPosten
            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevens"
            ErPres()

        End Try

    End Sub

    Private Sub GetGegevensBor(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)
        Dim fondsNr As Integer
        Dim herkomst As String
        Dim loonRegel As Integer
        Dim eenBorRegel As objWerknemerGegevens
        Dim index As Integer
        Dim j As Integer

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            loonRegel = 19

            Do While SL(loonRegel, 1).ToUpper <> "EINDESLIP"
                loonRegel += 1
                If Val(SL(loonRegel, 1)) > 100 And Val(SL(loonRegel, 1)) < 199 Then
                    fondsNr = ConvertToInt32(SL(loonRegel, 1)) - 100

                    ' LK(4, fondsNr) needs at least 28 characters for this test; a shorter entry
                    ' throws and the Catch ends the scan for this booking.
                    If LK(4, fondsNr).Substring(27, 1) = "S" Then
                        eenBorRegel = New objWerknemerGegevens
                        eenBorRegel.nummer = EmpNr
                        eenBorRegel.woonPlaats = "Amsterdam"
                        ' gemaaktOp is the text of SL(1, 4) up to its first space. Without a
                        ' space, IndexOf returns −1, Substring throws and the Catch ends the scan
                        ' for this booking.
                        eenBorRegel.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
                        eenBorRegel.periode = SL(1, 2)
                        eenBorRegel.periodeDatum = SL(1, 3)
                        eenBorRegel.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
                        eenBorRegel.naam = "St.Tijdspaarfonds"
                        If Not sectorBouw Then
                            eenBorRegel.naam = "Vakantiefonds"
                        End If

                        eenBorRegel.iban = "NL10ABNA0437614328"
                        ' The amount from column 3 is scaled by AoPerc(index, 1) / AoPerc(index,
                        ' 0) when column 4 equals AoPerc(index, 0). An amount of 100 with
                        ' AoPerc(index, 0) = 2 and AoPerc(index, 1) = 1.5 becomes 75.
                        Getal = Val(SL(loonRegel, 3))

                        For index = 1 To 8
                            If AoPerc(index, 0) <> 0 AndAlso Val(SL(loonRegel, 4)) = AoPerc(index, 0) Then
                                Getal = AoPerc(index, 1) / AoPerc(index, 0) * Getal
                            End If
                        Next
                        eenBorRegel.bedrag = Getal.ToString
                        kasStaatGegevens.nettoTotaal += Getal

                        herkomst = "DO&R "

                        For j = 0 To Emp(9).Length - 1
                            If Emp(9).Substring(j, 1) <> "." And Emp(9).Substring(j, 1) <> " " Then
                                herkomst = herkomst & Emp(9).Substring(j, 1)
                            End If
                        Next

                        ' Setting SepaBetaalInfo here changes the shared value for every later
                        ' line in the run, including the ordinary net-wage lines of later
                        ' employees.
                        If SepaBetaalInfo.Trim.Length = 0 Then
                            SepaBetaalInfo = "Salaris"
                        End If

                        eenBorRegel.omschrijving = SepaBetaalInfo & " periode " & eenBorRegel.periode

                        ' The account is padded to 44 characters before ClieOfSepa, the same width
                        ' GetGegevensBouwLonenTsf passes.
                        ClieOfSepa(kasStaatGegevens, eenBorRegel, AddCharToString(eenBorRegel.iban, " ", 44, GeneralFunctions.StartPosition.Left, 0), maakSepaBestand)
                        kasStaatGegevens.listKasstaatGegevens.Add(eenBorRegel)
                    End If
                End If
            Loop

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensBor"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Creates a fund deduction line for each slip line whose column 5 has "095" at characters
    ''' 9–11. The digit at character 12 picks the row in ResStam, so "xxxxxxxxx0953" uses row 3.
    ''' Lines whose fund entry LK(4, code − 100) has "T" at character 27 are skipped.
    ''' </summary>
    Private Sub GetGegevensBouwLonenTsf(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)
        Dim iBan As String
        Dim resRegel As Integer
        Dim loonRegel As Integer
        Dim omschrijving As String
        Dim eenIngehoudenRegel As objWerknemerGegevens
        Dim i As Integer

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            loonRegel = 19

            Do While SL(loonRegel, 1).ToUpper <> "EINDESLIP"
                loonRegel += 1

                If SL(loonRegel, 5).Length >= 13 AndAlso
                    SL(loonRegel, 5).Substring(9, 3) = "095" Then
                    resRegel = ConvertToInt32(SL(loonRegel, 5).Substring(12, 1))

                    If LK(4, ConvertToInt32(ConvertToInt32(SL(loonRegel, 1)) - 100)).Substring(27, 1) <> "T" Then

                        eenIngehoudenRegel = New objWerknemerGegevens
                        eenIngehoudenRegel.nummer = EmpNr
                        eenIngehoudenRegel.woonPlaats = "Amsterdam"
                        eenIngehoudenRegel.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
                        eenIngehoudenRegel.periode = SL(1, 2)
                        eenIngehoudenRegel.periodeDatum = SL(1, 3)
                        eenIngehoudenRegel.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
                        eenIngehoudenRegel.naam = "St.Tijdspaarfonds"
                        ' The account field passed on is ResStam column 24 padded to 35
                        ' characters, followed by column 26, and then padded to 44 in total.
                        iBan = AddCharToString(ResStam(resRegel, 24), " ", 35, GeneralFunctions.StartPosition.Left, 0) & ResStam(resRegel, 26)

                        ' Outside sectorBouw, the fund is named "Vakantiefonds" and its iban is
                        ' set directly from ResStam column 24.
                        If Not sectorBouw Then
                            eenIngehoudenRegel.naam = "Vakantiefonds"
                            eenIngehoudenRegel.iban = ResStam(resRegel, 24)
                        End If

                        Getal = Val(SL(loonRegel, 3))

                        ' Same scaling as in GetGegevensBor, but Exit For applies only the first
                        ' matching percentage.
                        For i = 1 To 8
                            If AoPerc(i, 0) <> 0 AndAlso Val(SL(loonRegel, 4)) = AoPerc(i, 0) Then
                                Getal = AoPerc(i, 1) / AoPerc(i, 0) * Getal
                                Exit For
                            End If
                        Next

                        eenIngehoudenRegel.bedrag = Getal.ToString
                        kasStaatGegevens.nettoTotaal += Getal

                        ' Opmaken in veld
                        iBan = AddCharToString(iBan, " ", 44, GeneralFunctions.StartPosition.Left, 0)

                        ' Bedragen clieop en arbeiders bijhouden
                        ClieOfSepa(kasStaatGegevens, eenIngehoudenRegel, iBan, maakSepaBestand)

                        ' The description is set after ClieOfSepa has been called, so ClieOfSepa
                        ' sees the line without it. It is Emp(49), or Emp(9) without dots, then
                        ' the last nine characters of WG(13), then " Per " and the period, ending
                        ' for example in "123456789 Per 4".
                        If Emp(49).Trim.Length <> 0 Then
                            omschrijving = Emp(49).Trim & " " & WG(13).Trim.Substring(WG(13).Trim.Length - 9) & " Per " & eenIngehoudenRegel.periode

                        Else
                            omschrijving = Emp(9).Replace(".", "") & " " & WG(13).Trim.Substring(WG(13).Trim.Length - 9) & " Per " & eenIngehoudenRegel.periode
                        End If

                        eenIngehoudenRegel.omschrijving = omschrijving

                        kasStaatGegevens.listKasstaatGegevens.Add(eenIngehoudenRegel)
                    End If
                End If

            Loop

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensBouwLonenTsf"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Finds the bank slot that belongs to a wage code. Emp(12), Emp(21), Emp(27), Emp(29) and
    ''' Emp(50) each carry a three-character code at characters 119–121, and the first slot whose
    ''' code equals loonCode is returned. PadRight(122) keeps the Substring in range for short
    ''' slots. PadRight(119) on the result keeps the reads in GetNaamOverig, GetPlaatsOverig and
    ''' GetOmschrijvingOverig in range and leaves a longer value untouched.
    ''' </summary>
    Private Function GetBankRegel(ByVal loonCode As String, ByRef bankRegel As String) As Boolean

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            If Emp(12).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(12).PadRight(119)
                Return True

            ElseIf Emp(21).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(21).PadRight(119)
                Return True

            ElseIf Emp(27).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(27).PadRight(119)
                Return True

            ElseIf Emp(29).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(29).PadRight(119)
                Return True

            ElseIf Emp(50).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(50).PadRight(119)
                Return True

            Else
                Return False

            End If

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetBankRegel"
            ErPres()
            Return False

        End Try

    End Function
    Private Sub GetGegevensOverigLoon(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)
        Dim iBan As String
        Dim loonCode As String
        Dim regelSlip As Integer
        Dim eenOverigeRegel As objWerknemerGegevens

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            regelSlip = 20
            Do While SL(regelSlip, 1).ToUpper <> "EINDESLIP"
                loonCode = SL(regelSlip, 1)
                iBan = ""

                If GetBankRegel(loonCode, iBan) Then

                    eenOverigeRegel = New objWerknemerGegevens
                    eenOverigeRegel.nummer = EmpNr
                    eenOverigeRegel.periode = SL(1, 2)
                    eenOverigeRegel.periodeDatum = SL(1, 3)
                    eenOverigeRegel.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
                    eenOverigeRegel.naam = GetNaamOverig(iBan)
                    eenOverigeRegel.woonPlaats = GetPlaatsOverig(iBan)
                    ' gemaaktOp and the description both rely on Substring: SL(1, 4) must contain
                    ' a space and column 5 must have at least ten characters. Otherwise the Catch
                    ' ends the scan for this booking.
                    eenOverigeRegel.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))

                    ' Omschrijving
                    eenOverigeRegel.omschrijving = GetOmschrijvingOverig(iBan, SL(regelSlip, 5).Substring(10), loonCode)

                    ' Bedrag
                    Getal = ConvertToDouble(SL(regelSlip, 3)) * -1
                    ' ClieOfSepa is called after the amount and description are set and before the
                    ' line is added to the list.
                    eenOverigeRegel.bedrag = Getal.ToString
                    kasStaatGegevens.nettoTotaal += Getal

                    ' Bedragen clieop en arbeiders bijhouden
                    ClieOfSepa(kasStaatGegevens, eenOverigeRegel, iBan, maakSepaBestand)
                    kasStaatGegevens.listKasstaatGegevens.Add(eenOverigeRegel)

                End If

                regelSlip += 1
            Loop

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensOverigLoon"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Creates one line per booking for the ordinary net wage, using the amount from SL(3, 5) and
    ''' the account in Emp(16). The description comes from Emp(16) characters 45–74 unless they are
    ''' blank or "0". Otherwise it is SepaBetaalInfo with the period when that text has more than
    ''' one character, and otherwise "Netto loon". Each risky read has its own Try, so a short
    ''' Emp(16) or a time stamp without a space falls back instead of dropping the line.
    ''' </summary>
    Private Sub GetGegevensGewoonLoon(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)
        Dim iBan As String
        Dim eenNettoRegel As New objWerknemerGegevens

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            Fase = 3
            eenNettoRegel.nummer = EmpNr

            eenNettoRegel.naam = GetNaamWerknemer()

            eenNettoRegel.woonPlaats = GetWoonPlaats()

            Fase = 6
            Try
                eenNettoRegel.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
            Catch ex As Exception
                ' A fixed fallback date is used when SL(1, 4) has no space to cut at.
                eenNettoRegel.gemaaktOp = "01-01-2015"
            End Try

            eenNettoRegel.periode = SL(1, 2)
            eenNettoRegel.periodeDatum = SL(1, 3)

            Fase = 9
            Try
                eenNettoRegel.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
            Catch ex As Exception
                eenNettoRegel.sepaOverslaan = False
            End Try
            ' NettoLoon1 is the marker FindToControleren uses, so only these lines take part in
            ' CheckDubbeleIBAN.
            eenNettoRegel.NettoLoon1 = True
            Fase = 12
            Try
                If Emp(16).Substring(45, 31).Trim <> "" And
                   Emp(16).Substring(45, 31).Trim <> "0" Then
                    Fase = 15
                    eenNettoRegel.omschrijving = Emp(16).Substring(45, 31).Trim


                Else
                    Fase = 18
                    If SepaBetaalInfo.Trim.Length > 1 Then
                        eenNettoRegel.omschrijving = SepaBetaalInfo.Trim & " " & SL(1, 2)
                    Else
                        Fase = 21
                        eenNettoRegel.omschrijving = "Netto loon"

                    End If

                End If

            Catch ex As Exception
                Fase = 22
                eenNettoRegel.omschrijving = "Netto loon"

            End Try

            Fase = 23
            ' The net amount always comes from row 3, column 5 of the booking, whatever other
            ' lines it contains.
            Getal = ConvertToDouble(SL(3, 5))
            eenNettoRegel.bedrag = Getal.ToString

            ' Bedragen clieop en arbeiders bijhouden
            Fase = 26
            kasStaatGegevens.nettoTotaal += Getal

            Fase = 29
            ' The whole Emp(16) slot, untrimmed, is passed as the account field to ClieOfSepa.
            iBan = Emp(16)
            ClieOfSepa(kasStaatGegevens, eenNettoRegel, iBan, maakSepaBestand)

            Fase = 31
            kasStaatGegevens.listKasstaatGegevens.Add(eenNettoRegel)

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensGewoonLoon"
            ErPres()

        End Try

    End Sub
    ''' <summary>
    ''' Prefers the place in Emp(16) characters 97–116 when it has more than two characters.
    ''' Otherwise, or when Emp(16) is shorter than 117 characters, it uses Emp(6).
    ''' </summary>
    Private Function GetWoonPlaats() As String

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            If Emp(16).Length >= 119 Then
                If Emp(16).Substring(97, 22).Trim.Length > 2 Then ' Alleen als de woonplaats wordt ingevuld bij uitbetaald salaris
                    Return Emp(16).Substring(97, 22).Trim
                Else
                    Return Emp(6).Trim
                End If
            Else
                Return Emp(6).Trim
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetWoonPlaats"
            ErPres()
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' The description comes from the bank slot characters 45–74, otherwise from the slip text, and
    ''' otherwise from the wage code's text via GetOmschrijvingLoonCode. omschrijvingInSlip.Length
    ''' is used as a condition, so any non-empty text counts.
    ''' </summary>
    Private Function GetOmschrijvingOverig(ByVal bankRegel As String, ByVal omschrijvingInSlip As String, ByVal loonCode As String) As String

        Dim omschrijving As String = ""

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            omschrijving = bankRegel.Substring(45, 31).Trim

            If omschrijving.Length = 0 Then
                If omschrijvingInSlip.Length Then
                    omschrijving = omschrijvingInSlip
                Else
                    omschrijving = GetOmschrijvingLoonCode(loonCode)
                End If
            End If
            Return omschrijving

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetOmschrijvingOverig"
            ErPres()
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' The place comes from bank slot characters 97–116; when they are blank, it falls back to
    ''' GetWoonPlaats for the current employee.
    ''' </summary>
    Private Function GetPlaatsOverig(ByVal bankRegel As String) As String
        Dim plaats As String

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            plaats = bankRegel.Substring(97, 22).Trim

            If plaats.Length = 0 Then
                plaats = GetWoonPlaats()

            End If

            Return plaats

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetPlaatsNetto2"
            ErPres()
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' The name comes from bank slot characters 77–95; when they are blank, it falls back to
    ''' GetNaamWerknemer for the current employee.
    ''' </summary>
    Private Function GetNaamOverig(ByVal bankRegel As String) As String
        Dim naam As String

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            naam = bankRegel.Substring(77, 20).Trim

            If naam.Length = 0 Then
                naam = GetNaamWerknemer()

            End If

            Return naam

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetNaamNetto2"
            ErPres()
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Uses the name in Emp(16) characters 77–95 when it has more than three characters. Otherwise
    ''' it joins Emp(1) and Emp(2), splitting an Emp(2) longer than ten characters after the tenth;
    ''' a 15-character value adds its first ten and last five characters with a space between.
    ''' </summary>
    Private Function GetNaamWerknemer() As String
        Dim eenNaam As String

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            If Emp(16).Substring(77, 20).Trim.Length > 3 Then
                eenNaam = Emp(16).Substring(77, 20).Trim
                Return eenNaam
            End If

            eenNaam = Emp(1).Trim
            If Emp(2).Length <= 10 Then
                eenNaam = eenNaam & " " & Emp(2).Trim
            End If
            If Emp(2).Length > 10 Then
                eenNaam = eenNaam & " " & Emp(2).Substring(0, 10).Trim & " " & Emp(2).Substring(10).Trim
            End If

            Return eenNaam

        Catch Ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetNaamWerknemer"
            ErPres()
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Locks or unlocks the Ok, Einde and Terug buttons and switches the Ok caption and the cursor
    ''' together.
    ''' </summary>
    Private Sub SetControls(ByVal status As Boolean)

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            If status Then
                cmd_Ok.Text = "&Ok"
                Cursor = Cursors.Default

            Else
                cmd_Ok.Text = "Moment a.u.b."
                Cursor = Cursors.WaitCursor

            End If

            cmd_Ok.Enabled = status

            cmd_Einde.Enabled = status

            cmd_Terug.Enabled = status

            ' Refresh repaints at once, so the changed caption and cursor show before the long run
            ' that follows.
            Refresh()

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SetControls"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Subtracts 100 from the code, searches column 1 of LK in entries 1 to 100 for the result and
    ''' returns the text in column 2; code "123" looks for "23". When nothing matches, the loop ends
    ''' without Return and the function returns Nothing. A non-numeric code throws in Integer.Parse,
    ''' and the Catch also returns Nothing.
    ''' </summary>
    Private Function GetOmschrijvingLoonCode(ByVal loonCode As String) As String
        Dim index As Integer
        Dim loonCodeZonderHonderd As String

        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            loonCodeZonderHonderd = (Integer.Parse(loonCode) - 100).ToString

            For index = 1 To 100
                If LK(1, index).Trim = loonCodeZonderHonderd Then
                    Return LK(2, index).Trim
                End If
            Next

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetOmschrijvingLoonCode"
            ErPres()
            Return Nothing

        End Try

    End Function
    Private Sub frm_06BetaalSlipPeriode_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try


        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - Shown"
            ErPres()

        End Try
    End Sub

    Private Sub txtBoodschap_Enter(sender As Object, e As EventArgs) Handles txtBoodschap.Enter
        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' BeginInvoke defers SelectAll until the focus change has finished, so a mouse click
            ' into the box does not cancel the selection.
            Me.BeginInvoke(New Action(Sub() txtBoodschap.SelectAll()))

        Catch ex As Exception
            Err.Clear()

        End Try
    End Sub

    Private Sub txtBoodschap_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtBoodschap.KeyPress
        Try
            ' Replacing the typed character with Chr(0) keeps the listed characters out of the
            ' memo.
            If e.KeyChar = Chr(34) Or e.KeyChar = Chr(39) Or e.KeyChar = Chr(44) Or e.KeyChar = Chr(59) Or e.KeyChar = Chr(96) Or e.KeyChar = Chr(126) Then
                e.KeyChar = Chr(0) ' Geen quotes gebruiken in verbandmelding.
            End If
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtBoodschap_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtBoodschap.LostFocus
        Try
            ' The memo is saved only when it differs from WG(16); any error here is ignored.
            If WG(16) <> txtBoodschap.Text Then
                WG(16) = txtBoodschap.Text
                SchrijfWgStam()

            End If
        Catch
        End Try
    End Sub

    Private Sub txtBoodschap_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBoodschap.MouseHover
        Dim eenPosition As Point = Cursor.Position
        Dim eenToolTipText As String
        Try
            Fase = 0
            ErBnaam = "" ' Geen fout.

            ' The tooltip is placed one and a half cursor heights below the pointer and shown for
            ' 2000 ms.
            eenPosition.Y = eenPosition.Y + CInt(Cursor.Size.Height * 1.5)
            eenToolTipText = "Hier vult u een geheugensteun voor u zelf in."
            ToolTip1.Show(eenToolTipText, Me, PointToClient(eenPosition), 2000)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtMeldNweEmp_MouseHover"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Rewrites WG(40): the first 22 characters stay, characters 22–29 get the eight checkbox flags
    ''' in the order Load reads them, and everything from character 30 on is kept. The string is
    ''' then padded with "0" to 40 characters, and position 38 receives the batch flag.
    ''' A WG(40) shorter than 30 characters keeps nothing after character 30 and is padded
    ''' as described. A 30-character WG(40) becomes its first 22 characters, the eight
    ''' flags and ten zeros, with the batch flag at character 37.
    ''' </summary>
    Private Sub WerkWgBij()

        Dim eenPart1 As String
        Dim eenPart2 As String
        Dim eenPart3 As String

        Try
            ' In slipdata begin tot en met positie 21 niet wijzigen
            eenPart3 = WG(40).PadRight(30).Substring(30)

            eenPart2 = If(chk_LevensLoop.Checked, "1", "0") & If(chk_TweedeRekening.Checked, "1", "0") & If(chk_BankSparen.Checked, "1", "0") _
                        & If(chk_TsfEnVakgFonds.Checked, "1", "0") & If(chk_GewoonLoon.Checked, "1", "0") & If(chk_KolomMaakDatum.Checked, "1", "0") _
                        & If(chk_SepaBestand.Checked, "1", "0") & If(chk_PrintBestandsLocatie.Checked, "1", "0")

            If WG(40).Length < 22 Then

                While WG(40).Length < 22
                    WG(40) += "0"
                End While

            End If

            WG(40) = WG(40).Substring(0, 22) & eenPart2 & eenPart3

            While WG(40).Length < 40
                WG(40) += "0"
            End While

            eenPart1 = If(ChkBatch.Checked, "1", "0")
            WG(40) = VervangDeelString(WG(40), 38, eenPart1)

            SchrijfWgStam()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - WerkWgBij"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Replaces accented letters with plain ones for the SEPA names. A set of letters is compared
    ''' directly, and every other character is compared by its Asc value against the listed codes;
    ''' each match appends the letter of its branch. Unmatched characters are copied as they are,
    ''' and an empty input is returned unchanged. Every branch appends exactly one character, so the
    ''' result has the same length as the input.
    ''' </summary>
    Private Function Diakriet(x As String) As String

        Dim digit As Integer
        Dim i As Integer
        Dim letter As String

        Try
            Diakriet = ""
            If x.Length > 0 Then
                Diakriet = ""
                For i = 0 To x.Length - 1
                    letter = x.Substring(i, 1)
                    If letter = "č" Then
                        Diakriet = Diakriet & "c"        ' C+^
                    ElseIf letter = "ď" Then
                        Diakriet = Diakriet & "d"        ' D+^
                    ElseIf letter = "ě" Then
                        Diakriet = Diakriet & "e"        ' E+^
                    ElseIf letter = "ľ" Then
                        Diakriet = Diakriet & "l"        ' L+^
                    ElseIf letter = "ň" Then
                        Diakriet = Diakriet & "n"        ' N+^
                    ElseIf letter = "ǒ" Then
                        Diakriet = Diakriet & "o"        ' O+^
                    ElseIf letter = "ř" Then
                        Diakriet = Diakriet & "r"        ' R+^
                    ElseIf letter = "š" Then
                        Diakriet = Diakriet & "s"        ' S+^
                    ElseIf letter = "ť" Then
                        Diakriet = Diakriet & "t"        ' T+^
                    ElseIf letter = "ž" Then
                        Diakriet = Diakriet & "z"        ' Z+^

                    ElseIf letter = "Č" Then
                        Diakriet = Diakriet & "C"        ' C+^
                    ElseIf letter = "Ď" Then
                        Diakriet = Diakriet & "D"        ' D+^
                    ElseIf letter = "Ě" Then
                        Diakriet = Diakriet & "E"        ' E+^
                    ElseIf letter = "Ľ" Then
                        Diakriet = Diakriet & "L"        ' L+^
                    ElseIf letter = "Ǒ" Then
                        Diakriet = Diakriet & "O"        ' O+^
                    ElseIf letter = "Ř" Then
                        Diakriet = Diakriet & "R"        ' R+^
                    ElseIf letter = "Š" Then
                        Diakriet = Diakriet & "S"        ' S+^
                    ElseIf letter = "Ť" Then
                        Diakriet = Diakriet & "T"        ' T+^
                    ElseIf letter = "Ž" Then
                        Diakriet = Diakriet & "Z"        ' Z+^

                    Else
                        digit = Asc(letter)

                        If (digit >= 224 And digit <= 229) Or digit = 257 Or digit = 259 Or digit = 261 Then
                            Diakriet = Diakriet & "a"     ' a

                        ElseIf (digit >= 192 And digit <= 197) Or digit = 256 Or digit = 258 Or digit = 260 Then
                            Diakriet = Diakriet & "A"    ' A

                        ElseIf digit = 231 Or digit = 263 Or digit = 265 Or digit = 267 Or digit = 269 Then
                            Diakriet = Diakriet & "c"    ' c

                        ElseIf digit = 199 Or digit = 262 Or digit = 264 Or digit = 266 Or digit = 268 Then
                            Diakriet = Diakriet & "C"    ' C

                        ElseIf digit = 271 Or digit = 273 Then
                            Diakriet = Diakriet & "d"    ' d

                        ElseIf digit = 270 Or digit = 272 Then
                            Diakriet = Diakriet & "D"    ' D

                        ElseIf (digit >= 232 And digit <= 235) Or digit = 275 Or digit = 277 Or digit = 279 _
                            Or digit = 281 Or digit = 283 Then
                            Diakriet = Diakriet & "e"     ' e

                        ElseIf (digit >= 200 And digit <= 203) Or digit = 274 Or digit = 276 Or digit = 278 _
                            Or digit = 280 Or digit = 282 Then
                            Diakriet = Diakriet & "E"    ' E

                        ElseIf digit = 285 Or digit = 287 Or digit = 289 Or digit = 291 Then
                            Diakriet = Diakriet & "g"    ' g

                        ElseIf digit = 284 Or digit = 286 Or digit = 288 Or digit = 290 Then
                            Diakriet = Diakriet & "G"    ' G

                        ElseIf digit = 293 Or digit = 295 Then
                            Diakriet = Diakriet & "h"    ' h

                        ElseIf digit = 292 Or digit = 294 Then
                            Diakriet = Diakriet & "H"    ' H

                        ElseIf (digit >= 236 And digit <= 239) Or digit = 297 Or digit = 299 Or digit = 301 Or digit = 303 Or digit = 305 Then
                            Diakriet = Diakriet & "i"    ' i

                        ElseIf (digit >= 204 And digit <= 207) Or digit = 296 Or digit = 298 Or digit = 300 Or digit = 302 Or digit = 304 Then
                            Diakriet = Diakriet & "I"    ' I

                        ElseIf digit = 309 Then
                            Diakriet = Diakriet & "j"    ' j

                        ElseIf digit = 308 Then
                            Diakriet = Diakriet & "J"    ' J

                        ElseIf digit = 311 Or digit = 312 Then
                            Diakriet = Diakriet & "k"    ' k

                        ElseIf digit = 310 Then
                            Diakriet = Diakriet & "K"    ' K

                        ElseIf digit = 314 Or digit = 316 Or digit = 318 Or digit = 320 Or digit = 322 Then
                            Diakriet = Diakriet & "l"    ' l

                        ElseIf digit = 313 Or digit = 315 Or digit = 317 Or digit = 319 Or digit = 321 Then
                            Diakriet = Diakriet & "L"    ' L

                        ElseIf digit = 241 Or digit = 324 Or digit = 326 Or digit = 328 Or digit = 331 Then
                            Diakriet = Diakriet & "n"    ' n

                        ElseIf digit = 209 Or digit = 323 Or digit = 325 Or digit = 327 Or digit = 330 Then
                            Diakriet = Diakriet & "N"    ' N

                        ElseIf (digit >= 242 And digit <= 246) Or digit = 248 Or digit = 333 Or digit = 335 Or digit = 337 Then
                            Diakriet = Diakriet & "o"    ' o

                        ElseIf (digit >= 210 And digit <= 214) Or digit = 216 Or digit = 332 Or digit = 334 Or digit = 336 Then
                            Diakriet = Diakriet & "O"    ' O

                        ElseIf digit = 341 Or digit = 343 Or digit = 345 Then
                            Diakriet = Diakriet & "r"    ' r

                        ElseIf digit = 340 Or digit = 342 Or digit = 344 Then
                            Diakriet = Diakriet & "R"    ' R

                        ElseIf digit = 347 Or digit = 349 Or digit = 351 Or digit = 353 Then
                            Diakriet = Diakriet & "s"    ' s

                        ElseIf digit = 346 Or digit = 348 Or digit = 350 Or digit = 352 Then
                            Diakriet = Diakriet & "S"    ' S

                        ElseIf digit = 355 Or digit = 357 Or digit = 359 Then
                            Diakriet = Diakriet & "t"    ' t

                        ElseIf digit = 354 Or digit = 356 Or digit = 358 Then
                            Diakriet = Diakriet & "T"    ' T

                        ElseIf (digit >= 249 And digit <= 252) Or digit = 361 Or digit = 363 _
                            Or digit = 365 Or digit = 367 Or digit = 369 Or digit = 371 Then
                            Diakriet = Diakriet & "u"      ' u

                        ElseIf (digit >= 217 And digit <= 220) Or digit = 360 Or digit = 362 Or digit = 364 _
                            Or digit = 366 Or digit = 368 Or digit = 370 Then
                            Diakriet = Diakriet & "U"    ' U

                        ElseIf digit = 373 Then
                            Diakriet = Diakriet & "w"    ' w

                        ElseIf digit = 372 Then
                            Diakriet = Diakriet & "W"    ' W

                        ElseIf digit = 253 Or digit = 255 Or digit = 375 Then
                            Diakriet = Diakriet & "y"    ' y

                        ElseIf digit = 221 Or digit = 376 Or digit = 374 Then
                            Diakriet = Diakriet & "Y"    ' Y

                        ElseIf digit = 378 Or digit = 380 Or digit = 382 Then
                            Diakriet = Diakriet & "z"    ' z

                        ElseIf digit = 377 Or digit = 379 Or digit = 381 Then
                            Diakriet = Diakriet & "Z"    ' Z

                        ElseIf digit = 230 Then
                            Diakriet = Diakriet & "a"

                        ElseIf digit = 156 Then
                            Diakriet = Diakriet & "o"

                        ElseIf digit = 307 Then
                            Diakriet = Diakriet & "y"

                        ElseIf digit = 223 Then
                            Diakriet = Diakriet & "s"

                        ElseIf digit = 198 Then
                            Diakriet = Diakriet & "A"

                        ElseIf digit = 140 Then
                            Diakriet = Diakriet & "O"

                        ElseIf digit = 306 Then
                            Diakriet = Diakriet & "Y"

                        Else
                            Diakriet = Diakriet & letter

                        End If

                    End If

                Next

            Else
                Diakriet = x

            End If

        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Diakriet"
            ErPres()

        End Try


        ' ÀÁÂÃÄÅÇÈÉÊËÌÏÒÓÔÕÖØÙÚÛÜÑŸÍÍÊÊÆŒŠŽÂÁÀÃÉÈÇÐÑÓÒÕÎÍÏ ((ê))
    End Function


    '#######################################################################################################################################################
    '#######################################################################################################################################################
    ' End all functions sub lines from the functional buttons
    '#######################################################################################################################################################
    '#######################################################################################################################################################

End Class
