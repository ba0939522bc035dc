Imports LogiSal.GeneralFunctions
Imports System.Math

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub LoadActions() 'continue after Bnaam is known
        Dim oo As Integer, xx As Integer
        Try
            ErBnaam = ""
            Fase = 0
            FormLoad = True
            SetFormTitel(tbc_WerkNemer.SelectedIndex)

            Fase = 1
            LeesWgStam()
            Fase = 2
            ' Pads WG(40) with "0" to at least 35 characters so that Substring(34, 1) below cannot
            ' throw. For example, a 20-character value gets 15 zeros, and a missing flag then
            ' reads as "0".
            While WG(40).Length < 35 : WG(40) += "0" : End While

            ' The 35th character (index 34) of WG(40) decides the absence-registration controls.
            ' Only "1" enables the three options and both buttons and shows "Aan". Any other
            ' character disables all five and shows "Uit".
            If WG(40).Substring(34, 1) = "1" Then
                lbl_LessWg.Text = "Status Wg = Aan"
                Opt_EssActief.Enabled = True
                opt_EssGeen.Enabled = True
                Opt_EssUitgezonderd.Enabled = True
                btn_UpdateLess.Enabled = True
                btn_LessDelete.Enabled = True
            Else
                lbl_LessWg.Text = "Status Wg = Uit"
                Opt_EssActief.Enabled = False
                opt_EssGeen.Enabled = False
                Opt_EssUitgezonderd.Enabled = False
                btn_UpdateLess.Enabled = False
                btn_LessDelete.Enabled = False
            End If

            Fase = 6
            Me.Text = "Muteren werknemers " & AP(33).ToString & " van " & WGnaam
            ' The employee file path is built from Pad, the employer number and the employee
            ' number. With WgNr "12" and EmpNr "5" this gives Pad & "12\12EM5.dat".
            Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"

            ' A new employee gets SchrijfOpenBestandenFix(True, False) here, before the record is
            ' read. cmd_Einde_Click calls it again with (False, False) on exit.
            If NweEmp Then
                Call SchrijfOpenBestandenFix(True, False)
            End If

            Fase = 12
            LeesEmpStam()
            Try
                ' Emp(2) is split after its 9th character, and both parts are trimmed. When Emp(2)
                ' is shorter than 9 characters, it is padded with spaces first, so the second
                ' part is empty.
                EmpNaam = Emp(1).Trim & " " & Emp(2).PadRight(9).Substring(0, 9).Trim & " " & Emp(2).PadRight(9).Substring(9).Trim
            Catch ex As Exception
            End Try

            ' When BepaalSector fails, loading stops here. FormLoad is cleared, but the
            ' comboboxes, wage codes, notes and form fields are not filled.
            If Not BepaalSector() Then
                FormLoad = False
                Return
            End If

            FillComboboxen()

            ' Cleared once the comboboxes are filled, so the record starts the session as
            ' unchanged.
            Changed = False

            'vul gewijzigde velden aan met "000"
            If Emp(16).Length < 119 Then Emp(16) = (Emp(16) & Space(119)).Substring(0, 119)
            ' Each of these fields is padded with spaces to exactly 119 characters and then gets a
            ' 3-character suffix. A 100-character field therefore becomes 122. A field already
            ' longer than 119 is left as it is.
            If Emp(16).Length = 119 Then Emp(16) += "000"
            If Emp(12).Length < 119 Then Emp(12) = (Emp(12) & Space(119)).Substring(0, 119)
            If Emp(12).Length = 119 Then Emp(12) += "000"
            If Emp(21).Length < 119 Then Emp(21) = (Emp(21) & Space(119)).Substring(0, 119)
            If Emp(21).Length = 119 Then Emp(21) += "000"
            If Emp(27).Length < 119 Then Emp(27) = (Emp(27) & Space(119)).Substring(0, 119)
            If Emp(27).Length = 119 Then Emp(27) += "000"
            If Emp(29).Length < 119 Then Emp(29) = (Emp(29) & Space(119)).Substring(0, 119)
            If Emp(29).Length = 119 Then Emp(29) += "000"
            If Emp(50).Length < 119 Then Emp(50) = (Emp(50) & Space(119)).Substring(0, 119)
            If Emp(50).Length = 119 Then Emp(50) += "000"

            Fase = 14
            LeesEmployeeLoonCodes()
            ' Sorted by code as the grid is, so grid row i is Wlk slot i + 1 for edit and delete.
            SorteerLoonCodes()
            ' Keeps a copy of the wage-code table as loaded (rows 1 to 2, entries 1 to 30) in
            ' OriWlk, taken before the screen is filled from it.
            For oo = 1 To 2
                For xx = 1 To 30
                    OriWlk(oo, xx) = Wlk(oo, xx)
                Next xx
            Next oo

            Fase = 20
            ' The notes file uses "te" where the employee file uses "EM", for example Pad &
            ' "12\12te5.dat". ErBnaam holds this path while the rich text box loads it.
            ErBnaam = Pad & WgNr & "\" & WgNr & "TE" & EmpNr & ".dat"
            rtb_Notities.LoadFile(ErBnaam)
            LeesReserveringen(WgNr)

            EmployeeTotalenVullen()
            EmployeeToForm()

            ' Val returns 0 for an empty or non-numeric WG(44), so both export buttons are hidden
            ' in that case.
            If Val(WG(44)) <> 0 Then
                cmd_VpmExport.Visible = True
                cmd_VpmMsvExport.Visible = True
            Else
                cmd_VpmExport.Visible = False
                cmd_VpmMsvExport.Visible = False
            End If

            ' When EmpLaatste is 1, both navigation buttons are disabled. Any other value enables
            ' both.
            If EmpLaatste = 1 Then
                Cmd_Volgende.Enabled = False
                Cmd_Vorige.Enabled = False
            Else
                Cmd_Volgende.Enabled = True
                Cmd_Vorige.Enabled = True
            End If

            SetNavigatieToolTips()
            ' Reached only when every loading step succeeded. Fase is stepped through 0, 1, 2, 6,
            ' 12, 14 and 20, so its value when ErPres runs shows how far loading got.
            FormLoad = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-LoadActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first nationality item whose first 4 characters equal the first 4
    ''' of the argument, or -1 when none match. An argument or item shorter than 4 characters
    ''' throws, which goes to ErPres and also returns -1.
    ''' </summary>
    Private Function FindIndex(ByVal nationaliteit As String) As Integer
        Dim I As Integer

        Try
            ErBnaam = ""
            Fase = 0
            For I = 0 To cbo_Nationaliteit.Items.Count - 1
                If cbo_Nationaliteit.Items(I).ToString.Substring(0, 4) = nationaliteit.Substring(0, 4) Then Return I
            Next
            Return -1
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-FindIndex"
            ErPres()
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Exact string comparison against Landen. Returns the first matching position, or -1 when
    ''' nothing matches or an exception occurs.
    ''' </summary>
    Private Function FindIndexWoon(ByVal woonland As String) As Integer
        Dim I As Integer = -1

        Try
            ErBnaam = ""
            Fase = 0
            For I = 0 To Landen.Count - 1
                If Landen(I) = woonland Then
                    Return I
                End If
            Next
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-FindIndexWoon"
            ErPres()
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' The order matters. Open files are handled first, then EmployeeChecks can still stop the
    ''' exit. Only after that are the record, its descriptions and the settings written, and the
    ''' application quits last.
    ''' </summary>
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ErBnaam = ""
            Fase = 0

            SchrijfOpenBestandenFix(False, False)

            If EmployeeChecks() = False Then Exit Sub
            EmployeeToArray()
            EmployeeToFile()
            SaveOmschrijvingToFile()

            VPMeldActions()

            instellingen.werkNemerLaatstGeopend = EmpNr
            ' Only when multiUser equals this fixed code are the last-opened and sort-order
            ' settings copied into gebruiker. WriteFile(gebruiker) runs either way.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)

            ' Set only after every save step has completed without an exception, just before
            ' quitting.
            recordSaved = True

            QuitApplication()
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto1Bic_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Netto1Bic.Enter
        Try
            ErBnaam = ""
            Fase = 0
            ' BeginInvoke runs the selection after the Enter event and the focus change have
            ' finished, so the selected text is not undone by that processing.
            BeginInvoke(New Action(AddressOf SelectNet1BicText))
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_Netto1Bic_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto1Bic_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Netto1Bic.Leave
        Try
            ErBnaam = ""
            Fase = 0

            ' Appending "" turns a Nothing text into "" for the test. An empty BIC is left alone,
            ' and anything else is upper-cased on leaving the field.
            If (txt_Netto1Bic.Text & "") <> "" Then txt_Netto1Bic.Text = txt_Netto1Bic.Text.ToUpper
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto1Bic_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto2Bic_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Netto2Bic.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' Same deferred selection as for the first BIC field.
            BeginInvoke(New Action(AddressOf SelectNet2BicText))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Bic_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto2Bic_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Netto2Bic.Leave
        Try
            ErBnaam = ""
            Fase = 0

            If (txt_Netto2Bic.Text & "") <> "" Then txt_Netto2Bic.Text = txt_Netto2Bic.Text.ToUpper
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Bic_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto3Bic_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Netto3Bic.Enter
        Try
            Fase = 0
            ErBnaam = ""
            BeginInvoke(New Action(AddressOf SelectNet3BicText))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Bic_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto3Bic_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Netto3Bic.Leave
        Try
            ErBnaam = ""
            Fase = 0

            If (txt_Netto3Bic.Text & "") <> "" Then txt_Netto3Bic.Text = txt_Netto3Bic.Text.ToUpper
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Bic_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Compares the first 3 characters of the selected wage-code item with Wlk(1, I) for entries 1
    ''' through WlkLaatste. An item "104 ..." is checked as "104". Returns True after a message on a
    ''' duplicate, and False when nothing is selected or no entry matches.
    ''' </summary>
    Private Function CheckIfLoonCodeGebruikt() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If lst_LoonCodes.SelectedIndex <> -1 Then
                For I = 1 To WlkLaatste
                    If Wlk(1, I) = lst_LoonCodes.SelectedItems(0).ToString.Substring(0, 3) Then
                        MessageBox.Show("Deze looncode bestaat  al voor deze werknemer. Kies een andere looncode of kies Annuleren.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Puts focus back on the list so the user can pick another code.
                        lst_LoonCodes.Select()
                        Return True
                    End If
                Next I
            End If
            Return False
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CheckIfLoonCodeGebruikt"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub cmd_Edm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Edm.Click
        Dim edmVoorletters As String = "", edmVoorvoegsel As String = "", edmGeboorteNaam As String = "", edmAchterNaam As String = ""
        Dim edmBSN As String = ""
        Dim edmBestandsnaam, edmTekst As String

        Try
            Fase = 0
            ErBnaam = ""
            KnoppenUit()
            ' The record is written to file before the checks, so the export always uses what is
            ' on screen.
            EmployeeToArray()
            EmployeeToFile()
            SaveOmschrijvingToFile()

            ' On success, edmBSN comes back holding either a SofiNr or a PersNr element, ready to
            ' be placed in the XML.
            If GegevensCheck(edmBSN) = False Then Exit Sub

            BewerkNaamGegevens(edmVoorletters, edmVoorvoegsel, edmGeboorteNaam, edmAchterNaam)

            ' The file name is "LOGI", then the employer number without dots, then "ED", then the
            ' citizen number without dots and the two-digit year; month and day are appended
            ' below.
            edmBestandsnaam = "LOGI" & DeleteChar(WG(12), ".", True) & "ED" & DeleteChar(Emp(9), ".", True) & Today.Year.ToString.Substring(2, 2)
            ' Month and day are zero-padded to two digits, so month 3 and day 7 give "0307".
            Dim smaand As String = Today.Month.ToString
            If smaand.Length = 1 Then smaand = "0" & smaand
            Dim sdag As String = Today.Day.ToString
            If sdag.Length = 1 Then sdag = "0" & sdag
            edmBestandsnaam &= smaand & sdag

            edmTekst = CreateXml(edmBSN, edmVoorletters, edmVoorvoegsel, edmGeboorteNaam, edmAchterNaam)

            sfd_EdmExport.Title = "XML-loonaafgifte opslaan als"
            sfd_EdmExport.Filter = "XML bestanden (*.xml)|*.xml"
            sfd_EdmExport.FileName = edmBestandsnaam
            ' Cancelling the dialog skips writing the file and the message, but KnoppenAan still
            ' runs.
            If sfd_EdmExport.ShowDialog = DialogResult.OK Then
                edmBestandsnaam = sfd_EdmExport.FileName
                SchrijfEdmBestand(edmBestandsnaam, edmTekst)
                System.Windows.Forms.MessageBox.Show("EDM is gemaakt als " & edmBestandsnaam,
                    "EDM", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cmd_Edm_Click"
            ErPres()
        Finally
            KnoppenAan()
        End Try
    End Sub

    ''' <summary>
    ''' Three checks are fatal and return False after a message: the employer number without dots
    ''' must be exactly 12 characters and contain no run of five zeros, and both date fields must
    ''' parse. A failed citizen number check is not fatal: it falls back to a PersNr element built
    ''' from the employer and employee numbers.
    ''' </summary>
    Private Function GegevensCheck(ByRef edmBsn As String) As Boolean
        Try
            Dim checkBsn As Boolean = False, dtDatum As DateTime
            Fase = 0
            ErBnaam = ""
            Dim LbNr As String = DeleteChar(WG(12), ".", True)
            If LbNr.Length <> 12 Then
                MessageBox.Show("FATAAL: LBNUMMER WERKGEVER IS FOUT: " & WG(12), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information) : Return False
            End If
            If LbNr.IndexOf("00000") <> -1 Then
                MessageBox.Show("FATAAL: LBNUMMER WERKGEVER IS FOUT: " & WG(12), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information) : Return False
            End If
            checkBsn = CheckBSNNummer(Emp(9), False)
            If checkBsn Then
                edmBsn = DeleteChar(Emp(9), ".", True)
                edmBsn = "<SofiNr>" & edmBsn & "</SofiNr>"
            Else
                MessageBox.Show("BSN IS FOUT: " & Emp(9) & ". EDM wordt gemaakt met personeelsnummer.", "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                edmBsn = "<PersNr>" & "LogiWg" & WgNr & "Emp" & EmpNr & "</PersNr>"
            End If
            ' dtDatum only receives the parse result and is not used further. Parsing follows the
            ' current culture.
            If DateTime.TryParse(Emp(14), dtDatum) = False Then
                MessageBox.Show("FATAAL: DATUM IN DIENST IS GEEN DATUM: " & Emp(14), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information) : Return False
            End If
            If DateTime.TryParse(Emp(10), dtDatum) = False Then
                MessageBox.Show("FATAAL: GEBOORTEDATUM IS GEEN DATUM: " & Emp(10), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information) : Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-GegevensCheck"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a new string keeping every single character that is not equal to character, so
    ''' "12.34.56" with "." gives "123456". An empty input gives "". A character argument longer
    ''' than one character never matches, so nothing is removed.
    ''' </summary>
    Private Function DeleteChar(ByVal withString As String, ByVal character As String, ByVal toEnd As Boolean) As String
        Dim strReturn As String = ""
        Dim I As Integer

        Try
            Fase = 0
            ErBnaam = ""
            For I = 0 To withString.Length - 1
                If withString.Substring(I, 1) <> character Then strReturn &= withString.Substring(I, 1)
            Next
            Return strReturn
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-DeleteChar"
            ErPres()
            Return ""
        End Try
    End Function

    Private Sub BewerkNaamGegevens(ByRef edmVoorletters As String, ByRef edmVoorvoegsel As String, ByRef edmGeboorteNaam As String, ByRef edmAchterNaam As String)
        Try
            Fase = 0
            ErBnaam = ""
            Dim str As String
            'Voorletters
            str = Emp(2)
            ' Initials are taken from the first 10 characters of Emp(2). Dots, spaces and hyphens
            ' are then removed, so "J.P.A." becomes "JPA".
            If str.Length >= 10 Then str = str.Substring(0, 10)
            str = DeleteChar(str, ".", True)
            str = DeleteChar(str, " ", True)
            str = DeleteChar(str, "-", True)
            If str.Length = 0 Then
                MessageBox.Show("WAARSCHUWING: Geen voorletters. het programma gaat wel door.", "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Initials are capped at 6 characters. With none left, the warning is shown and
                ' the empty value is still passed on.
                If str.Length > 6 Then str = str.Substring(0, 6)
            End If
            edmVoorletters = str
            'Geboortevoorvoegsel
            str = Emp(39)
            If str.Length > 25 Then str = str.Substring(0, 25).Trim
            str = DeleteChar(str, ".", True)
            str = DeleteChar(str, " ", True)
            edmVoorvoegsel = str
            'Geboortenaam
            edmAchterNaam = DeleteChar(Emp(1), " ", True)
            ' Takes the prefix after the 10 characters of initials in Emp(2) ("" when there is
            ' none). The spaces are removed, and the result replaces the edmVoorvoegsel taken from
            ' Emp(39) above.
            str = Emp(2)
            If str.Length > 10 Then str = str.Substring(10) Else str = ""
            str = DeleteChar(str, " ", True)
            edmVoorvoegsel = str
            'voorvoegsel
            str = Emp(39).Trim
            ' When the trimmed Emp(39) is not empty, it is brought to at least 26 characters. Its
            ' first 25 characters without spaces then replace edmAchterNaam, and the characters
            ' after them without spaces replace edmVoorvoegsel.
            If str.Length <> 0 Then
                If str.Length < 26 Then str = AddCharToString(str, " ", 26, LogiSal.GeneralFunctions.StartPosition.Start, 0)
                edmAchterNaam = DeleteChar(str.Substring(0, 25), " ", True)
                edmVoorvoegsel = DeleteChar(str.Substring(25), " ", True)
            End If
            ' The surname is limited to 200 characters.
            If edmAchterNaam.Length > 200 Then edmAchterNaam = edmAchterNaam.Substring(0, 200)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-BewerkNaamGegevens"
            ErPres()
        End Try
    End Sub
End Class
