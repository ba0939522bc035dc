Imports LessClass.Helpers
Imports LogiSal.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites the insurance flag strings and the income code when the employee becomes a DGA
    ''' (index 3) or a relative of a DGA (index 1). Index 3 also switches on the employer cost line
    ''' for "WNSZVWV*". Any index other than 1, 2 or 3 turns income code 17 back into 15.
    ''' </summary>
    Private Sub cbo_InvloedVerzekeringsPlicht_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_InvloedVerzekeringsPlicht.SelectedIndexChanged
        Dim NewWnVerzekeringen As String = "", NewWnVerzekeringenWerkgeverslasten As String = ""
        Dim NewDraaiWg As Integer = 0
        Try
            ' Fase and ErBnaam are reset before the early exits, so an error report never shows a
            ' stage left over from an earlier call.
            ErBnaam = ""
            Fase = 0
            If FormLoad Then Return
            ' Choosing the value already stored in sociaalInformatie leaves everything as it is.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = sociaalInformatie.invloedVerzekeringsPlicht Then Exit Sub
            Fase = 555
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                Fase = 653
                ' If the user answers No, the method returns with the new combo index still shown
                ' but Emp untouched, and the Fase 700 step below is skipped too.
                If MessageBox.Show("U heeft deze werknemer DGA gemaakt." & Environment.NewLine & "Voor een DGA die statutair bestuurder is, is de Zvw-bijdrage van toepassing." & Environment.NewLine & "Wilt u dat SelnoDor nu de Zvw-bijdrage activeert en de Zvw-wg uitzet?" & Environment.NewLine & "Dan wordt ook de inkomenscode bij Fiscaal > Fiscale vragen op 17 gezet." & Environment.NewLine & "Lees meer over het instellen van Zvw-bijdrage: Druk op F2.", "DGA en Zvw", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Return
                Fase = 657
                Emp(70) = "17" 'transitie zvw
                ' The combo is positioned by its two-character prefix; SetInkomensCode returns -1
                ' if no item starts with "17", which clears the selection.
                Me.cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                ' Rebuilds both 30-character flag strings one position at a time. Positions 0 to 9
                ' and 20 to 29 are copied as they are. Positions 10 to 19 become "1" only where
                ' that slot's name is "WNSZVWV*", otherwise "0". Example: i = 12 reads WG(52 +
                ' 360) = WG(412), the same cell ControleerWnVerzekeringen reads for slot 3.
                ' Emp(94) and Emp(95) must hold at least 30 characters, or Substring throws and
                ' the handler ends in ErPres.
                For i = 0 To 29
                    If i >= 10 And i <= 19 Then
                        If WG(52 + i * 30) = "WNSZVWV*" Then
                            NewWnVerzekeringen = NewWnVerzekeringen & "1"
                            NewWnVerzekeringenWerkgeverslasten = NewWnVerzekeringenWerkgeverslasten & "1"
                        Else
                            NewWnVerzekeringen = NewWnVerzekeringen & "0"
                            NewWnVerzekeringenWerkgeverslasten = NewWnVerzekeringenWerkgeverslasten & "0"
                        End If
                    Else
                        NewWnVerzekeringen = NewWnVerzekeringen & Emp(94).Substring(i, 1)
                        NewWnVerzekeringenWerkgeverslasten = NewWnVerzekeringenWerkgeverslasten & Emp(95).Substring(i, 1)
                    End If
                Next
                ' Both strings are replaced only after the whole loop, so an exception part way
                ' through leaves the old flags.
                Emp(94) = NewWnVerzekeringen
                Emp(95) = NewWnVerzekeringenWerkgeverslasten
                'richt werkgeverslasten ZVW-wg in
                Fase = 271
                ' Finds the first slot from 1 to 20 whose name cell (i * 30 + 22) is "WNSZVWV*".
                ' NewDraaiWg stays 0 when there is none.
                For i = 1 To 20
                    If WG(i * 30 + 22) = "WNSZVWV*" Then NewDraaiWg = i : Exit For
                Next
                Fase = 272
                If NewDraaiWg <> 0 Then
                    ' The flag cell sits one place before the name cell. The employer record is
                    ' written with SchrijfWgStam only when the flag really changes from "N" to
                    ' "J", so an already active slot causes no write.
                    If WG(NewDraaiWg * 30 + 21) = "N" Then 'actief?
                        WG(NewDraaiWg * 30 + 21) = "J"
                        SchrijfWgStam()
                    End If
                End If
                ' The settings tab is refreshed after Emp(94) and Emp(95) change, so the
                ' checkboxes show the new flags; ZW insurance is then unticked for the DGA.
                SetTabInstelling()
                Me.chk_ZwVerzekerd.Checked = False
            ElseIf cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Then 'familie van DGA gemaakt
                ' Unlike the DGA branch, this keeps the employee's own flag for slots named
                ' "WNSZVWV*" or "WNSZVW*" and only zeroes the other slots in positions 10 to 19.
                ' Whether Zvw-wg or Zvw-bijdrage applies is left to the user, as the message below
                ' tells them.
                For i = 0 To 29
                    If i >= 10 And i <= 19 Then
                        If WG(52 + i * 30) = "WNSZVWV*" Or WG(52 + i * 30) = "WNSZVW*" Then
                            NewWnVerzekeringen = NewWnVerzekeringen & Emp(94).Substring(i, 1)
                            NewWnVerzekeringenWerkgeverslasten = NewWnVerzekeringenWerkgeverslasten & Emp(95).Substring(i, 1)
                        Else
                            NewWnVerzekeringen = NewWnVerzekeringen & "0"
                            NewWnVerzekeringenWerkgeverslasten = NewWnVerzekeringenWerkgeverslasten & "0"
                        End If
                    Else
                        NewWnVerzekeringen = NewWnVerzekeringen & Emp(94).Substring(i, 1)
                        NewWnVerzekeringenWerkgeverslasten = NewWnVerzekeringenWerkgeverslasten & Emp(95).Substring(i, 1)
                    End If
                Next
                Emp(94) = NewWnVerzekeringen
                Emp(95) = NewWnVerzekeringenWerkgeverslasten
                SetTabInstelling()

                Fase = 657
                ' The income code is not changed here; the combo is only positioned again on the
                ' existing Emp(70).
                Me.cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                Dim Melding = "U heeft deze werknemer familie van DGA gemaakt." _
                                   & Environment.NewLine & "U dient te bepalen of Zvw-Wg of Zvw-Bijdrage van toepassing is." _
                                   & Environment.NewLine & "U regelt dat op de tab Instelling." _
                                   & Environment.NewLine & "U leest meer over het instellen van Zvw op F2." _
                                   & Environment.NewLine & "Controleer ook de inkomenskode bij Fiscaal > Fiscale vragen."
                MessageBox.Show(Melding)
            End If

            Fase = 700
            ' Index 2 is left out on purpose by this test, so for index 2 an income code of 17
            ' stays as it is.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 1 And cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 2 And
                cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 3 Then
                If Emp(70) = "17" Then
                    Emp(70) = "15"
                    Me.cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                End If
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_InvloedVerzekeringsPlicht_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first construction IKV item whose first three characters equal
    ''' code. Returns -1 for an empty code and 0 when nothing matches, so an unknown code selects
    ''' the first item. An item shorter than three characters throws and also ends in 0.
    ''' </summary>
    Private Function GetIndexIkvCode(code As String) As Integer
        Try
            Dim teller As Integer
            If code = "" Then
                Return -1
            End If

            teller = 0
            For Each Item As String In Me.cbo_BouwVerbijzonderingIkvCode.Items
                If Item.Substring(0, 3) = code Then
                    Return teller
                End If
                teller = teller + 1
            Next
            Return 0
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - GetIkvCode"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Cancels switching bank tabs while any of the six IBAN boxes flags an error, so the user
    ''' cannot leave an invalid account number. VB's Or evaluates every box, not just up to the
    ''' first error.
    ''' </summary>
    Private Sub tbc_Banken_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tbc_Banken.Selecting
        Try
            If Me.lgs_Netto1RekNr.ibanFout Or Me.lgs_Netto2RekNr.ibanFout Or Me.lgs_Netto3RekNr.ibanFout Or Me.lgs_ReserveRekNr.ibanFout Or
                Me.lgs_LevensloopRekNr.ibanFout Or Me.lgs_BankSpaarRekNr.ibanFout Then e.Cancel = True
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - tbc_Banken_Selecting"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Linear search on the two-character prefix of each income-code item; the returned position is
    ''' used directly as SelectedIndex. Not found, or an exception such as an item shorter than two
    ''' characters, gives -1, which clears the selection.
    ''' </summary>
    Private Function SetInkomensCode(code As String) As Integer
        Try
            Dim teller As Integer
            teller = 0
            For Each Item As String In Me.cbo_InkomensCode.Items
                If Item.Substring(0, 2) = code Then
                    Return teller
                End If
                teller = teller + 1
            Next
            Return -1
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - SetInkomensCode"
            ErPres()
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns False as soon as a slot from 1 to 10 holds an active ("J") employee insurance of one
    ''' of the six listed kinds and its matching checkbox is ticked. True means no such slot is
    ''' applied to this employee. Example: inst = 3 reads WG(412) and WG(411) and tests
    ''' chk_VerzekeringToepassen13. An exception also gives False.
    ''' </summary>
    Private Function ControleerWnVerzekeringen() As Boolean
        Try
            Dim ActINstall As String
            For inst = 1 To 10
                ActINstall = WG(inst * 30 + 322)
                Dim InAktief = WG(inst * 30 + 321)
                If (ActINstall = "WNSWE*" Or ActINstall = "WNSWAO*" Or ActINstall = "WNSUFO*" Or
                    ActINstall = "WNSZW*" Or ActINstall = "WNSAWF*" Or ActINstall = "WNSWA*") And InAktief = "J" Then
                    ' Each branch differs only in its checkbox; when the box is not ticked the
                    ' slot does not count and the loop goes on to the next one.
                    If inst = 1 Then
                        If Not chk_VerzekeringToepassen11.Checked Then Continue For
                        Return False
                    ElseIf inst = 2 Then
                        If Not chk_VerzekeringToepassen12.Checked Then Continue For
                        Return False
                    ElseIf inst = 3 Then
                        If Not chk_VerzekeringToepassen13.Checked Then Continue For
                        Return False
                    ElseIf inst = 4 Then
                        If Not chk_VerzekeringToepassen14.Checked Then Continue For
                        Return False
                    ElseIf inst = 5 Then
                        If Not chk_VerzekeringToepassen15.Checked Then Continue For
                        Return False
                    ElseIf inst = 6 Then
                        If Not chk_VerzekeringToepassen16.Checked Then Continue For
                        Return False
                    ElseIf inst = 7 Then
                        If Not chk_VerzekeringToepassen17.Checked Then Continue For
                        Return False
                    ElseIf inst = 8 Then
                        If Not chk_VerzekeringToepassen18.Checked Then Continue For
                        Return False
                    ElseIf inst = 9 Then
                        If Not chk_VerzekeringToepassen19.Checked Then Continue For
                        Return False
                    ElseIf inst = 10 Then
                        If Not chk_VerzekeringToepassen20.Checked Then Continue For
                        Return False
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - ControleerWnVerzekeringen"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The CAO text itself, not its index, is stored in Emp(45); SetTabSociaal then rebuilds the
    ''' social tab from it.
    ''' </summary>
    Private Sub cbo_Cao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_Cao.SelectedIndexChanged
        Try
            Emp(45) = Me.cbo_Cao.Text
            SetTabSociaal()
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - cbo_Cao_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Picks a construction CAO from keywords in the upper-cased CAO text. The first match wins, so
    ''' a text holding both "BOUWNIJVERHEID" and "TIMMER" gets index 0. Index 4 is never chosen
    ''' here, and text with no keyword falls back to index 0. Every path sets the profession code to
    ''' "998".
    ''' </summary>
    Private Sub BouwCaoActies()
        Try
            If Me.cbo_Cao.Text.ToUpper.IndexOf("BOUWNIJVERHEID") <> -1 Then Me.cbo_BouwCao.SelectedIndex = 0 : Me.lgs_BouwBeroepsCode.AddValue("998") : Exit Sub
            If Me.cbo_Cao.Text.ToUpper.IndexOf("NATUURSTEEN") <> -1 Then Me.cbo_BouwCao.SelectedIndex = 1 : Me.lgs_BouwBeroepsCode.AddValue("998") : Exit Sub
            If Me.cbo_Cao.Text.ToUpper.IndexOf("DAKBEDEKKING") <> -1 Then Me.cbo_BouwCao.SelectedIndex = 2 : Me.lgs_BouwBeroepsCode.AddValue("998") : Exit Sub
            If Me.cbo_Cao.Text.ToUpper.IndexOf("MORTEL") <> -1 Then Me.cbo_BouwCao.SelectedIndex = 3 : Me.lgs_BouwBeroepsCode.AddValue("998") : Exit Sub
            If Me.cbo_Cao.Text.ToUpper.IndexOf("TIMMER") <> -1 Then Me.cbo_BouwCao.SelectedIndex = 5 : Me.lgs_BouwBeroepsCode.AddValue("998") : Exit Sub
            Me.cbo_BouwCao.SelectedIndex = 0 : Me.lgs_BouwBeroepsCode.AddValue("998")
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - BouwCaoActies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The three option handlers pass 0 (none), 1 (active) or 2 (exempt) to EssKlik.
    ''' </summary>
    Private Sub opt_EssGeen_Click(sender As Object, e As EventArgs) Handles opt_EssGeen.Click
        EssKlik(0)
    End Sub

    Private Sub Opt_EssActief_Click(sender As Object, e As EventArgs) Handles Opt_EssActief.Click
        EssKlik(1)
    End Sub

    Private Sub Opt_EssUitgezonderd_Click(sender As Object, e As EventArgs) Handles Opt_EssUitgezonderd.Click
        EssKlik(2)
    End Sub

    ''' <summary>
    ''' Shows a wait text and repaints before any portal call, because StuurEmpNaarEss blocks the UI
    ''' thread. A move to active (1), from either none or exempt, happens only when the send
    ''' succeeds, so a failed send keeps the previous option. Moves to none or exempt need no portal
    ''' call. A combination not listed, such as asking for the option already checked, changes
    ''' nothing.
    ''' </summary>
    Private Sub EssKlik(OptNr As Integer)
        Try
            Me.lbl_Ess.Text = "Moment aub"
            Me.Refresh()
            If Me.opt_EssGeen.Checked And OptNr = 1 Then
                If StuurEmpNaarEss() Then
                    Me.Opt_EssActief.Checked = True
                    Me.opt_EssGeen.Checked = False
                    Me.Opt_EssUitgezonderd.Checked = False
                End If
            ElseIf Me.opt_EssGeen.Checked And OptNr = 2 Then
                Me.Opt_EssUitgezonderd.Checked = True
                Me.Opt_EssActief.Checked = False
                Me.opt_EssGeen.Checked = False
            ElseIf Me.Opt_EssActief.Checked And OptNr = 2 Then
                Me.Opt_EssUitgezonderd.Checked = True
                Me.Opt_EssActief.Checked = False
                Me.opt_EssGeen.Checked = False
            ElseIf Me.Opt_EssActief.Checked And OptNr = 0 Then
                Me.opt_EssGeen.Checked = True
                Me.Opt_EssActief.Checked = False
                Me.Opt_EssUitgezonderd.Checked = False
            ElseIf Me.Opt_EssUitgezonderd.Checked And OptNr = 0 Then
                Me.opt_EssGeen.Checked = True
                Me.Opt_EssActief.Checked = False
                Me.Opt_EssUitgezonderd.Checked = False
            ElseIf Me.Opt_EssUitgezonderd.Checked And OptNr = 1 Then
                If StuurEmpNaarEss() Then
                    Me.Opt_EssActief.Checked = True
                    Me.opt_EssGeen.Checked = False
                    Me.Opt_EssUitgezonderd.Checked = False
                End If
            End If
            ' The label is restored on every path that does not throw; after an exception it keeps
            ' the wait text.
            Me.lbl_Ess.Text = "Status Werknemer"
            Me.Refresh()
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - EssKlik"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the employee to the ESS portal. BSN, date in service and e-mail are checked first, in
    ''' that order, and the first failure shows a message and returns False. With eeUpdate it
    ''' updates first and creates on "404"; without it, it creates first and updates on "404".
    ''' Errors are read from LessFoutMelding and LessFoutnr after each helper call and only
    ''' reported. Once the calls finish it returns False when the last call failed (LessFoutMelding
    ''' "404" or LessFoutnr 999), as a failed check or an exception does.
    ''' </summary>
    Private Function StuurEmpNaarEss(Optional eeUpdate As Boolean = False) As Boolean
        Try
            Fase = 16
            If CheckBSNNummer(Me.lgs_BsnNummer.Text, False) = False Then
                MessageBox.Show("Het BSN van de werknemer is niet goed.", "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Fase = 18
            If Not IsDatum(Me.lgs_DatumInDienst.Text) Then
                MessageBox.Show("Vul de datum in dienst van de werknemer in.", "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Fase = 20
            If CheckEmail(Me.txt_Email.Text, True) Then
            Else
                MessageBox.Show("Ga eerst naar tab Algemeen en vul een geldig e-mailadres in.", "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Fase = 80
            ' The company number joins LogiKlantnr and WgNr with a dot.
            Dim companyNumber = LogiKlantnr & "." & WgNr
            Dim firstName As String = Me.txt_VoorLetters.Text.Trim()
            ' The first name is used only when it is longer than one character; otherwise the
            ' initials are sent.
            If Me.txt_VoorNaam.Text.Trim().Length > 1 Then
                firstName = Me.txt_VoorNaam.Text.Trim()
            End If
            Fase = 84
            Dim emailAddress As String = Me.txt_Email.Text
            Dim PosPuntKomma = InStr(emailAddress, ";")
            If PosPuntKomma > 1 Then emailAddress = emailAddress.Substring(0, PosPuntKomma - 1)
            Fase = 86
            Dim help = New LessClass.Helpers.ApiHelpers()
            ' A token is fetched before the employee object is built; the update and create calls
            ' below go through this same helper instance.
            help.GetToken()

            Fase = 88
            Dim empl = New LessClass.Helpers.IEmployee()
            empl.CompanyNumber = companyNumber
            empl.EmployeeNumber = Me.lgs_BsnNummer.Text
            ' Reads the date box as dd/MM/yyyy by position: year from index 6, month from 3, day
            ' from 0. The Date is then turned into text with ToString, so the sent format follows
            ' the current culture.
            Dim datInDst = New Date(ConvertToInt32(Me.lgs_DatumInDienst.Text.Substring(6)), ConvertToInt32(Me.lgs_DatumInDienst.Text.Substring(3, 2)), ConvertToInt32(Me.lgs_DatumInDienst.Text.Substring(0, 2)))
            empl.DateInService = datInDst.ToString
            Dim datUitDst As String = Nothing
            ' Both conditions are always evaluated because And does not short-circuit. An empty or
            ' all-zero date out of service is sent as Nothing rather than a date.
            If IsDatum(Me.lgs_DatumUitDienst.Text) And Me.lgs_DatumUitDienst.Text <> "00/00/0000" Then
                Dim datUit = New Date(ConvertToInt32(Me.lgs_DatumUitDienst.Text.Substring(6)), ConvertToInt32(Me.lgs_DatumUitDienst.Text.Substring(3, 2)), ConvertToInt32(Me.lgs_DatumUitDienst.Text.Substring(0, 2)))
                datUitDst = datUit.ToString
            End If
            empl.DateOutService = datUitDst
            empl.EmailAddress = emailAddress
            empl.FirstName = firstName
            empl.LastName = Me.txt_AchterNaam.Text.Trim()
            empl.Insertion = Me.txt_VoorVoegsel.Text.Trim()
            Fase = 90
            If eeUpdate Then
                Fase = 551
                help.UpdateEmployee(empl)
                ' "404" in LessFoutMelding is the only result that triggers the fallback call; a
                ' LessFoutnr of 999 is reported without retrying.
                If LessFoutMelding = "404" Then
                    Fase = 555
                    help.CreateEmployee(empl)
                    If LessFoutMelding = "404" Then
                        MessageBox.Show("SelnoDor-ESS meldt dat zowel bijwerken als (nieuw) aanmaken is mislukt." & Environment.NewLine & LessFoutMelding)
                    ElseIf LessFoutnr = 999 Then
                        MessageBox.Show("Fout tijdens proces Update Employee: " & LessFoutMelding)
                    Else
                        MessageBox.Show("Werknemer is (nieuw) aangemaakt in SelnoDor-ESS")
                    End If
                ElseIf LessFoutnr = 999 Then
                    MessageBox.Show("Fout tijdens proces Update Employee: " & LessFoutMelding)
                Else
                    Fase = 553
                    ' Only this success path clears LessFoutMelding.
                    LessFoutMelding = ""
                    MessageBox.Show("Werknemer is bijgewerkt in SelnoDor-ESS")
                End If
            Else
                Fase = 557
                help.CreateEmployee(empl)
                If LessFoutMelding = "404" Then
                    Fase = 559
                    help.UpdateEmployee(empl)

                    If LessFoutMelding = "404" Then
                        MessageBox.Show("SelnoDor-ESS meldt dat zowel (nieuw) aanmaken als bijwerken is mislukt." & Environment.NewLine & LessFoutMelding)
                    ElseIf LessFoutnr = 999 Then
                        MessageBox.Show("Fout tijdens proces Update Employee: " & LessFoutMelding)
                    Else
                        MessageBox.Show("Werknemer is bijgewerkt in SelnoDor-ESS")
                    End If
                ElseIf LessFoutnr = 999 Then
                    MessageBox.Show("Fout tijdens proces Update Employee: " & LessFoutMelding)
                Else
                    MessageBox.Show("Werknemer is (nieuw) aangemaakt in SelnoDor-ESS")
                End If
            End If
            If LessFoutMelding = "404" Or LessFoutnr = 999 Then Fase = 5 : Return False
            Fase = 92
            Return True
        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - StuurEmpNaarEss"
            ' The message includes Fase, which shows how far the send got before the exception;
            ' Fase works as a progress marker across this method.
            MessageBox.Show("Fout in StuurEmpNaarEss Fase=" & Fase.ToString & ". U kunt wel doorwerken. ", "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Forces the update-first order; the Boolean result is ignored because StuurEmpNaarEss already
    ''' tells the user how it went.
    ''' </summary>
    Private Sub btn_UpdateLess_Click(sender As Object, e As EventArgs) Handles btn_UpdateLess.Click
        Try
            Fase = 2
            Me.StuurEmpNaarEss(True)

        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - btn_UpdateLess_Click"
            MessageBox.Show("Fout in UpdateEss Fase=" & Fase.ToString & ". U kunt wel doorwerken. ", "SelnoDor-ESS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
