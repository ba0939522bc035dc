Imports LogiSal
Imports SelnoDor.SelnoDorTypes
Imports System.ComponentModel
Imports LessClass


Partial Public Class frm_WerkNemer
    Inherits Form


    ''' <summary>
    ''' Removes the employee from the self-service portal behind a chain of guards. Each failed
    ''' guard shows a message and leaves the sub before anything is sent. Fase is set before each
    ''' stage so the catch can report which stage failed.
    ''' </summary>
    Private Sub btn_LessDelete_Click(sender As Object, e As EventArgs) Handles btn_LessDelete.Click


        Dim checkEmpNumber As String
        Dim defaultData As String
        Try
            Fase = 2
            ' The address starts empty, so when the multi-user setting below does not match,
            ' CheckEmail fails and the licence-holder address LicGeg(9) is tried instead.
            Dim emailAddress As String = ""

            ' The logged-in user's own address is tried first only when instellingen.multiUser
            ' equals this exact value.
            If instellingen.multiUser = "199959" Then
                emailAddress = gebruiker.EmailGebruiker
            End If
            ' The fallback order is user address, then LicGeg(9). If neither passes CheckEmail,
            ' deletion stops, because this address is sent with the delete request.
            If CheckEmail(emailAddress, False) = False Then
                emailAddress = LicGeg(9)
            End If
            If CheckEmail(emailAddress, False) = False Then
                Messkop = "E-mail"
                Messbody = "Geen geldig e-mail adres bij Gegevens licentiehouder en/of gebruiker." &
                    " Dat is vereist voor terugkoppeling. Verwijderen gaat niet door."
                MessageBox.Show(Messbody, Messkop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Fase = 16
            ' The BSN becomes the EmployeeNumber of the request, so it must pass CheckBSNNummer
            ' before the portal is contacted.
            If Not CheckBSNNummer(lgs_BsnNummer.Text, False) Then

                MessageBox.Show("Het BSN van de werknemer is niet goed.",
                                "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If
            Fase = 20
            ' The employee's own address is checked with True as second argument, unlike the
            ' sender checks above. It is only a precondition and is not put in the request.
            If Not CheckEmail(txt_Email.Text, True) Then

                MessageBox.Show("Ga eerst naar tab Algemeen en vul een geldig e-mailadres in.",
                                "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            Messkop = "SelnoDor-ESS"
            Messbody = "Als u verder gaat dan wordt deze werknemer in SelnoDor Employee Self Service verwijderd." &
                    Environment.NewLine & "Deze werknemer kan de salarisspecificaties dan niet meer raadplegen." &
                    Environment.NewLine & "Wilt u dit nu doen?"

            ' Any answer other than Yes ends the sub without a message.
            Antw = MessageBox.Show(Messbody, Messkop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Antw = DialogResult.Yes Then
                ' As a second confirmation, the typed text must equal EmpNr. Any other input,
                ' including an unedited "0000" when EmpNr differs, leads to the refusal message.
                Messbody = "Voer het werknemernummer (4 posities) in. Deze werknemer kan de salarisspecificaties niet meer inzien."
                defaultData = "0000"
                checkEmpNumber = Interaction.InputBox(Messbody, Messkop, defaultData)

                If checkEmpNumber = EmpNr Then

                    Dim empRec As New Helpers.IEmployee
                    Dim ahLess As New Helpers.ApiHelpers
                    ' The token is fetched once, before the record is filled and before either
                    ' delete call.
                    ahLess.GetToken()
                    ' The company is identified as LogiKlantnr and WgNr joined by a dot, e.g. 123
                    ' and 4 give "123.4".
                    empRec.CompanyNumber = (LogiKlantnr & "." & WgNr)
                    ' The BSN, not EmpNr, is sent as the employee number.
                    empRec.EmployeeNumber = lgs_BsnNummer.Text.Trim
                    empRec.EmailAddress = (emailAddress)
                    ' A soft delete and then a hard delete are issued for the same record, in that
                    ' order.
                    ahLess.DeleteEmployeeSoft(empRec)
                    ahLess.DeleteEmployeeHard(empRec)

                    ' Only the form's radio buttons change to the excluded state here; nothing is
                    ' saved by this handler.
                    opt_EssGeen.Checked = False
                    Opt_EssActief.Checked = False
                    Opt_EssUitgezonderd.Checked = True
                    MessageBox.Show("SelnoDor ESS is geinformeerd en status is op Uitgezonderd gezet.", "ESS")
                Else
                    MessageBox.Show("Opdracht geweigerd. ")
                End If
            End If

        Catch ex As Exception
            ' ErModule is set, but only a warning with the Fase number is shown; ErPres is not
            ' called here.
            ErModule = "Werknemer - frm_Werknemer - btn_LessDelete_Click"
            MessageBox.Show("Fout in UpdateEss Fase=" & Fase.ToString & ". U kunt wel doorwerken. ", "SelnoDor-ESS",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Rejects benefit codes that do not fit the employee. Rejection sets SelectedIndex to 0, which
    ''' raises this event again, and the checks then rerun on item 0's text. FormLoad skips the
    ''' checks while the form is being filled.
    ''' </summary>
    Private Sub cbo_BouwVerbijzonderingIkvCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_BouwVerbijzonderingIkvCode.SelectedIndexChanged
        Try
            If FormLoad Then Exit Sub

            Dim werkJaar As DateTime
            Dim leeftijdInWerkjaar As DateTime
            Dim aowDatum As DateTime

            ' The code is taken as the first three characters of the selected text.
            If cbo_BouwVerbijzonderingIkvCode.Text.Substring(0, 3) = "VAD" Then
                ' And evaluates both TryParse calls. Day and month are both 01, so werkJaar is 1
                ' January of ditJaar whatever the culture's day/month order.
                If DateTime.TryParse(Emp(10), aowDatum) And DateTime.TryParse("01/01/" & ditJaar.ToString, werkJaar) Then
                    ' The limit date is Emp(10) plus 55 years. Example: Emp(10) 15-03-1968 gives
                    ' 15-03-2023. With ditJaar 2023, 1 January 2023 is earlier, so the choice is
                    ' refused; with ditJaar 2024 it is kept.
                    leeftijdInWerkjaar = aowDatum.AddYears(55)

                    ' The limit must be reached on or before 1 January; reaching it later in the
                    ' working year is not enough.
                    If werkJaar < leeftijdInWerkjaar Then

                        MessageBox.Show("Let op: Deze regeling geldt alleen voor werknemers die 55+ zijn. Uw keuze wordt geweigerd.",
                                        "VAD", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        cbo_BouwVerbijzonderingIkvCode.SelectedIndex = 0
                    End If
                End If
            End If

            ' ULK and WGP are refused whenever SectorID is "035", independently of the VAD check
            ' above.
            If SectorID = "035" Then
                If cbo_BouwVerbijzonderingIkvCode.Text.Substring(0, 3) = "ULK" Or
                   cbo_BouwVerbijzonderingIkvCode.Text.Substring(0, 3) = "WGP" Then
                    MessageBox.Show("Let op: Deze optie is niet beschikbaar voor PFZW",
                                    "Verbijzondering IKV", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cbo_BouwVerbijzonderingIkvCode.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - EssKlik"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Shows a file dialog prefilled with the trimmed WG(38) and opens the chosen file with its
    ''' associated program through Process.Start. Cancel does nothing.
    ''' </summary>
    Private Sub Cmd0BestjeWg_Click(sender As Object, e As EventArgs) Handles Cmd0BestjeWg.Click
        Try
            Fase = 0
            ErBnaam = ""

            cd1.Title = "Selecteer bestand"
            cd1.Filter = "Alle bestanden (*.*)|*.*"
            cd1.FilterIndex = 1
            cd1.FileName = Trim(WG(38))

            Fase = 4
            If cd1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Process.Start(cd1.FileName)

            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - CmdOBestjeWg_Click"
            ErPres()

        End Try


    End Sub

    ''' <summary>
    ''' Selection is deferred with BeginInvoke so it runs after the focus change has finished. This
    ''' sub has no Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub txtWwPdfSpec_Enter(sender As Object, e As EventArgs) Handles txtWwPdfSpec.Enter
        Try
            Fase = 0
            ErBnaam = ""

            Me.BeginInvoke(New Action(AddressOf SelectWwPdfSpec))

        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txtWwPdfSpec_Enter"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' A password containing a space is cleared and focus is sent back. The inner Try swallows a
    ''' failing Focus call, so the outer catch is not reached for it. Like the Enter handler, it has
    ''' no Handles clause.
    ''' </summary>
    Private Sub txtWwPdfSpec_LostFocus(sender As Object, e As EventArgs) Handles txtWwPdfSpec.LostFocus

        Try
            ' InStr returns the 1-based position, or 0 when there is no space.
            If InStr(txtWwPdfSpec.Text, " ") > 0 Then

                MessageBox.Show("Er mogen geen spaties in een wachtwoord zitten", "Wachtwoord fout ",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

                txtWwPdfSpec.Text = ""

                Try
                    Me.txtWwPdfSpec.Focus()
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - txtWwPdfSpec_LostFocus"
            ErPres()

        End Try


    End Sub

    ''' <summary>
    ''' Salary and weekly hours both recalculate on LostFocus, so the hourly wage follows a change
    ''' to either field.
    ''' </summary>
    Private Sub lgs_SchaalSalarisVoltijd_LostFocus(sender As Object, e As EventArgs) Handles lgs_SchaalSalarisVoltijd.LostFocus
        BerekenUurloon()
    End Sub
    ''' <summary>
    ''' Computes a weekly amount, converts it with Emp(90) and WG(43), and divides by hours. The
    ''' labels are hidden first, so a failing or zero result leaves no stale value. The catch sets
    ''' ErModule only and reports nothing.
    ''' </summary>
    Private Sub BerekenUurloon()

        Try
            lbl_Uurloon.Text = ""
            lbl_Uurloon.Visible = False
            lbl_RekenUL.Visible = False
            Dim Sa As Double = lgs_SchaalSalarisVoltijd.GetalAsDouble

            If Sa = 0 Then
                Fase = 10
                Dim i As Integer
                ' Only used when no scale salary is entered. Wlk(1,i) minus 100 indexes LK.
                ' Entries whose LK(4,...) text does not start with "1", or has "J" at position 12
                ' or 14, are skipped.
                For i = 1 To WlkLaatste

                    If Strings.Left(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 1) <> "1" Then Continue For
                    If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J" Then Continue For
                    Fase = 14
                    ' Positions 11 to 14; as 12 and 14 are already known not to be "J", a "J"
                    ' found here sits at position 11 or 13, and Wlk(2,i) is then added.
                    Oude = Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 11, 4)
                    If InStr(Oude, "J") Then
                        Sa += Val(Wlk(2, i))
                    End If
                Next i
            End If

            If Sa > 0 Then


                ' Emp(90) picks the conversion. Example with 2610 and digit "0": 2610*12/261*5 =
                ' 600. Value 2 divides by 4, value 3 uses factor 4 instead of 12, value 4
                ' multiplies by 5, and other values leave Sa unchanged.
                If Val(Emp(90)) = 0.0 Then
                    ' Padding with seven zeros makes Mid at position 7 always find a character, so
                    ' a short WG(43) reads as "0". Digits "0" and "3" use 261, "2" uses 260, "1"
                    ' uses AP(7), and any other digit leaves Sa unchanged.
                    If Mid(WG(43) & "0000000", 7, 1) = "0" Then
                        Sa = Sa * 12 / 261 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "1" Then
                        Sa = Sa * 12 / AP(7) * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                        Sa = Sa * 12 / 260 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then
                        Sa = Sa * 12 / 261 * 5
                    End If
                ElseIf Val(Emp(90)) = 2.0 Then
                    Sa = Sa / 4
                ElseIf Val(Emp(90)) = 3.0 Then
                    If Mid(WG(43) & "0000000", 7, 1) = "0" Then
                        Sa = Sa * 4 / 261 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "1" Then
                        Sa = Sa * 4 / AP(7) * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "2" Then
                        Sa = Sa * 4 / 260 * 5
                    ElseIf Mid(WG(43) & "0000000", 7, 1) = "3" Then
                        Sa = Sa * 4 / 261 * 5
                    End If
                ElseIf Val(Emp(90)) = 4.0 Then
                    Sa = Sa * 5
                End If
                Fase = 40
                ' The divisor depends on whether a scale salary was entered, not on Sa. Entered
                ' salary divides by WG(18); a sum of components divides by lgs_UrenWeek. Example:
                ' 600 with WG(18) = 40 gives 15.00.
                If lgs_SchaalSalarisVoltijd.GetalAsDouble > 0 Then
                    If Val(WG(18)) <> 0 Then Sa = Sa / Val(WG(18)) Else Sa = 0
                Else
                    If lgs_UrenWeek.GetalAsDouble <> 0 Then Sa = Sa / lgs_UrenWeek.GetalAsDouble Else Sa = 0
                End If
                ' Only a non-zero result is shown, rounded to two decimals by DoubleToDecs.
                If Sa <> 0 Then
                    lbl_Uurloon.Text = DoubleToDecs(Sa, 2)
                    lbl_Uurloon.Visible = True
                    lbl_RekenUL.Visible = True
                End If
            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - BerekenUurloon"

        End Try

    End Sub

    Private Sub lgs_UrenWeek_LostFocus(sender As Object, e As EventArgs) Handles lgs_UrenWeek.LostFocus
        BerekenUurloon()

    End Sub
    ''' <summary>
    ''' The four Validating handlers never set e.Cancel, so focus always moves on. Correction
    ''' happens inside the public Valideer methods by unchecking the box.
    ''' </summary>
    Private Sub chkLkvOuderen_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvOuderen.Validating
        ValideerLkvOuderen()
    End Sub
    Private Sub chkLkvGehandicapt_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvGehandicapt.Validating
        ValideerLkvHandicap()
    End Sub
    Private Sub chkLkvBanenafspraak_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvBanenafspraak.Validating
        ValideerLkvBanenafspraak()
    End Sub

    Private Sub chkLkvHerplaatsAgh_Validating(sender As Object, e As CancelEventArgs) Handles chkLkvHerplaatsAgh.Validating
        ValideerLkvHerplaatsAgh()
    End Sub

    ''' <summary>
    ''' Does nothing when the box is unchecked. The AowerBijInDienst check comes first and exits, so
    ''' only one message appears. Next, LeeftijdOpDatum(Emp(10), Emp(14)) below 56 unchecks the box:
    ''' 55 is refused, 56 is kept.
    ''' </summary>
    Public Sub ValideerLkvOuderen()

        Try
            Fase = 0
            If chkLkvOuderen.Checked = True Then
                If AowerBijInDienst("") Then

                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV oudere wordt uitgezet.", "LKV oudere werknemer",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    chkLkvOuderen.Checked = False
                    Exit Sub
                End If
                If LeeftijdOpDatum(Emp(10), Emp(14)) < 56 Then
                    MessageBox.Show("Deze werknemer is jonger dan 56 bij indiensttreding.", "LKV oudere werknemer",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    chkLkvOuderen.Checked = False
                End If
            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - ValideerLkvOuderen"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Runs only the AowerBijInDienst check; unlike the older-employee variant, it has no age
    ''' limit.
    ''' </summary>
    Public Sub ValideerLkvHandicap()

        Try
            Fase = 2
            If chkLkvGehandicapt.Checked = True Then
                If AowerBijInDienst("") Then

                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV gehandicapte wordt uigezet.", "LKV gehandicapte werknemer",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    chkLkvGehandicapt.Checked = False
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - ValideerLkvHandicap"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Same single AowerBijInDienst check, applied to the job-agreement box.
    ''' </summary>
    Public Sub ValideerLkvBanenafspraak()

        Try
            Fase = 2
            If chkLkvBanenafspraak.Checked = True Then
                If AowerBijInDienst("") Then

                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV banenafspraak wordt uitgezet.", "LKV banenafspraak",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    chkLkvBanenafspraak.Checked = False
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - ValideerLkvBanenafspraak"
            ErPres()

        End Try

    End Sub
    ''' <summary>
    ''' Same single AowerBijInDienst check, applied to the reinstatement box.
    ''' </summary>
    Public Sub ValideerLkvHerplaatsAgh()

        Try
            Fase = 2
            If chkLkvHerplaatsAgh.Checked = True Then
                If AowerBijInDienst("") Then

                    MessageBox.Show("Deze werknemer is Aower bij indiensttreding. LKV wordt uitgezet.", "LKV herplaatsAgh",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    chkLkvHerplaatsAgh.Checked = False
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ErModule = "SalberDN - FrmEmolu - ValideerLkvHerplaatsAgh"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' EmployeeChecks must pass before buttons are disabled. The employee and description are
    ''' written out before the modal dialog opens, and buttons are re-enabled only after it closes.
    ''' </summary>
    Private Sub btnLBverklaring_Click(sender As Object, e As EventArgs) Handles btnLBverklaring.Click

        Try
            ErBnaam = ""
            Fase = 0

            If EmployeeChecks() = False Then Exit Sub

            KnoppenUit()
            EmployeeToArray()

            EmployeeToFile()

            SaveOmschrijvingToFile()

            Dim frmLB As New frm_LBverklaring
            frmLB.ShowDialog()
            KnoppenAan()

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-btnLBverklaring_Click"
            ErPres()
            KnoppenAan()

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds EmpNaam from the surname plus Emp(2) split after its ninth character, each part
    ''' trimmed. Separate Try blocks keep the parts already built when Emp(2) is too short for
    ''' Substring. A 5-character Emp(2) leaves only the surname, and exactly 9 characters adds a
    ''' trailing space.
    ''' </summary>
    Private Sub txt_AchterNaam_LostFocus(sender As Object, e As EventArgs) Handles txt_AchterNaam.LostFocus

        Try
            Emp(1) = txt_AchterNaam.Text.Trim

            EmpNaam = Emp(1)

        Catch ex As Exception

        End Try
        Try
            EmpNaam &= " " & Emp(2).Substring(0, 9).Trim

        Catch ex As Exception

        End Try
        Try
            EmpNaam &= " " & Emp(2).Substring(9).Trim

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty date is accepted. A year before 1990 is refused. When a start date exists, an end
    ''' date reported by ControleOpDatum with VoorDatum is refused. Select() returns focus, but the
    ''' entered value stays.
    ''' </summary>
    Private Sub lgs_DatumEindContract_Leave(sender As Object, e As EventArgs) Handles lgs_DatumEindContract.Leave

        Try
            ErBnaam = ""
            Fase = 0
            If lgs_DatumEindContract.IsEmpty Then Exit Sub

            If lgs_DatumEindContract.DatumAsJaar < 1990 Then
                MessageBox.Show("Het jaar van deze datum klopt niet.", "Datum eind contract",
                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                lgs_DatumEindContract.Select()
                Exit Sub
            End If
            If lgs_DatumInDienst.IsEmpty = False Then
                If lgs_DatumEindContract.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, LogiSal.LogiSalDateBox.CheckOpties.VoorDatum) = True Then
                    MessageBox.Show("Datum eind contract moet zijn op of na datum in dienst. Vul anders 00/00/0000 in.",
                                    "Datum eind contract",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_DatumEindContract.Select()
                End If
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_DatumEindContract_Leave"
            ErPres()

        End Try

    End Sub


    Private Sub lgs_DatumEindContract_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles lgs_DatumEindContract.MaskInputRejected

    End Sub

    Private Sub cbo_Woonland_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_Woonland.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Residence in the Netherlands and EU residence are exclusive. Checking NL clears and disables
    ''' EU; unchecking NL re-enables EU without re-checking it.
    ''' </summary>
    Private Sub ChkInwNL_CheckedChanged(sender As Object, e As EventArgs) Handles ChkInwNL.CheckedChanged

        Try
            If ChkInwNL.Checked = True Then
                ChkInwEu.Enabled = False
                ChkInwEu.Checked = False
            Else
                ChkInwEu.Enabled = True
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-ChkInwNL_CheckedChanged"
            ErPres()


        End Try

    End Sub

    Private Sub chkLkvOuderen_CheckedChanged(sender As Object, e As EventArgs) Handles chkLkvOuderen.CheckedChanged

    End Sub

    ''' <summary>
    ''' A valid e-mail and a non-blank password are required. One mail record is written with the
    ''' alleenMail option under the login name. The mail program in Pad is then started with that
    ''' login name as its argument.
    ''' </summary>
    Private Sub BtnMail_Click(sender As Object, e As EventArgs) Handles BtnMail.Click

        Try
            If Not CheckEmail(txt_Email.Text.Trim, True) Then Exit Sub

            If txtWwPdfSpec.Text.Trim = "" Then

                MessageBox.Show("Geen wachtwoord ingevuld. ", "Email WW", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Exit Sub

            End If
            Dim listMail As New List(Of objMailGegevens)
            Dim ditMail As New objMailGegevens

            ditMail.Email = txt_Email.Text.Trim
            ditMail.Onderwerp = "Wachtwoord Salarisspecificatie "
            ditMail.BodyTekst = "Wij sturen u het wachtwoord voor SelnoDor Salarisspecificatie:  " & txtWwPdfSpec.Text.Trim
            listMail.Add(ditMail)

            ' The list holding this same record is passed to WriteFile, so the file gets exactly
            ' one mail.
            ditMail.WriteFile(listMail, objMailGegevens.eOptie.alleenMail, gebruiker.loginNaam)

            Fase = 30
            ErBnaam = Pad & "LogiMail.exe"

            ' ErBnaam holds the program path, so an error report would show which program failed
            ' to start.
            Process.Start(ErBnaam, gebruiker.loginNaam)


        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-BtnMail_click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Each of these helpers selects all text of one input field.
    ''' </summary>
    Private Sub SelectSurnameText()
        txt_AchterNaam.SelectAll()
    End Sub

    Private Sub SelectFirstNameText()
        txt_VoorNaam.SelectAll()
    End Sub

    Private Sub SelectBirthNameText()
        txt_GeboorteNaam.SelectAll()
    End Sub

    Private Sub SelectBirthNamePrefixText()
        txt_GeboorteNaamVoorVoegsel.SelectAll()
    End Sub

    Private Sub SelectInitialsText()
        txt_VoorLetters.SelectAll()
    End Sub

    Private Sub SelectNet1BicText()
        txt_Netto1Bic.SelectAll()
    End Sub

    Private Sub SelectNet2BicText()
        txt_Netto2Bic.SelectAll()
    End Sub

    Private Sub SelectNet3BicText()
        txt_Netto3Bic.SelectAll()
    End Sub

    ''' <summary>
    ''' The Char is turned into a string and compared with ".", so only a period returns True.
    ''' </summary>
    Private Shared Function IsPeriod(x As Char) As Boolean
        Return CStr(x) = "."
    End Function

End Class
