Imports LogiSal
''' <summary>
''' Screen for picking an employer and employee and starting booking removal. Choosing an employer
''' loads that employer's employees. The global fields WgNr and EmpNr carry the choice on to the
''' deletion routines and the follow-up forms. The preferences in instellingen are written back when
''' the form closes or before the form hands control to another form or program.
''' </summary>
Public Class FrmEmpKies
    ''' <summary>
    ''' Cached full employer list. It is read from file only on the first fill and is the base that
    ''' employer searches filter.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Full employee list of the selected employer. It is replaced on every employer change and
    ''' filtered by txt_Zoek.
    ''' </summary>
    Private listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' Digits typed into either list since that list last got focus. GotFocus resets it.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by the KeyDown handlers: False after a navigation key, so KeyUp does not jump by
    ''' searchFor while the user moves with the cursor keys.
    ''' </summary>
    Private useSearch As Boolean = False
    Private fromLoad As Boolean = False

    ''' <summary>
    ''' Values kept in werkGeverVolgorde and werkNemerVolgorde: "0" sorts by number, "1" by name.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"

    Private Sub cmd_Exit_Click(sender As Object, e As EventArgs) Handles cmd_Exit.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' Called with both arguments False before the application quits, so it runs even when
            ' the user leaves without opening anything.
            SchrijfOpenBestandenFix(False, False)
            QuitApplication()
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-cmd_Exit_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus, so the rights check repeats. When
    ''' character 40 of rechten is "0" (Mid is 1-based), access is denied and the application quits.
    ''' </summary>
    Private Sub FrmEmpKies_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            If Mid(gebruiker.rechten, 40, 1) = "0" Then
                MessKop = "Rechten"
                MessBody = "U bent niet gerechtigd tot deze actie"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                QuitApplication()
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FrmAcitvated"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes instellingen with gebruiker, including after cmd_Openen's Me.Close. This keeps the
    ''' last opened employer and employee and the sort choices for the next start.
    ''' </summary>
    Private Sub FrmEmpKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so the form sees keys before the focused control. Enter is turned into Tab
    ''' to step through the fields, and F1 or F2 opens the help page.
    ''' </summary>
    Private Sub FrmEmpKies_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.salarishulp.example/html/helpdesk/Verwijderen_boekingen.htm")
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-Keydown"
            ErPres()
        End Try

    End Sub

    Private Sub FrmEmpKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            ' StarterAlGedaan makes Starter run once per process, even if the form loads again.
            ' FormLoadActions later replaces the caption set here with one built from AP(33).
            If StarterAlGedaan = False Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If
            Text = "Verwijderen boekingen " & ditJaar.ToString
            FormLoadActions(sender, e)
            fromLoad = False
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Takes the search result when one is given. Otherwise it uses the cached listWerkGevers, read
    ''' from file only while it is still empty. Items are shown as "nummer naam", and other handlers
    ''' take the first 3 characters of that text as the employer number.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Try
            ErBnaam = ""
            Fase = 0
            Dim idx As Integer
            Dim recordNr As Integer
            Dim listWerkGeversToUse As List(Of objListWerkGever)

            Dim objectWerkGever As New objListWerkGever
            Dim newWerkGever As objListWerkGever
            lst_WerkGevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = objectWerkGever.ReadFile(instellingen, gebruiker, "")
                    listWerkGeversToUse = listWerkGevers
                Else
                    listWerkGeversToUse = listWerkGevers
                End If
            Else
                listWerkGeversToUse = listWerkGeversFromSearch
            End If

            ' Sorts by number when rdb_WerkGeverNummer is checked, otherwise by name. This happens
            ' before the loop, so idx refers to the displayed order.
            objectWerkGever.Sorteer(listWerkGeversToUse, rdb_WerkGeverNummer.Checked)

            For Each newWerkGever In listWerkGeversToUse
                ' recordNr counts from 1 and idx = recordNr - 1 is the ListBox index. For example,
                ' a match on the third item gives idx 2. With no match idx stays 0 and the first
                ' item is selected.
                recordNr += 1

                lst_WerkGevers.Items.Add(newWerkGever.nummer & " " & newWerkGever.naam)
                If newWerkGever.nummer = instellingen.werkGeverLaatstGeopend Then
                    idx = recordNr - 1
                End If
            Next

            ' Each change of SelectedIndex raises SelectedIndexChanged, which loads the employees.
            ' After Items.Clear index 0 is set first only when idx is 0, so only idx loads.
            ' With an empty list nothing is selected.
            If lst_WerkGevers.SelectedItems.Count = 0 And lst_WerkGevers.Items.Count > 0 And idx = 0 Then lst_WerkGevers.SelectedIndex = 0
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = idx
            End If

            If lst_WerkGevers.SelectedItems.Count >= 1 Then
                ' WGnaam receives the whole displayed text, number and name.
                WGnaam = lst_WerkGevers.SelectedItem.ToString
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for employees: the filtered list or the full listWerkNemers (no file read here,
    ''' that happens on an employer change), sorted by rdb_WerknemerNummer. The previously opened
    ''' employee is preselected, with index 0 as fallback.
    ''' </summary>
    Private Sub FillListWerknemers(Optional listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
        Try
            ErBnaam = ""
            Fase = 0

            Dim idx As Integer
            Dim recordNr As Integer
            Dim listWerkNemersToUse As List(Of objListWerkNemer)

            Dim objectWerkNemer As New objListWerkNemer
            Dim newWerkNemer As objListWerkNemer

            lst_WerkNemers.Items.Clear()

            If listWerkNemersFromSearch Is Nothing Then
                listWerkNemersToUse = listWerkNemers
            Else
                listWerkNemersToUse = listWerkNemersFromSearch
            End If

            objectWerkNemer.Sorteer(listWerkNemersToUse, rdb_WerknemerNummer.Checked)

            For Each newWerkNemer In listWerkNemersToUse
                recordNr += 1

                lst_WerkNemers.Items.Add(newWerkNemer.nummer & " " & newWerkNemer.naam)
                If newWerkNemer.nummer = instellingen.werkNemerLaatstGeopend Then
                    idx = recordNr - 1
                End If
            Next

            If lst_WerkNemers.Items.Count > 0 Then
                lst_WerkNemers.SelectedIndex = idx
            End If
            ' Layout is recalculated after every refill. It uses the full list counts, not the
            ' number of items shown.
            SetFormHeightAndControls()
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmployeeKies-FillListWerknemers"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus

        Try
            Fase = 0
            ErBnaam = ""
            ' Clearing here keeps digits typed during an earlier visit from counting towards the
            ' next search.
            searchFor = ""
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversGotfocus"
            ErPres()
        End Try

    End Sub
    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Navigation keys turn number search off and any other key turns it on. KeyDown comes
            ' before KeyPress and KeyUp, so the flag applies to the KeyUp of the same keystroke.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress


        Try
            ' Only digits are collected. Handled = True stops the ListBox's own first-character
            ' jump for them, while other keys keep their normal behaviour.
            If CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9" Then
                searchFor &= CStr(e.KeyChar)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversKeyPress"
            ErPres()
        End Try

    End Sub
    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            ' Acts once at least 3 digits are typed, the width of an employer number. For example,
            ' typing 1, 2, 3 passes "123" to SelectItem.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "SlipKill-frm_EmpKies-Lst_WerkgeversKeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim objectWerkNemer As New objListWerkNemer
        Dim x As Integer
        Try
            ErBnaam = ""
            Fase = 0

            If lst_WerkGevers.SelectedIndex = -1 Then Exit Sub

            ' In mutirelease kan iemand aan de administratie zijn kop zitten. Voorkom dat
            If instellingen.multiUser = "199959" Then
                ' In multi-user mode the first three characters are compared with four blocked
                ' administrations. On a match the handler leaves before WgNr or the employee list
                ' change, so these keep the previous employer's values.
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 _
                Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 _
                Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 _
                Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' For example, "123 Bakkerij" gives WgNr "123". Storing it as last opened makes the
            ' next fill preselect this employer.
            WgNr = lst_WerkGevers.Items.Item(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr

            ' Clears EmpDex slots 1 to AW (AW is 1000 from Starter), so entries of the previous
            ' employer do not survive into LeesEmpDex.
            For x = 1 To AW
                EmpDex(x) = ""
            Next

            lst_WerkNemers.Items.Clear()

            ' Reads the chosen employer's employees from file, replacing the previous list, and
            ' refills the list box.
            listWerkNemers = objectWerkNemer.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()
            LeesWgStam()
            LeesEmpDex()

            ' Setting Checked in code does not raise Click, so the radio handlers do not run here.
            ' WerkNemerSorteer then gets the resulting number flag.
            If instellingen.werkNemerVolgorde = sorteerOpNummer Then
                rdb_WerknemerNummer.Checked = True
            Else
                rdb_WerknemerNaam.Checked = True
            End If

            LeesEmpDex()
            WerkNemerSorteer(rdb_WerknemerNummer.Checked)
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 1
            ' An empty search text matches every employee, because IndexOf of an empty string
            ' returns 0. Clearing the box therefore shows the full list again.
            Dim WerkNemersZoek As List(Of objListWerkNemer) = listWerkNemers.FindAll(AddressOf FindWerkNemers)
            Fase = 2
            FillListWerknemers(WerkNemersZoek)
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Openen_Click(sender As Object, e As EventArgs) Handles cmd_Openen.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' An employee list with at least one item is required before anything is read.
            If lst_WerkNemers.Items.Count = 0 Then
                MsgBox("Selecteer een werknemer")
            Else
                ArbeidsVerhouding2 = False
                AV2Emp = ""
                AV2Wg = ""
                TabNr = 0
                ' Takes the first 4 characters as the employee number. For example, "0042 Jansen"
                ' gives "0042", and with WgNr "123" Bnaam becomes Pad & "123\123EM0042.dat".
                EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)

                Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
                EmpNaam = lst_WerkNemers.Text

                ' When CheckBestandOpen returns True, the handler stops before any last-opened
                ' value is recorded.
                If CheckBestandOpen() Then Exit Sub

                SchrijfOpenBestandenFix(True, False)
                instellingen.werkGeverLaatstGeopend = WgNr
                instellingen.werkNemerLaatstGeopend = EmpNr
                ' In multi-user mode the preferences are copied into gebruiker, because the
                ' settings are written with WriteFile(gebruiker).
                If instellingen.multiUser = "199959" Then
                    gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                    gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                    gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                    gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                    gebruiker.startschermInstelling = instellingen.StartSchermInstelling
                End If

                instellingen.werkNemerLaatstGeopend = EmpNr
                VolgEmp = instellingen.werkNemerLaatstGeopend

                ' LeesSlipFile fills lsf, and "LEEG" in lsf(1,1) marks an employee without
                ' bookings. In that case the user stays on this form; otherwise FrmKeuze opens and
                ' closing this form saves the settings through FormClosed.
                LeesSlipFile(WgNr, EmpNr)
                If lsf(1, 1) = "LEEG" Then
                    MessKop = "Geen boekingen"
                    MessBody = "Deze werknemer heeft geen boekingen"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                Else
                    Call FrmKeuze.Show()
                    Me.Close()

                End If
            End If
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-cmd_Open_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkNemers.DoubleClick
        Try
            ErBnaam = ""
            Fase = 0
            ' A double-click opens the employee through the same path as the Openen button,
            ' provided an employer is selected.
            If lst_WerkGevers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werknemer te maken of te kiezen.", "invoercontrole", MessageBoxButtons.OK)
            Else
                cmd_Openen_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-lst_WerkNemers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub Starter()
        Dim k As Integer
        Dim j As Integer
        Dim i As Integer
        Try
            Fase = 2
            ' AW bounds the EmpDex slots cleared on every employer change.
            AW = 1000
            NweEmp = False
            ' In multi-user mode the per-user preferences in gebruiker override instellingen at
            ' start. The action handlers copy them back the other way.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            Fase = 848
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"
            Fase = 14
            ZFgrens = AP(10)
            Fase = 16
            Fase = 18
            LeesNatioosFix()
            Fase = 19
            ' Exchange sort into ascending order over Natn(1..NatnLaatste): each later entry
            ' smaller than position i is swapped in, using Oude as the temporary.
            For i = 1 To NatnLaatste - 1
                For k = i To NatnLaatste
                    If Natn(k) < Natn(i) Then
                        Oude = Natn(i) : Natn(i) = Natn(k) : Natn(k) = Oude
                    End If
                Next k
            Next i
            Fase = 20
            For j = 1 To NatnLaatste
                ' Moves the last 4 characters to the front. For example, "ABCDEF 1234" (length 11)
                ' becomes "1234 ABCDEF": Substring(0, Length - 5) drops the 4 characters and the
                ' one before them, so every entry needs at least 5 characters. The order stays
                ' that of the original text.
                Natn(j) = Natn(j).Substring(Natn(j).Length - 4) & " " & Natn(j).Substring(0, Natn(j).Length - 5)
            Next
            Fase = 21
            LeesCaoFix()
            LeesLicentieGegevens()
        Catch ex As Exception
            ErModule = "EmplMut-frmKiesWerknemer-Starter"
            ErPres()
        End Try
    End Sub
    Public Sub FormLoadActions(sender As Object, e As EventArgs)
        Try
            myHelpProvider.SetShowHelp(Me, True)

            ' Exactly one radio button per group ends up checked only when the stored value is "0"
            ' or "1". Filling the employers then loads the employees through SelectedIndexChanged.
            rdb_WerkGeverNummer.Checked = instellingen.werkGeverVolgorde = sorteerOpNummer
            rdb_WerkgeverNaam.Checked = instellingen.werkGeverVolgorde = sorteerOpNaam

            rdb_WerknemerNummer.Checked = instellingen.werkNemerVolgorde = sorteerOpNummer
            rdb_WerknemerNaam.Checked = instellingen.werkNemerVolgorde = sorteerOpNaam
            FillListWerkgevers()


            Text = "Verwijderen boekingen " & CStr(AP(33))
            ' Runs when VolgEmp is set and differs from the last opened employee. It checks the
            ' file, reloads the employer, and only afterwards sets werkNemerLaatstGeopend to
            ' VolgEmp, so the refill preselects the earlier value.
            If VolgEmp <> instellingen.werkNemerLaatstGeopend And VolgEmp <> "" Then
                Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"

                If CheckBestandOpen() Then Exit Sub

                SchrijfOpenBestandenFix(True, False)

                lst_WerkGevers_SelectedIndexChanged(sender, e)

                instellingen.werkNemerLaatstGeopend = VolgEmp
            End If
        Catch ex As Exception
            ErModule = "EmplMut - frmKiesWerknemer - FormLoadActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The button starts hidden. It records the employer and keuzeMenu "16" and writes the settings
    ''' before instell.exe from Pad starts with the login name and this application quits.
    ''' </summary>
    Private Sub cmd_WgEmp_Click(sender As Object, e As EventArgs) Handles cmd_WgEmp.Click
        Try
            Fase = 3
            instellingen.werkGeverLaatstGeopend = WgNr
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.keuzeMenu = "16"
            instellingen.WriteFile(gebruiker)
            Fase = 7
            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "SlipKill-frm_KiesWerknemer-Cmd_WgEmp-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the settings the same way, then opens frmKeuzePeriodeAfdeling. This form is hidden
    ''' rather than closed, so it stays alive and FormClosed does not run here.
    ''' </summary>
    Private Sub cmd_PerKill_Click(sender As Object, e As EventArgs) Handles cmd_PerKill.Click
        Try
            Fase = 0
            ErBnaam = ""
            instellingen.werkGeverLaatstGeopend = WgNr
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.keuzeMenu = "16"
            instellingen.WriteFile(gebruiker)
            Dim f As New frmKeuzePeriodeAfdeling
            f.Show()
            Visible = False
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - Sub KillBoekingenPeriode"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Disables the action buttons and sort groups during bulk deletion; knoppenEnabl reverses
    ''' this. The lists and search boxes stay enabled, and exceptions are ignored.
    ''' </summary>
    Public Sub KnoppenDis()
        Try
            cmd_Openen.Enabled = False
            cmd_AllesKill.Enabled = False
            cmd_PerKill.Enabled = False
            cmd_Exit.Enabled = False
            grp_Werkgevers.Enabled = False
            grp_Werknemers.Enabled = False
        Catch ex As Exception

        End Try
    End Sub
    Public Sub knoppenEnabl()
        Try
            cmd_Openen.Enabled = True
            cmd_AllesKill.Enabled = True
            cmd_PerKill.Enabled = True
            cmd_Exit.Enabled = True
            grp_Werkgevers.Enabled = True
            grp_Werknemers.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmd_AllesKill_Click(sender As Object, e As EventArgs) Handles cmd_AllesKill.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' File names are stored at positions 1 to aantal, leaving index 0 unused.
            Dim ekb(10000) As String

            instellingen.werkGeverLaatstGeopend = WgNr
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.keuzeMenu = "16"
            instellingen.WriteFile(gebruiker)
            Fase = 5

            ' canBeOK is False when the eighth character of opties (Substring(7, 1)) has the value
            ' 2, or 3 together with any naamKantoor but the one excluded name. A non-digit gives
            ' Val 0 and so True.
            Dim canBeOK As Boolean = False
            'SelnoDorESS - SelnoDor 
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then                    ' SelnoDor zonder extras
                canBeOK = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then ' SelnoDor met extras
                canBeOK = False
            Else
                canBeOK = True
            End If

            Fase = 6
            Dim lessAanwezig As Boolean = False
            ' The self-service link counts as present only if WG(40) has at least 35 characters
            ' and the 35th (index 34) is "1".
            If WG(40).Length >= 35 Then
                If WG(40).Substring(34, 1) = "1" Then lessAanwezig = True
            End If

            ' Warns only when all three conditions hold. Answering Yes leaves before any file is
            ' touched; this is the same test FrmEmpKies_Shown runs at opening.
            If lessAanwezig And sociaalInformatie.Less = 1 And Not canBeOK Then
                MessBody = "SelnoDor-ESS is momenteel niet beschikbaar. Dat betekent dat uw acties niet doorgezet kunnen worden. Ook niet achteraf."
                MessBody = MessBody & Environment.NewLine
                MessBody = MessBody & "Wilt u stoppen met verwijderen?"
                MessKop = "Verwijderen en ESS"

                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If Antw = DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            Fase = 10
            Oude = "Maak ALTIJD eerst een kopie voor u besluit boekingen te verwijderen."
            Oude = Oude & Chr(13)
            Oude = Oude & "U wilt van werkgever " & WgNr & " ALLE boekingen van ALLE perioden van ALLE werknemers verwijderen."
            Oude = Oude & Chr(13)
            Oude = Oude & Chr(13)
            Oude = Oude & "Weet u het zeker en heeft u een kopie gemaakt? "
            MessKop = "Alle boekingen verwijderen"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            ' A second confirmation: only Yes starts deleting, and any other answer leaves nothing
            ' changed.
            If Antw = DialogResult.Yes Then '                              alle files verwijderen
                Cursor = Cursors.WaitCursor
                KnoppenDis()
                PB1.Value = 0
                PB1.Visible = True
                Fase = 100
                Dim i As Integer = 0
                ' Dir with a folder path starts listing the files of Pad & WgNr, and each later
                ' Dir() returns the next name until "". Names are uppercased so a lowercase "sl"
                ' also matches. Mid(bestand, 4, 2) reads characters 4 and 5, for example "SL" in
                ' "123SL0042.DAT".
                Dim bestand As String = Dir(Pad & WgNr & "\")             'start
                Do Until bestand = ""
                    If bestand <> "." And bestand <> ".." Then
                        bestand = UCase(bestand)            ' om zeker te zijn
                        If Mid(bestand, 4, 2) = "SL" Then
                            i += 1
                            ekb(i) = bestand                 'Vul array  EKB
                        End If
                    End If
                    bestand = Dir()
                Loop

                Fase = 110
                Dim aantal As Integer = i                            '        aantal werknemers met boekingen

                ' With no booking files, the progress bar, cursor and buttons are restored before
                ' leaving.
                If aantal = 0 Then
                    PB1.Visible = False
                    MsgBox("Er zijn geen boekingsbestanden voor deze werkgever")
                    Cursor = Cursors.Default
                    knoppenEnabl()
                    Exit Sub
                Else
                    ' One progress step per file, so the bar is full after the last employee.
                    PB1.Maximum = aantal
                    PB1.Step = 1
                    Fase = 120
                    For j = 1 To aantal
                        Fase = 130
                        PB1.PerformStep()
                        ' Names shorter than 9 characters are skipped. Substring(5, 4) reads
                        ' characters 6 to 9, for example "0042" from "123SL0042.DAT", and puts it
                        ' in the global EmpNr before VerwijderBoekingenEmp(True) runs for WgNr.
                        If ekb(j).Length >= 9 Then
                            ErBnaam = ekb(j)
                            EmpNr = ekb(j).Substring(5, 4)
                            Oude = EmpNr
                            Oude = WgNr
                            VerwijderBoekingenEmp(True)
                        End If
                        Pause(1)
                    Next j
                End If
                PB1.Visible = False
                PB1.Value = 0
                MsgBox("Klaar. Alle boekingen van deze werkgever zijn verwijderd. Ook in ESS (indien van toepassing).", MsgBoxStyle.OkOnly, "Boekingen verwijderen")
                knoppenEnabl()
                Cursor = Cursors.Default
            End If

        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - Cmd_AllesKill-klik"
            ' Re-enables the buttons so the form stays usable when deletion fails part way.
            knoppenEnabl()
            ErPres()
        End Try

    End Sub
    Private Sub lst_WerkNemers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkNemers.GotFocus

        Try
            Fase = 0
            ErBnaam = ""
            ' Resets the collected digits, as for the employer list.
            searchFor = ""
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub
    Private Sub lst_WerkNemers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyDown
        Try

            Fase = 0
            ErBnaam = ""
            ' Same navigation-key rule as the employer list: cursor movement disables the number
            ' jump.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub
    Private Sub lst_WerkNemers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkNemers.KeyPress
        Try
            ' Digits are collected and kept from the ListBox's own key handling.
            If CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9" Then
                searchFor &= CStr(e.KeyChar)
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try
    End Sub
    Private Sub lst_WerkNemers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyUp
        Try

            ' Four digits match the width of an employee number, the 4 characters taken in
            ' cmd_Openen_Click.
            If searchFor.Length >= 4 And useSearch Then
                SelectItem(lst_WerkNemers, searchFor, 4)
            End If
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - LstWerknemers-Gotfocus"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Case-insensitive predicate for FindAll: a match on number or name anywhere in the text is
    ''' enough.
    ''' </summary>
    Private Function FindWerkNemers(werkNemer As objListWerkNemer) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If werkNemer.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            If werkNemer.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            'Note: if you want to search on other values use the Object werk_nemer
            Return False
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - FindWerkNemers"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub SetFormHeightAndControls()
        Dim aantal As Integer
        Dim marge = 12
        Dim useExtra As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            ' With fewer than 11 employers and fewer than 11 employees, the designer-like base
            ' heights are used.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = 147
                lst_WerkNemers.Height = 121
                useExtra = False
            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                lst_WerkNemers.Height = 374
                useExtra = True
            Else
                ' Otherwise the lists grow 12 pixels per item above 9, using the larger count. For
                ' example, 20 employers and 5 employees give aantal 11, so heights 147 + 132 = 279
                ' and 121 + 132 = 253.
                If listWerkGevers.Count > listWerkNemers.Count Then
                    aantal = listWerkGevers.Count - 9
                Else
                    aantal = listWerkNemers.Count - 9
                End If
                lst_WerkGevers.Height = 147 + marge * aantal
                lst_WerkNemers.Height = 121 + marge * aantal
            End If

            ' With list top 59 and height 279, the groups go to 358, the progress bar to 438 and
            ' the form height to 488.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            PB1.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 100

            Height = grp_Werkgevers.Top + 130

            If useExtra Then
                Dim scherm As Screen = Screen.FromControl(Me)
                ' Y is half the working area height minus half the form height, and X is kept.
                If useExtra Then Location = New Point(Location.X, CInt(scherm.WorkingArea.Height / 2 - Height / 2))
            End If

        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub


    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Click is raised after Checked has changed, so the stored preference reflects the new
            ' choice.
            FillListWerkgevers()
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)

        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""

            FillListWerkgevers()
            instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerkgeverNaam_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            FillListWerknemers()
            instellingen.werkNemerVolgorde = If(rdb_WerknemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)

        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerknemerNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerknemerNaam.Click
        Try
            Fase = 0
            ErBnaam = ""

            FillListWerknemers()

            instellingen.werkNemerVolgorde = If(rdb_WerknemerNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - rdb_WerknemerNaam_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            ' An empty search box shows the full cached list again instead of filtering.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
                Exit Sub
            End If

            Dim werkGeversZoek As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
            FillListWerkgevers(werkGeversZoek)
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - txt_Zoek_TextChanged"
            ErPres()
        End Try

    End Sub

    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' In VB an empty string also equals Nothing, so employers without a name never appear
            ' in search results.
            If werkGever.naam = Nothing Then Return False
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shown fires once, after Load, so the self-service warning appears when the screen opens. Yes
    ''' ends the application, while No lets the user continue; the bulk deletion asks again.
    ''' </summary>
    Private Sub FrmEmpKies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Fase = 3
            Dim canBeOK As Boolean = False
            'SelnoDorESS - SelnoDor 
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then                    ' SelnoDor zonder extras
                canBeOK = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then ' SelnoDor met extras
                canBeOK = False
            Else
                canBeOK = True
            End If

            Fase = 6
            Dim lessAanwezig As Boolean = False
            If WG(40).Length >= 35 Then
                If WG(40).Substring(34, 1) = "1" Then lessAanwezig = True
            End If

            If lessAanwezig And sociaalInformatie.Less = 1 And Not canBeOK Then
                Fase = 9
                MessBody = "SelnoDor-ESS is momenteel niet beschikbaar. Dat betekent dat uw acties niet doorgezet kunnen worden. Ook niet achteraf."
                MessBody = MessBody & Environment.NewLine
                MessBody = MessBody & "Wilt u stoppen met verwijderen?"
                MessKop = "Verwijderen en ESS"

                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If Antw = DialogResult.Yes Then
                    Fase = 12
                    SchrijfOpenBestandenFix(False, False)
                    QuitApplication()
                End If
            End If

            Fase = 99
        Catch ex As Exception
            ErModule = "SlipKill - frmEmpKies - Shown"
            ErPres()
        End Try
    End Sub

End Class
