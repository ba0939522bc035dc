Imports LogiSal
Imports LogiSal.BasisKlassen
Imports C1.Win.C1Report
Imports System.IO

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form


#Region "Knoppen"
    ''' <summary>
    ''' Resets the shared step marker, error name and cursor, then re-enables the main buttons. It
    ''' runs after the stamkaart print dialog closes, to undo KnoppenUit.
    ''' </summary>
    Private Sub KnoppenAan()
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.Default

            cmd_Einde.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Cumulatieven.Enabled = True        'Enabled op True zetten!!
            cmd_StamKaart.Enabled = True
            cmd_TweedeContract.Enabled = True
            cmd_MsvPrint.Enabled = True
            cmd_Edm.Enabled = True
            btnLBverklaring.Enabled = True
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenAan"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enables everything KnoppenAan does plus record navigation and the wage-code, schedule and
    ''' fixed-wage buttons. Unlike KnoppenAan it leaves Fase, ErBnaam and the cursor untouched.
    ''' cmd_LoonCodeUitvoeren_Click calls it at the start, which reverses KnoppenUitExtra from the
    ''' edit flow.
    ''' </summary>
    Private Sub KnoppenAanExtra()
        Try
            cmd_Einde.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Cumulatieven.Enabled = True
            cmd_StamKaart.Enabled = True
            cmd_TweedeContract.Enabled = True
            cmd_MsvPrint.Enabled = True
            cmd_Edm.Enabled = True
            ' Previous/next navigation is enabled again only here, so it stays off while a
            ' wage-code edit is pending.
            Cmd_Vorige.Enabled = True
            Cmd_Volgende.Enabled = True

            cmd_LoonCodeToevoegen.Enabled = True
            cmd_LoonCodeVerwijderen.Enabled = True
            cmd_LoonCodeWijzigen.Enabled = True
            cmd_Rooster.Enabled = True
            cmd_VastLoon.Enabled = True

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenAanExtra"
            ErPres()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Validates the employee, saves it, then fills a StamKaartGegevens object from the form and
    ''' hands it to frm_PrintWerknemer for printing.
    ''' </summary>
    Private Sub cmd_StamKaart_Click(sender As Object, e As System.EventArgs) Handles cmd_StamKaart.Click
        Dim thisKaartgegevens As StamKaartGegevens = New StamKaartGegevens
        Try
            ErBnaam = ""
            Fase = 0

            ' Nothing is disabled or saved when EmployeeChecks fails, so the form stays fully
            ' usable.
            If EmployeeChecks() = False Then Exit Sub

            ' Buttons stay off from here until KnoppenAan runs after the print dialog closes
            ' or after an error is reported.
            KnoppenUit()
            ' The employee is written to the array and file before any card data is read.
            EmployeeToArray()
            EmployeeToFile()  'schrijven naar file
            SaveOmschrijvingToFile()

            'vullen van object voor de gegevens van de stamkaart
            thisKaartgegevens.naamWn = (txt_AchterNaam.Text.Trim & " " & txt_VoorLetters.Text.Trim & " " & txt_VoorVoegsel.Text.Trim).Trim
            ' SelectedItem.ToString raises an exception when a list has no selection. The Catch
            ' then reports it and no print dialog opens.
            thisKaartgegevens.dienstVerband = cbo_DienstVerband.SelectedItem.ToString
            thisKaartgegevens.invloedVerzekeringsPlicht = cbo_InvloedVerzekeringsPlicht.SelectedItem.ToString
            thisKaartgegevens.caoCode = cbo_Cao.Text
            thisKaartgegevens.arbeidsPatroon = cbo_ArbeidsPatroon.SelectedItem.ToString
            thisKaartgegevens.codeLagerLoon = cbo_CodeLagerLoon.SelectedItem.ToString
            thisKaartgegevens.duurContract = cbo_ContractsDuur.SelectedItem.ToString
            ' The lkv value comes from slot 80 of Emp rather than from a control.
            thisKaartgegevens.lkv = Emp(80)
            thisKaartgegevens.autoVanDeZaak = lst_AutoVanDeZaak.SelectedItem.ToString

            Dim aForm As frm_PrintWerknemer = New frm_PrintWerknemer
            aForm.PrintOnderdeel = frm_PrintWerknemer.Onderdeel.PrintStamKaartgegevens
            aForm.PrintGegevens = thisKaartgegevens
            ' The dialog is modal, so KnoppenAan waits until printing is finished.
            aForm.ShowDialog()
            aForm.Dispose()
            KnoppenAan()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_StamKaart_Click"
            ErPres()
            KnoppenAan()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the three payroll-tax credit codes and their start dates, then warns about the
    ''' sickness-insurance setting. It returns True when everything passes or the user waves a
    ''' problem through. It returns False after switching to the fiscal or settings tab and focusing
    ''' the offending control. When snelEruit is True, missing values get defaults instead of a
    ''' prompt. Choosing Cancel in a prompt sets snelEruit True for the rest of this call only,
    ''' because the parameter is ByVal.
    ''' </summary>
    Private Function LoonHeffingChecks(ByVal snelEruit As Boolean) As Boolean
        Try
            ErBnaam = ""
            Fase = 0

            ' Fase is moved forward before each group of checks. Together with ErModule in the
            ' Catch, it tells ErPres which step was reached.
            Fase = 8
            ' Index 0 in a credit list means no code is chosen.
            If lst_LoonHeffingTijdvak1.SelectedIndex = 0 Then

                If snelEruit Then
                    ' In quick mode the first credit list is silently set to index 2 instead of
                    ' prompting.
                    lst_LoonHeffingTijdvak1.SelectedIndex = 2
                Else

                    Dim ZoDoorgaan As DialogResult = MessageBox.Show("Loonheffingskorting niet (juist) ingevuld!", "Invoercontrole", MessageBoxButtons.OKCancel)
                    If ZoDoorgaan = DialogResult.Cancel Then
                        ' Cancel accepts the default start date of 01-01. This is the same
                        ' day-month form that the in-service check below writes.
                        lgs_LoonHeffingTijdvak1.Text = "01-01"
                        snelEruit = True
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                        tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                        lgs_LoonHeffingTijdvak1.Select()
                        Return False
                    End If
                End If
            Else
                Fase = 10
                ' With a credit code chosen, an empty first start date is filled with 01-01 in
                ' quick mode or after Cancel.
                If lgs_LoonHeffingTijdvak1.IsEmpty Then

                    If snelEruit Then
                        lgs_LoonHeffingTijdvak1.AddValue("01-01", False)
                    Else
                        Dim ZoDoorgaan As DialogResult = MessageBox.Show("Datum van ingang 1ste heffingskorting is niet ingevuld", "Invoercontrole", MessageBoxButtons.OKCancel)
                        If ZoDoorgaan = DialogResult.Cancel Then
                            lgs_LoonHeffingTijdvak1.AddValue("01-01", False)
                            snelEruit = True
                        Else
                            tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                            tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                            lgs_LoonHeffingTijdvak1.Select()
                            Return False
                        End If
                    End If
                End If
            End If

            ' The second code and the second date must be filled in together or left empty
            ' together. The next block checks the opposite mismatch. The same pair of checks
            ' follows for the third code.
            If lgs_LoonHeffingTijdvak2.IsEmpty = False And lst_LoonHeffingTijdvak2.SelectedIndex = 0 Then
                Dim Msg As String = "Vul de 2e loonheffingskorting in of haal de 2e datum weg"
                MessageBox.Show(Msg, "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak2.Select()
                Return False
            End If

            If lgs_LoonHeffingTijdvak2.IsEmpty = True And lst_LoonHeffingTijdvak2.SelectedIndex <> 0 Then
                Dim Msg As String = "Vul de 2e loonheffingskorting in of haal de 2e datum weg"
                MessageBox.Show(Msg, "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak2.Select()
                Return False
            End If

            Fase = 14
            If lgs_LoonHeffingTijdvak3.IsEmpty = False And lst_LoonHeffingTijdvak3.SelectedIndex = 0 Then
                Dim Msg As String = "Vul de 3e loonheffingskorting in of haal de 3e datum weg"
                MessageBox.Show(Msg, "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak3.Select()
                Return False
            End If

            If lgs_LoonHeffingTijdvak3.IsEmpty = True And lst_LoonHeffingTijdvak3.SelectedIndex <> 0 Then
                Dim Msg As String = "Vul de 3e loonheffingskorting in of haal de 3e datum weg"
                MessageBox.Show(Msg, "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak3.Select()
                Return False
            End If

            ' A third code without a second one is rejected, so codes always fill in order 1, 2,
            ' 3.
            If lst_LoonHeffingTijdvak3.SelectedIndex <> 0 And lst_LoonHeffingTijdvak2.SelectedIndex = 0 Then
                Dim Msg As String = "3e loonheffingskorting is ingevuld maar 2e niet. Vul eerst 2e in."
                MessageBox.Show(Msg, "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak2.Select()
                Return False
            End If

            Fase = 16
            If lst_LoonHeffingTijdvak2.SelectedIndex <> 0 Then
                ' Two periods may not use the same list index, because that would be the same
                ' credit code twice.
                If lst_LoonHeffingTijdvak2.SelectedIndex = lst_LoonHeffingTijdvak1.SelectedIndex Then
                    Dim Msg As String = "2e loonheffingskorting kan niet gelijk zijn aan 1ste."
                    MessageBox.Show(Msg, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak2.Select()
                    Return False
                End If

                ' Each start date must be strictly later, so a second date equal to the first is
                ' also refused. For example, 01-01 twice fails.
                If lgs_LoonHeffingTijdvak2.DatumAsDate <= lgs_LoonHeffingTijdvak1.DatumAsDate Then
                    Dim Msg As String = "Datum van ingang 2e loonheffingskorting moet zijn NA die van 1ste loonheffingskorting."
                    MessageBox.Show(Msg, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak2.Select()
                    Return False
                End If
            End If

            Fase = 22
            ' The third period is checked against the second in the same way as the second against
            ' the first.
            If lst_LoonHeffingTijdvak3.SelectedIndex <> 0 Then
                If lst_LoonHeffingTijdvak3.SelectedIndex = lst_LoonHeffingTijdvak2.SelectedIndex Then
                    Dim Msg As String = "3e loonheffingskorting kan niet gelijk zijn aan 2e."
                    MessageBox.Show(Msg, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak3.Select()
                    Return False
                End If

                If lgs_LoonHeffingTijdvak3.DatumAsDate <= lgs_LoonHeffingTijdvak2.DatumAsDate Then
                    Dim Msg As String = "Datum van ingang 3e loonheffingskorting moet zijn NA die van 2e loonheffingskorting."
                    MessageBox.Show(Msg, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak3.Select()
                    Return False
                End If
            End If

            ' This runs only when the in-service date check for the booking year returns True. The
            ' first start date is then compared with that date's day and month.
            If lgs_DatumInDienst.ControleOpJaar(Integer.Parse(instellingen.boekJaar), LogiSalDateBox.CheckOpties.Verplicht) Then
                If lgs_LoonHeffingTijdvak1.ControleOpDatum(lgs_DatumInDienst.DatumAsDagMaand, LogiSalDateBox.CheckOpties.NAdatum) Then
                    If snelEruit Then
                        ' The first five characters of the formatted in-service date are used, its
                        ' day-month part, so the first credit period starts on that date.
                        lgs_LoonHeffingTijdvak1.AddValue(lgs_DatumInDienst.DatumAsFormatted.Substring(0, 5), False)
                    Else
                        Dim Msg As String = "Datum van ingang 1ste code heffingskorting moet zijn GELIJK of NA datum in dienst."
                        Dim myAnswer As DialogResult = MessageBox.Show(Msg, LI, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                        If myAnswer = DialogResult.Cancel Then
                            lgs_LoonHeffingTijdvak1.AddValue(lgs_DatumInDienst.DatumAsFormatted.Substring(0, 5), False)
                            snelEruit = True
                        Else
                            tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                            tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                            ' Clearing the field makes the user enter a new start date rather than
                            ' keep the rejected one.
                            lgs_LoonHeffingTijdvak1.Text = ""
                            lgs_LoonHeffingTijdvak1.Select()
                            Return False
                        End If
                    End If

                End If
            End If

            ' This counts the insurance settings that are switched on both in WG and on the form,
            ' for an employee whose ZW box is off.
            Dim controleToevoegen As Integer = 0
            ' This check applies only to income codes starting with 13 or 15. Substring(0, 2)
            ' throws on shorter text, which ends in the Catch and returns False. Because Or
            ' evaluates both sides, both Substring calls always run.
            If chk_ZwVerzekerd.Checked = False AndAlso (cbo_InkomensCode.Text.Substring(0, 2) = "13" Or cbo_InkomensCode.Text.Substring(0, 2) = "15") Then
                Dim juisteZwFout As String = WG(controleToevoegen * 30 + 321)
                ' Each insurance setting takes a 30-slot block in WG starting at 351, so the flags
                ' are read from 351, 381, …, 591. Each is paired with its own checkbox, 11 through
                ' 19.
                If WG(351) = "J" And chk_VerzekeringToepassen11.Checked = True Then controleToevoegen += 1
                If WG(381) = "J" And chk_VerzekeringToepassen12.Checked = True Then controleToevoegen += 1
                If WG(411) = "J" And chk_VerzekeringToepassen13.Checked = True Then controleToevoegen += 1
                If WG(441) = "J" And chk_VerzekeringToepassen14.Checked = True Then controleToevoegen += 1
                If WG(471) = "J" And chk_VerzekeringToepassen15.Checked = True Then controleToevoegen += 1
                If WG(501) = "J" And chk_VerzekeringToepassen16.Checked = True Then controleToevoegen += 1
                If WG(531) = "J" And chk_VerzekeringToepassen17.Checked = True Then controleToevoegen += 1
                If WG(561) = "J" And chk_VerzekeringToepassen18.Checked = True Then controleToevoegen += 1
                If WG(591) = "J" And chk_VerzekeringToepassen19.Checked = True Then controleToevoegen += 1

                ' The warning appears only when at least four of the nine pairs match. For
                ' example, four matching pairs give a count of 4, which triggers it. Three
                ' matching pairs stay silent.
                If controleToevoegen > 3 Then
                    Dim myDialog As DialogResult = MessageBox.Show("ZW bij tab Instelling > Werknemersverzekeringen staat uit. Wilt u dat nu controleren of aanpassen? ", "Waarschijnlijke fout", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    ' Yes opens the settings tab and blocks the save. No lets validation pass.
                    If myDialog = Windows.Forms.DialogResult.Yes Then
                        tbc_WerkNemer.SelectedTab = tpg_Instelling
                        Return False
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - LoonHeffingsChecks"
            ErPres()
            Return False
        End Try
    End Function




    ''' <summary>
    ''' Derives the fixed agreed annual wage from weekly hours and the full-time scale salary.
    ''' Whether the employee is ZW-insured is read from WG rather than from the form checkbox.
    ''' </summary>
    Private Sub cmd_VastLoon_Click(sender As Object, e As System.EventArgs) Handles cmd_VastLoon.Click
        Try
            ErBnaam = ""
            Fase = 0

            ' EmployeeToArray runs before WG and Wlk are read below.
            EmployeeToArray()
            Dim ZwVerzekerd As Boolean = False
            ' This scans slots 52, 102, …, 902 of WG, every 50th slot, 18 in all. It stops at the
            ' first value whose first six characters match the prefix. The length guard skips
            ' values too short for Substring(0, 6).
            Dim v As Integer = 50
            Do
                If WG(v + 2).Length > 5 Then
                    If WG(v + 2).Substring(0, 6) = "UPAPZW" Then
                        ZwVerzekerd = True
                        Exit Do
                    End If
                End If
                v += 50
            Loop While v <= 900

            ' The result is written straight into the annual wage box. It depends on the hours and
            ' scale salary fields being filled first, for example by cmd_Rooster_Click.
            lgs_VastJaarLoon.AddValue(BerekenVastOvereengekomenLoon(lgs_UrenWeek.GetalAsDouble, lgs_SchaalSalarisVoltijd.GetalAsDouble, ZwVerzekerd, 2))
            ' The check looks only at the first wage code in Wlk. A code 100 stored in a later
            ' slot is not detected.
            If lgs_SchaalSalarisVoltijd.GetalAsDouble > 0 AndAlso Val(Wlk(1, 1)) = 100 Then
                Dim Msg As String = "U heeft schaalsalaris ingevuld en ook looncode 100. Dat telt dubbel!"
                MessageBox.Show(Msg, "Dubbel salaris", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_VastLoon_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the work schedule dialog modally. The schedule's days and hours come back through the
    ''' shared roosterDagen and roosterUren fields.
    ''' </summary>
    Private Sub cmd_Rooster_Click(sender As Object, e As System.EventArgs) Handles cmd_Rooster.Click
        Dim newForm As New frm_Rooster
        Try
            ErBnaam = ""
            Fase = 0

            newForm.ShowDialog()
            newForm.Dispose()

            ' When the dialog returns zero days, the current days and hours are kept unchanged.
            If roosterDagen > 0 Then
                lgs_LoonDagenWeek.AddValue(roosterDagen)
                lgs_UrenWeek.AddValue(roosterUren)
            End If

            ' The fixed annual wage is recalculated from the new hours, but only when that
            ' feature's button is shown on the form.
            If cmd_VastLoon.Visible = True Then cmd_VastLoon.PerformClick()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_Rooster_Click"
            ErPres()
        End Try
    End Sub

#Region "LoonCodeFuncties"
    ''' <summary>
    ''' Starts the add flow: it sets the pending action, shows the entry panel with the code list,
    ''' and waits for cmd_LoonCodeUitvoeren_Click.
    ''' </summary>
    Private Sub cmd_LoonCodeToevoegen_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeToevoegen.Click
        Try
            ErBnaam = ""
            Fase = 0
            lbl_ToevoegenInfo.Visible = False

            looncodeActie = loonCodeActies.toevoegen
            pnl_LoonVergoedingen.Visible = True
            lst_LoonCodes.Visible = True
            lbl_LoonCodeUitleg.Text = "Kies een looncode uit onderstaande lijst, voer" & Environment.NewLine &
                                      "daarnaast een bedrag in en klik op UITVOEREN"
            ' The typed code is reset, so a search from an earlier add does not carry over.
            getypteLoonCode = ""
            lst_LoonCodes.Focus()
            ' Clearing the selection makes the user pick a code, which LoonCodeVerplichtevelden
            ' enforces.
            lst_LoonCodes.SelectedIndex = -1
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeToevoegen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the pending add or edit to the Wlk table and grid. It warns when a deduction code
    ''' got a non-negative amount, then hides the panel and recalculates the hourly wage.
    ''' </summary>
    Private Sub cmd_LoonCodeUitvoeren_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeUitvoeren.Click
        Dim gekozenLoonCode As String = ""
        Dim teChecken As Boolean = False
        Try
            ErBnaam = ""
            Fase = 0

            ' When validation fails, the panel stays open and the buttons stay off, so the user
            ' can correct the entry.
            Dim juisteBeslissing As Boolean = LoonCodeVerplichtevelden()
            If juisteBeslissing = False Then
                Return
            End If

            KnoppenAanExtra()
            Select Case looncodeActie
                Case frm_WerkNemer.loonCodeActies.toevoegen
                    ' WlkLaatste counts the used slots of Wlk from 1. The new code goes into the
                    ' next free slot. Row 1 holds the three-character code and row 2 holds the
                    ' formatted amount.
                    WlkLaatste += 1
                    Wlk(1, WlkLaatste) = lst_LoonCodes.Text.Substring(0, 3)
                    ' The check below works with the code minus 100. For example, list text
                    ' starting with 211 gives "111", and that number also indexes LK.
                    gekozenLoonCode = (Val(Wlk(1, WlkLaatste)) - 100).ToString
                    Wlk(2, WlkLaatste) = lgs_LoonCodeBedrag.GetalAsFormatted

                    VulGridLoonCodes()
                Case frm_WerkNemer.loonCodeActies.bewerken
                    dgv_LoonCodes.CurrentRow.Cells(2).Value = lgs_LoonCodeBedrag.GetalAsFormatted
                    ' Grid row i is matched to Wlk slot i + 1: both are in code order, because
                    ' LoadActions sorts Wlk as it reads it and each add sorts it again.
                    Wlk(2, dgv_LoonCodes.CurrentRow.Index + 1) = lgs_LoonCodeBedrag.GetalAsFormatted

                    gekozenLoonCode = (Convert.ToInt32(dgv_LoonCodes.CurrentRow.Cells(0).Value) - 100).ToString
            End Select

            ' Sorting runs after the grid is updated, whichever action was taken.
            SorteerLoonCodes()

            ' Codes 111, 115 and 118, plus any code whose LK(4) entry has E or B at position 27 or
            ' 2 at position 25, are treated as deductions. Because Or does not short-circuit,
            ' every LK lookup runs. The LK entry therefore needs at least 28 characters, or
            ' Substring throws into the Catch.
            If gekozenLoonCode = "111" Or gekozenLoonCode = "115" Or gekozenLoonCode = "118" Or LK(4, ConvertToInt32(gekozenLoonCode)).Substring(27, 1) = "E" Or LK(4, ConvertToInt32(gekozenLoonCode)).Substring(27, 1) = "B" Or LK(4, ConvertToInt32(gekozenLoonCode)).Substring(25, 1) = "2" Then
                ' This is only a warning. A zero or positive amount is still kept as entered.
                If lgs_LoonCodeBedrag.GetalAsDouble >= 0 Then
                    Dim Msg As String = "Inhoudingen moet u negatief (met een MINteken) ingeven."
                    MessageBox.Show(Msg, "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' The entry field is cleared so the next add starts empty. The hourly wage is then
            ' recalculated from the changed codes.
            lgs_LoonCodeBedrag.Text = ""
            pnl_LoonVergoedingen.Visible = False
            BerekenUurloon()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeUitvoeren_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts the edit flow for the selected grid row: only the amount can change, and it is
    ''' applied in cmd_LoonCodeUitvoeren_Click.
    ''' </summary>
    Private Sub cmd_LoonCodeWijzigen_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeWijzigen.Click
        Try
            ErBnaam = ""
            Fase = 0

            ' Without a selected row there is nothing to edit, and the buttons stay as they were.
            If dgv_LoonCodes.SelectedRows.Count = 0 Then
                Dim Msg As String = "Selecteer de looncode die bewerkt moet worden."
                MessageBox.Show(Msg, "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Navigation and other wage-code buttons stay off until Uitvoeren calls
            ' KnoppenAanExtra.
            KnoppenUitExtra()

            looncodeActie = loonCodeActies.bewerken
            pnl_LoonVergoedingen.Visible = True
            ' The code list is hidden because the code of an existing row cannot change, only its
            ' amount.
            lst_LoonCodes.Visible = False
            lbl_LoonCodeUitleg.Text = "Geef hieronder het bedrag en klik op uitvoeren"
            ' The field is prefilled with the row's current amount from column 2.
            lgs_LoonCodeBedrag.AddValue(dgv_LoonCodes.CurrentRow.Cells(2).Value.ToString)
            lgs_LoonCodeBedrag.Select()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeWijzigingen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False and focuses the missing field when there is no amount, or no code chosen while
    ''' adding. Editing needs only the amount, because the code comes from the grid row.
    ''' </summary>
    Private Function LoonCodeVerplichtevelden() As Boolean
        Try
            ErBnaam = ""
            Fase = 0

            If lgs_LoonCodeBedrag.IsEmpty = True Then
                Dim Msg As String = "Vul een bedrag in."
                MessageBox.Show(Msg, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_LoonCodeBedrag.Select()
                Return False
            End If

            If looncodeActie = frm_WerkNemer.loonCodeActies.toevoegen Then
                If lst_LoonCodes.SelectedIndex < 0 Then
                    Dim Msg As String = "Kies een looncode"
                    MessageBox.Show(Msg, LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lst_LoonCodes.Select()
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-LoonCodeVerplichteVelden"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A right-click first moves the current cell to column 1 of the clicked row. The row under the
    ''' mouse then becomes the one that dgv_LoonCodes_Click acts on.
    ''' </summary>
    Private Sub dgv_LoonCodes_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_LoonCodes.CellMouseClick
        Try
            Fase = 0
            ErBnaam = ""

            If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
                dgv_LoonCodes.CurrentCell = dgv_LoonCodes.Rows(e.RowIndex).Cells(1)
                dgv_LoonCodes_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - dgv_LoonCodes_CellMouseClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Edit and delete are enabled only while the grid has a current row, so those handlers always
    ''' have a row to act on.
    ''' </summary>
    Private Sub dgv_LoonCodes_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_LoonCodes.SelectionChanged
        Try
            ErBnaam = ""
            Fase = 0
            If dgv_LoonCodes.CurrentRow IsNot Nothing Then

                cmd_LoonCodeWijzigen.Enabled = True
                cmd_LoonCodeVerwijderen.Enabled = True
            Else
                cmd_LoonCodeWijzigen.Enabled = False
                cmd_LoonCodeVerwijderen.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-dgv_LoonCodes_SelectionChanged"
            ErPres()
        End Try
    End Sub
#End Region

End Class
