Imports LogiSal.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves the reserve account box. A valid IBAN makes GetBicNummer fill
    ''' txt_ReserveBic from the account text. An IBAN with an error clears the BIC instead, so no
    ''' BIC from an earlier account stays behind. While the IBAN box is not empty, IbanBicCheck will
    ''' then stop on this account.
    ''' </summary>
    Private Sub lgs_ReserveRekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_ReserveRekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' ibanFout is read from the account control itself, so this handler never checks the
            ' IBAN on its own.
            If Not lgs_ReserveRekNr.ibanFout Then
                GetBicNummer(lgs_ReserveRekNr.Text, txt_ReserveBic)
            Else
                txt_ReserveBic.Text = ""
            End If
        Catch ex As Exception
            ' ErModule gets the handler's name before ErPres is called; every handler in this
            ' class catches its errors this way.
            ErModule = "Emp - frm_Werknemer - lgs_ReserveRekNr_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works like the reserve handler for the levensloop account: a BIC is looked up for a valid
    ''' IBAN and cleared for an IBAN with an error.
    ''' </summary>
    Private Sub lgs_LevensloopRekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_LevensloopRekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If Not lgs_LevensloopRekNr.ibanFout Then
                GetBicNummer(lgs_LevensloopRekNr.Text, txt_LevensloopBic)
            Else
                txt_LevensloopBic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_LevensloopRekNr_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works like the reserve handler for the bankspaar account and its BIC box.
    ''' </summary>
    Private Sub lgs_BankSpaarRekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_BankSpaarRekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If Not lgs_BankSpaarRekNr.ibanFout Then
                GetBicNummer(lgs_BankSpaarRekNr.Text, txt_BankSpaarBic)
            Else
                txt_BankSpaarBic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_BankSpaarRekNr_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the trimmed prefix when the box gets focus, so the Leave handler can tell whether the
    ''' user changed it.
    ''' </summary>
    Private Sub txt_VoorVoegsel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoorVoegsel.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' voorVoegsel is shared with txt_VoorVoegsel_Leave and is only valid when GotFocus has
            ' run before Leave.
            voorVoegsel = txt_VoorVoegsel.Text.Trim
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_VoorVoegsel_GotFocus"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Updates the employee index only when the prefix really changed; the prefix is part of the
    ''' line that CreateEmpDexRegel builds.
    ''' </summary>
    Private Sub txt_VoorVoegsel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VoorVoegsel.Leave
        Try
            Fase = 0
            ErBnaam = ""
            ' Both sides are trimmed, so adding or removing only spaces does not trigger an index
            ' update.
            If txt_VoorVoegsel.Text.Trim <> voorVoegsel Then
                NieuweEmployeeInIndex()
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_VoorVoegsel_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the help texts for the employee screen's controls on a new ToolTip object each time it
    ''' runs.
    ''' </summary>
    Private Sub SetToolTips()
        ' controls hier worden in tab_loonaangifte van werknemer-LOON bewerkt

        Dim nToolTip As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            nToolTip.SetToolTip(lgs_DatumInDienst, "Vul in de datum waarop de werknemer in deze dienstbetrekking is aangenomen.")
            nToolTip.SetToolTip(lgs_HistorischInDienst, "Hoeft u niet in te vullen. Als u deze wel invult wordt dit op de slip afgedrukt als datum in dienst.")
            nToolTip.SetToolTip(lgs_DatumEindContract, "Datum einde contract")

            nToolTip.SetToolTip(txt_GeboorteNaam, "De geboortenaam vult u alleen in als die afwijkt van de gewone naam (bijv. gehuwde vrouw)")
            nToolTip.SetToolTip(txt_GeboorteNaamVoorVoegsel, "De geboortenaam vult u alleen in als die afwijkt van de gewone naam (bijv. gehuwde vrouw)")

            nToolTip.SetToolTip(txt_Netto1Bic, "formaat BICC: ABNANL2A")
            nToolTip.SetToolTip(txt_Netto1Omschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            nToolTip.SetToolTip(txt_Netto1Begunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            nToolTip.SetToolTip(txt_Netto1Woonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            nToolTip.SetToolTip(txt_Netto2Bic, "formaat BICC: ABNANL2A")
            nToolTip.SetToolTip(txt_Netto2Omschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            nToolTip.SetToolTip(txt_Netto2Begunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            nToolTip.SetToolTip(txt_Netto2Woonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            nToolTip.SetToolTip(txt_Netto3Bic, "formaat BICC: ABNANL2A")
            nToolTip.SetToolTip(txt_Netto3Omschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            nToolTip.SetToolTip(txt_Netto3Begunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            nToolTip.SetToolTip(txt_Netto3Woonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            nToolTip.SetToolTip(txt_ReserveBic, "formaat BICC: ABNANL2A")
            nToolTip.SetToolTip(txt_ReserveOmschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            nToolTip.SetToolTip(txt_ReserveBegunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            nToolTip.SetToolTip(txt_ReserveWoonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            nToolTip.SetToolTip(txt_LevensloopBic, "formaat BICC: ABNANL2A")
            nToolTip.SetToolTip(txt_LevensloopOmschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            nToolTip.SetToolTip(txt_LevensloopBegunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            nToolTip.SetToolTip(txt_LevensloopWoonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            nToolTip.SetToolTip(cbo_SchoonmaakOlpCode, "Verbijzondering Inkomstenverhouding")
            ' The CAO name is read from WG(25) when this runs, so the tooltip keeps that value
            ' until SetToolTips is called again.
            nToolTip.SetToolTip(cmd_CAO, "Klik hier om de CAO van de werkgever over te nemen: " & WG(25))

            nToolTip.SetToolTip(txt_CodeBeroepZorg, "Geldt alleen voor Cadans Zorg en Detam")
            nToolTip.SetToolTip(lgs_InkomstenVerhoudingNummer, "Dit hoeft u niet zelf in te vullen maar als u het wel doet dan neemt LogiSal dit over in de loonaangifte.")
            nToolTip.SetToolTip(chk_ArtiestBinnenland, "Klik en druk F1 voor help!")
            nToolTip.SetToolTip(chk_ArtiestBuitenland, "Klik en druk F1 voor help!")
            nToolTip.SetToolTip(chk_SporterBuitenland, "Klik en druk F1 voor help!")
            nToolTip.SetToolTip(chk_Nedeco, "Ook wel Expatregeling genoemd. Klik en druk F1 voor help!")
            nToolTip.SetToolTip(chk_GemoedsBezwaarde, "Deze instelling heeft geen invloed op de berekening. Alleen op de print. Zie F1.")
            ' This tooltip names the two codes the user is most likely to need;
            ' cbo_InkomensCode_Validating only requires a list item, not one of these two.
            nToolTip.SetToolTip(cbo_InkomensCode, "Gewone werknemer = 15  DGA = 17")

            ' einde tooltips van controls in tab_loonaangifte van werknemer-LOON
            nToolTip.SetToolTip(lgs_FiscaalContractLoon, "Dit veld hoeft alleen gevuld te worden als het contractloon niet gelijk is aan de eerste looncode of het schaalsalaris")
            nToolTip.SetToolTip(ChkInwEu, "Inwoner van een andere lidstaat van de EU, van een EER-land (IJsland, Noorwegen en Liechtenstein, Zwitserland of de BES-Eilanden (Bonaire, Sint Eustatius en Saba)")
            nToolTip.SetToolTip(chk_ReserveringVrijval, "Let op! Dit hoor standaard NIET AAN te staan.")
            nToolTip.SetToolTip(lst_TabelPeriode, "Voor een uurloner die per week betaald krijgt kiest u WEEK.")
            nToolTip.SetToolTip(lgs_SchaalSalarisVoltijd, "U hoeft dit niet in te vullen. U kunt ook het salaris toevoegen via Looncodes hiernaast. Dan vult u niet het voltijdsalaris in maar het loon wat werknemer werkelijk krijgt.")
            nToolTip.SetToolTip(lgs_VastJaarLoon, "Als u hier een jaarloon invult dan is dat de basis van de premieberekening. Als u niets invult dan wordt het loon van dat moment genomen.")
            nToolTip.SetToolTip(cmd_VastLoon, "Klik hier om het 'vast overeengekomen loon' te berekenen adhv de huidige looncodes.")

            nToolTip.SetToolTip(cmd_Bestand, "Openen map met bestand(en) van de werknemer")
            nToolTip.SetToolTip(cmd_Terug, "Andere werknemer kiezen")
            nToolTip.SetToolTip(cmd_Cumulatieven, "Muteren cumulatieven (bedragen voorafgaand aan eerste boeking).")
            nToolTip.SetToolTip(cmd_TweedeContract, "Maak een nieuwe werknemer die een kopie is van deze voor het invoeren van een tweede dienstverband. Of kopieer deze werknemer naar een andere werkgever.")
            nToolTip.SetToolTip(cmd_VpmMsvExport, "Exporteren Melding Sociale Verzekering naar VPmeld/Plato van deze werknemer.")
            nToolTip.SetToolTip(cmd_VpmExport, "Exporteren huidige werknemer naar VPmeld / Plato (Persoonsbestand).")

            nToolTip.SetToolTip(cmd_StamKaart, "Een printout met alle gegevens")
            nToolTip.SetToolTip(cmd_Edm, "Eerstedagsmelding in XML")
            nToolTip.SetToolTip(cmd_MsvPrint, "Printen Melding Sociale Verzekering of MDV of MSV")

            nToolTip.SetToolTip(btn_UpdateLess, "Dit gebruikt u alleen als de gegevens gewijzigd zijn zoals de naam. ")
            nToolTip.SetToolTip(txtWwPdfSpec, "Salarisspecificaties in PDF kunnen met een wachtwoord beveiligd worden. U moet dit wachtwoord dan aan werknemer doorgeven. ")

            nToolTip.SetToolTip(btnLBverklaring, "Print voor u een ingevulde loonbelastingverklaring die de werknemer kan tekenen.")

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - SetToolTips"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when every filled IBAN box has a non-blank BIC. The accounts are checked
    ''' in a fixed order: Netto1, Netto2, Netto3, reserve, levensloop, bankspaar. The first account
    ''' that fails shows a message, opens its tab and returns False, so only one problem is reported
    ''' per call.
    ''' </summary>
    Private Function IbanBicCheck() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' The BIC is trimmed, so a BIC of only spaces counts as empty. An empty IBAN never
            ' needs a BIC.
            If Not lgs_Netto1RekNr.IsEmpty() AndAlso txt_Netto1Bic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The outer tab and then the inner tab are selected before Focus, because a
                ' control on a hidden tab page cannot take focus.
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenNetto1
                txt_Netto1Bic.Focus()
                Return False
            End If
            If Not lgs_Netto2RekNr.IsEmpty() AndAlso txt_Netto2Bic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenNetto2
                txt_Netto2Bic.Focus()
                Return False
            End If
            If Not lgs_Netto3RekNr.IsEmpty() AndAlso txt_Netto3Bic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenNetto3
                txt_Netto3Bic.Focus()
                Return False
            End If
            If Not lgs_ReserveRekNr.IsEmpty() AndAlso txt_ReserveBic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenReserve
                txt_ReserveBic.Focus()
                Return False
            End If
            If Not lgs_LevensloopRekNr.IsEmpty() AndAlso txt_LevensloopBic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenLevensloop
                txt_LevensloopBic.Focus()
                Return False
            End If
            If Not lgs_BankSpaarRekNr.IsEmpty() AndAlso txt_BankSpaarBic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenBankSpaar
                txt_BankSpaarBic.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - IbanBicCheck"
            ErPres()
            ' An exception also gives False, so a failed check and a crash both count as not
            ' passing.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sets the next and previous button tooltips to the EmpDex lines next to the current employee,
    ''' wrapping around at both ends.
    ''' </summary>
    Private Sub SetNavigatieToolTips()
        Dim j As Integer
        Try
            Fase = 0
            ErBnaam = ""
            ' zoek index van actuele werknemer:
            j = 0
            ' EmpDex is used from index 1 to EmpLaatste. The first four characters of each line
            ' are compared with EmpNr, the same number that CreateEmpDexRegel puts at the start of
            ' a line.
            For i As Integer = 1 To EmpLaatste
                If EmpDex(i).Substring(0, 4) = EmpNr Then
                    j = i
                    Exit For
                End If
            Next
            ' When the current employee is not in the index, both tooltips keep their old text.
            If j = 0 Then Return
            ' Example with EmpLaatste = 3: at j = 1 next is EmpDex(2) and previous wraps to
            ' EmpDex(3); at j = 3 next wraps to EmpDex(1) and previous is EmpDex(2).
            If j = 1 Then
                navigationToolTip.SetToolTip(Cmd_Volgende, "Naar " & EmpDex(j Mod EmpLaatste + 1))
                navigationToolTip.SetToolTip(Cmd_Vorige, "Naar " & EmpDex(EmpLaatste))
            ElseIf j = EmpLaatste Then
                navigationToolTip.SetToolTip(Cmd_Volgende, "Naar " & EmpDex(1))
                navigationToolTip.SetToolTip(Cmd_Vorige, "Naar " & EmpDex(j - 1))
            Else
                navigationToolTip.SetToolTip(Cmd_Volgende, "Naar " & EmpDex(j + 1))
                navigationToolTip.SetToolTip(Cmd_Vorige, "Naar " & EmpDex(j - 1))
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - SetNavigatieToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Capitalises only the first character of the place name and leaves the rest as typed. For
    ''' example "amsterdam" becomes "Amsterdam", while "'s-hertogenbosch" stays as it is because an
    ''' apostrophe has no capital.
    ''' </summary>
    Private Sub txt_PlaatsNaam_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PlaatsNaam.Leave
        Try
            Fase = 0
            ErBnaam = ""
            ' The length check keeps Substring from running on an empty box.
            If txt_PlaatsNaam.Text.Length > 0 Then
                txt_PlaatsNaam.Text = txt_PlaatsNaam.Text.Substring(0, 1).ToUpper & txt_PlaatsNaam.Text.Substring(1)
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - txt_PlaatsNaam_Leave"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds an index line as employee number, last name, then first name or initials, then
    ''' prefix. For example EmpNr "0012", last name "Bakker", no first name, initials "J." and
    ''' prefix "van" give "0012 Bakker, J. van". The first name wins over the initials when both are
    ''' filled in.
    ''' </summary>
    Private Function CreateEmpDexRegel() As String
        Try
            Dim regel As String = EmpNr & " " & txt_AchterNaam.Text.Trim
            If txt_VoorNaam.Text.Trim.Length <> 0 Then
                regel &= ", " & txt_VoorNaam.Text.Trim
            ElseIf txt_VoorLetters.Text.Trim.Length <> 0 Then
                regel &= ", " & txt_VoorLetters.Text.Trim
            End If
            If txt_VoorVoegsel.Text.Trim.Length <> 0 Then
                regel &= " " & txt_VoorVoegsel.Text.Trim
            End If
            Return regel
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - txt_PlaatsNaam_Leave"
            ErPres()
            ' On an exception the caller gets Nothing instead of a line.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' An empty income code is allowed. Typed text that is not backed by a selected list item
    ''' cancels validation, so focus stays in the box until a list entry is chosen or the text is
    ''' cleared.
    ''' </summary>
    Private Sub cbo_InkomensCode_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbo_InkomensCode.Validating
        Try
            Fase = 0
            ErBnaam = ""
            If cbo_InkomensCode.Text <> String.Empty Then
                If cbo_InkomensCode.SelectedItem Is Nothing Then
                    MessageBox.Show("Kies een inkomenscode uit de lijst.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_InkomensCode_Validating"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the postcode mask and the two residence flags from the chosen country of residence.
    ''' </summary>
    Private Sub cbo_Woonland_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_Woonland.Leave
        Try
            Fase = 0
            ErBnaam = ""
            ' The mask uses an exact match on the full text. Only "NL - Nederland" gets the mask
            ' of four digits, a space and two letters; any other country allows free input.
            If cbo_Woonland.Text <> "NL - Nederland" Then
                txt_Postcode.Mask = ""
            Else
                txt_Postcode.Mask = "#### ??"
            End If
            ' The flags use only the first two characters, uppercased, so they depend on each
            ' country entry starting with its two-letter code. Text shorter than two characters
            ' leaves both flags as they were.
            If cbo_Woonland.Text.Length >= 2 Then
                Select Case cbo_Woonland.Text.Substring(0, 2).ToUpper
                    Case "NL"
                        ChkInwNL.Checked = True
                        ChkInwEu.Checked = False

                    ' These codes set the other-country flag, which matches the group in the
                    ' ChkInwEu tooltip set in SetToolTips. Every code not listed clears both
                    ' flags.
                    Case "BE", "BG", "CY", "DK", "DE", "EE", "FI", "FR", "GR", "HU", "IE", "IT" _
                    , "HR", "LV", "LT", "LU", "MT", "AT", "PL", "PT", "RO", "SI", "SK", "ES" _
                    , "CZ", "GB", "SE", "CH", "BQ", "IS", "LI", "NO"

                        ChkInwNL.Checked = False
                        ChkInwEu.Checked = True
                    Case Else
                        ChkInwNL.Checked = False
                        ChkInwEu.Checked = False
                End Select
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_Woonland_Leave"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills a combo box with a fixed "000" first entry and then one entry for each of LK columns 1
    ''' to 99.
    ''' </summary>
    Private Sub FillLoonCodes(ByVal myCombo As ComboBox)
        Try
            Fase = 0
            ErBnaam = ""
            myCombo.Items.Add("000 Geen looncode")
            For kk As Integer = 1 To 99
                ' Because + binds tighter than &, the number is added before the text is joined.
                ' For example LK(1, 5) = "5" with name "Salaris" gives "105 Salaris". This offset
                ' of 100 keeps real codes separate from the 000 entry.
                myCombo.Items.Add(ConvertToInt32(LK(1, kk)) + 100 & " " & LK(2, kk))
            Next
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - FillLoonCodes"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Reverses the offset used by FillLoonCodes, reading the code from the three characters at
    ''' zero-based positions 119 to 121 of a line.
    ''' </summary>
    Private Function GetLoonCode(ByVal regel As String) As Integer
        Try
            Dim nummer As Integer
            ' The field must hold exactly three characters after trimming and be at least 100.
            ' "105" gives 5, while "000", "042" and "  7" all give 0, so 0 means no code.
            If regel.Substring(119, 3).Trim.Length = 3 AndAlso Integer.TryParse(regel.Substring(119, 3).Trim, nummer) AndAlso nummer >= 100 Then
                Return nummer - 100
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetLoonCode"
            ErPres()
            ' A line shorter than 122 characters makes Substring throw, which lands here and also
            ' returns 0.
            Return 0
        End Try

    End Function
End Class
