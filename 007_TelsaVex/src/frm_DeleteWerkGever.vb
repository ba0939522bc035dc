Imports LogiSal
Imports System.IO

''' <summary>
''' Deletes either a whole employer or one employee once the user retypes that number. The deletion
''' is followed by a reorganisation and by saving the display preferences. Each handler sets Fase
''' and clears ErBnaam first, and its catch sets ErModule before calling ErPres, so an error report
''' names the routine and the last step reached.
''' </summary>
Public Class frm_DeleteWerkgever

    ''' <summary>
    ''' Employer list cached for the whole session; FillListWerkgevers reads it from file only while
    ''' it is empty, so re-sorting works in memory.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Employees of the currently selected employer, replaced on every employer selection.
    ''' </summary>
    Dim listWerkNemers As New List(Of objListWerkNemer)
    ''' <summary>
    ''' True only while Load runs, so the selection made during the first fill keeps the saved
    ''' werkNemerLaatstGeopend instead of resetting it to "0".
    ''' </summary>
    Dim fromStart As Boolean = False
    ''' <summary>
    ''' Digits typed into the focused list since it last got focus; emptied by the GotFocus handlers
    ''' and grown by the KeyPress handlers.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' False after a navigation key, so the KeyUp handlers do not jump back to the item matching
    ''' the typed digits.
    ''' </summary>
    Dim useSearch As Boolean = False
    ''' <summary>
    ''' Number of the employer just deleted, or Nothing; FormClosing compares it with the last
    ''' opened employer.
    ''' </summary>
    Dim werkGeverVerwijderd As String = Nothing
    ''' <summary>
    ''' Set when the user cancels the opening warning, so FormClosing skips saving the settings.
    ''' </summary>
    Dim cancelNaBoodschap As Boolean = False

    Private Sub frm_DeleteWerkgever_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""

            ' After a cancelled warning nothing has changed, so the preferences are not written.
            If cancelNaBoodschap Then
                Exit Sub
            End If

            instellingen.keuzeMenu = ""

            Fase = 1
            ' Only for this exact multiUser value are the last-opened and sort-order preferences
            ' copied from instellingen into gebruiker, which WriteFile saves below.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If

            Fase = 2
            ' The deleted employer must not remain the one opened next. The list still holds its
            ' entry, so the loop takes the first item whose three-character number differs: for
            ' items "001", "002" with "001" deleted, it picks "002".
            If werkGeverVerwijderd = instellingen.werkGeverLaatstGeopend Then
                Dim loper As Integer
                For loper = 0 To lst_WerkGevers.Items.Count - 1
                    If lst_WerkGevers.Items(loper).ToString.Substring(0, 3) <> werkGeverVerwijderd Then
                        instellingen.werkGeverLaatstGeopend = lst_WerkGevers.Items(loper).ToString.Substring(0, 3)
                        gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                        Exit For
                    End If
                Next
            End If

            Fase = 3
            ' Persists the user record, including the sort orders changed by the radio buttons.
            instellingen.WriteFile(gebruiker)

            QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - frm_DeleteWerkgever_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_DeleteWerkgever_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""


            Select Case e.KeyCode
                Case Keys.Enter
                    ' KeyPreview is on, so Enter anywhere on the form is turned into Tab and moves
                    ' focus to the next control.
                    SendKeys.Send("{TAB}")
                Case Keys.F1, Keys.F2
                    Help.ShowHelp(Me, "https://www.help-site.example/html/helpdesk/Direct_Verwijderen.htm")
            End Select

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - frm_DeleteWerkgever_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_DeleteWerkgever_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Try
            Fase = 0
            ErBnaam = ""
            ' Guards lst_WerkGevers_SelectedIndexChanged while the initial fill selects an
            ' employer.
            fromStart = True
            Application.EnableVisualStyles()

            ' werkGeverVolgorde "0" means sort by number; any other numeric value means by name.
            ' Checking the number button raises its CheckedChanged, which fills the list too.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                rdb_WerkGeverNummer.Checked = True
            Else
                rdb_WerkgeverNaam.Checked = True
            End If

            ' Fills the list and, through the selection it sets, the employee list for that
            ' employer.
            FillListWerkgevers()
            fromStart = False

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - frm_DeleteWerkgever_Load"
            ErPres()
        End Try
    End Sub
    Private Sub FillListWerkgevers()
        Dim FoundIndex As Integer
        Dim Loper As Integer

        ' Local instance used only to call ReadFile and Sorteer; the Me. prefix refers to the
        ' cached field list.
        Dim listWerkGevers As New objListWerkGever
        Dim listWerkGever As objListWerkGever

        Try


            Fase = 0
            ErBnaam = ""

            lst_WerkGevers.Items.Clear()

            If Me.listWerkGevers.Count = 0 Then
                Me.listWerkGevers = listWerkGevers.ReadFile(instellingen, gebruiker, "")
            End If
            ' The Boolean passed is True for number order and False for name order.
            listWerkGevers.Sorteer(Me.listWerkGevers, rdb_WerkGeverNummer.Checked)

            For Each listWerkGever In Me.listWerkGevers
                Loper += 1
                ' Each entry starts with the number, which other handlers cut back out with
                ' Substring(0, 3), so employer numbers are taken to be three characters.
                lst_WerkGevers.Items.Add(listWerkGever.nummer + " " + listWerkGever.naam)
                ' Remembers the position of the last opened employer. If none matches, FoundIndex
                ' stays 0 and the first entry is selected.
                If listWerkGever.nummer = instellingen.werkGeverLaatstGeopend Then
                    FoundIndex = Loper - 1
                End If
            Next

            If lst_WerkGevers.Items.Count > 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which loads and shows that
                ' employer's employees.
                lst_WerkGevers.SelectedIndex = FoundIndex

            End If


        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only the number button is wired. In the same group box, checking the name button unchecks
    ''' this one, so the event covers both choices.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try

            Fase = 0
            ErBnaam = ""

            LogiSal.GeneralFunctions.WerkGeverSorteer(rdb_WerkGeverNummer.Checked)
            FillListWerkgevers()

            If rdb_WerkGeverNummer.Checked Then
                ' Stores the choice as "0" for number order and "1" for name order, the values
                ' Load reads back.
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same scheme as the employer buttons; the value saved here is read again in
    ''' lst_WerkGevers_SelectedIndexChanged.
    ''' </summary>
    Private Sub rdb_WerknemerNummer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_WerknemerNummer.CheckedChanged
        Try

            Fase = 0
            ErBnaam = ""

            LogiSal.GeneralFunctions.WerkNemerSorteer(rdb_WerknemerNummer.Checked)
            FillListWerknemers()

            If rdb_WerknemerNummer.Checked Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - rdb_WerknemerNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_DoubleClick(sender As Object, e As System.EventArgs) Handles lst_WerkGevers.DoubleClick

        Dim weer As String = ""
        Dim myInputBox As New InputBox
        Dim reorg As frm_Reorg

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 10
            ' At least one employer must remain, so the last one cannot be deleted.
            If lst_WerkGevers.Items.Count = 1 Then
                MessageBox.Show("U kunt de laatste werkgever niet verwijderen.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 15
            MessageBox.Show("Als u deze werkgever in LogiSal-ESS wilt verwijderen (wat niet hoeft) dan dient u dat eerst bij Werkgever tab Export > ESS te doen.", "LogiSal Ess", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Fase = 20
            ' The double-click has already selected the item, so WgNr holds its number. The prompt
            ' repeats until the entry equals it; Cancel leaves without deleting anything.
            While weer <> LogiSal.GeneralFunctions.WgNr

                If myInputBox.ShowDialog(applicationTitle,
                                         "Toets het 3-cijferige werkgevernummer in ter verificatie", "", weer,
                                         False, Me.Left + 20, Me.Top + 70) = DialogResult.Cancel Then
                    Exit Sub
                End If
            End While

            Fase = 30
            ' True deletes the employer's whole folder.
            VerwijderGegevens(True)
            werkGeverVerwijderd = weer

            ' keuzeMenu is "VanJaarX" only while the reorganisation dialog is open, then reset.
            instellingen.keuzeMenu = "VanJaarX"
            reorg = New frm_Reorg
            reorg.ShowDialog()
            instellingen.keuzeMenu = ""

            instellingen.WriteFile(gebruiker)
            werkGeverVerwijderd = weer
            ' Closing runs FormClosing, which replaces the last opened employer when it was the
            ' deleted one and saves again.
            Me.Close()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""

            ' A fresh focus starts a new type-to-select search.
            searchFor = ""
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left _
                Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Digits are collected and marked handled, so the ListBox does not do its own
            ' first-letter search.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor = searchFor + e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' Once three digits have been typed, the employer width, SelectItem is asked to find
            ' the matching item. Further digits keep being appended until focus leaves the list.
            If searchFor.Length >= 3 And useSearch Then
                LogiSal.GeneralFunctions.SelectItem(lst_WerkGevers, searchFor, 3)

            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub VerwijderGegevens(ByVal werkGever As Boolean)
        Try
            Fase = 0
            ErBnaam = ""

            If werkGever Then
                Fase = 10
                Try
                    ' ErBnaam holds the path so an error report shows which folder or file was
                    ' involved.
                    ErBnaam = Pad + WgNr
                    ' Recursive delete of the employer folder with all its employee files. A
                    ' failure here shows a warning with manual steps instead of going to ErPres.
                    Directory.Delete(ErBnaam, True)
                Catch ex As Exception
                    MessageBox.Show("Verwijderen niet geheel gelukt. Sluit LogiSal en verwijder de resterende bestanden in de map " + _
                                    WgNr + " handmatig. Doe daarna Beheer > Reorganiseren.", "LogiSal Verwijderen", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            Else
                Fase = 20
                ' Employee files sit in the employer folder and begin with the employer number.
                ' For WgNr "001" and EmpNr "0005" the first file is Pad + "001" +
                ' "\001EM0005.dat".
                ErBnaam = Pad + WgNr + "\" + WgNr
                ' File.Delete raises no error when a file does not exist, so an employee missing
                ' one of the four files is still removed.
                File.Delete(ErBnaam + "EM" + EmpNr + ".dat")
                File.Delete(ErBnaam + "LK" + EmpNr + ".dat")
                File.Delete(ErBnaam + "TE" + EmpNr + ".dat")
                File.Delete(ErBnaam + "SL" + EmpNr + ".dat")
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - VerwijderGegevens"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkNemers.DoubleClick
        Dim weer As String = ""
        Dim myInputBox As New InputBox
        Dim reorg As frm_Reorg

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 10
            ' A double-click on the empty area of the list leaves nothing selected.
            If lst_WerkNemers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werknemer te kiezen.", "LogiSal invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 20
            ' Employee numbers are the first four characters of an entry; EmpNr is shared state
            ' read by VerwijderGegevens.
            EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
            MessageBox.Show("Als u deze werknemer in LogiSal-ESS wilt verwijderen (wat niet hoeft) dan dient u dat eerst bij Werknemer tab Instelling te doen.", "LogiSal Ess", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Same confirmation loop as for employers, but against the four-digit employee number;
            ' Cancel deletes nothing.
            While weer <> EmpNr

                If myInputBox.ShowDialog("LogiSal werkgever " + WgNr, "Toets het 4-cijferige werknemernummer in ter verificatie", "", weer,
                                         False, Me.Left + 20, Me.Top + 70) = DialogResult.Cancel Then
                    Exit Sub
                End If
            End While

            Fase = 30
            ' False deletes only this employee's four data files.
            VerwijderGegevens(False)

            instellingen.keuzeMenu = "VanJaarX"
            reorg = New frm_Reorg
            reorg.ShowDialog()
            ' The settings are written by FormClosing, which also resets keuzeMenu.
            Me.Close()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Ends through QuitApplication; this handler writes no settings itself.
            QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkNemers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""

            searchFor = ""
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkNemers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left _
                Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkNemers.KeyPress
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor = searchFor + e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkNemers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' Employee numbers are four characters, so the search starts after four digits.
            If searchFor.Length >= 4 And useSearch Then
                LogiSal.GeneralFunctions.SelectItem(lst_WerkNemers, searchFor, 4)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkNemers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim listWerknemer As New objListWerkNemer

        Try
            Fase = 0
            ErBnaam = ""

            ' WgNr is shared state used by the deletion code and by the confirmation prompts.
            WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr
            If Not fromStart Then
                ' Any later user choice of employer clears the remembered employee.
                instellingen.werkNemerLaatstGeopend = "0"
            End If
            listWerkNemers = listWerknemer.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()
            ' Checking a button here can raise its CheckedChanged and fill the employee list once
            ' more in the saved order.
            If instellingen.werkNemerVolgorde = "0" Then
                rdb_WerknemerNummer.Checked = True
            Else
                rdb_WerknemerNaam.Checked = True
            End If


        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub
    Private Sub FillListWerknemers()
        Dim Loper As Integer

        Dim listWerknemer As New objListWerkNemer
        Dim werknemer As objListWerkNemer

        Try

            Fase = 0
            ErBnaam = ""

            lst_WerkNemers.Items.Clear()
            listWerknemer.Sorteer(Me.listWerkNemers, rdb_WerknemerNummer.Checked)

            For Each werknemer In Me.listWerkNemers
                Loper += 1
                lst_WerkNemers.Items.Add(werknemer.nummer + " " + werknemer.naam)
            Next

            ' The heights depend on both list counts, so they are recalculated each time the
            ' employee list changes.
            SetFormHeightAndControls()

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - FillListWerknemers"
            ErPres()
        End Try
    End Sub
    Private Sub SetFormHeightAndControls()
        Dim listboxMoreThanAvailable As Boolean = False
        ' Extra pixels added per entry beyond nine.
        Dim UnderHeightPerRow As Integer = 12
        Dim moreListItems As Integer


        Try
            Fase = 0
            ErBnaam = ""


            ' Fewer than 11 entries in both lists gives the base heights; 3 * 49 is 147.
            If listWerkGevers.Count < 11 And listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = 3 * 49
                lst_WerkNemers.Height = 121
                listboxMoreThanAvailable = False
            ElseIf listWerkGevers.Count >= 30 Or listWerkNemers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                lst_WerkNemers.Height = 374
                listboxMoreThanAvailable = True
            Else
                ' Growth follows the longer list. For 15 employers and 12 employees, moreListItems
                ' is 15 - 9 = 6, so the heights become 147 + 72 = 219 and 121 + 72 = 193.
                If listWerkGevers.Count > listWerkNemers.Count Then
                    moreListItems = listWerkGevers.Count - 9
                Else
                    moreListItems = listWerkNemers.Count - 9
                End If
                lst_WerkGevers.Height = 147 + UnderHeightPerRow * moreListItems
                lst_WerkNemers.Height = 121 + UnderHeightPerRow * moreListItems
            End If

            ' Both group boxes sit 20 pixels below the employer list, the taller one. With Top 201
            ' and height 219 that is 440, and the form height becomes 565.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + 125

            If listboxMoreThanAvailable Then
                ' At the capped size the form is re-centred on the working area so it stays fully
                ' visible.
                Me.Location = New Point(CInt(My.Computer.Screen.WorkingArea.Width / 2 - Me.Width / 2), CInt(My.Computer.Screen.WorkingArea.Height / 2 - Me.Height / 2))
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Selecting an employee has no effect; the double-click handler reads the selection itself.
    ''' </summary>
    Private Sub lst_WerkNemers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_WerkNemers.SelectedIndexChanged

    End Sub

    Private Sub frm_DeleteWerkgever_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Shown after the form appears. Cancel ends the tool before anything can be deleted.
            If MessageBox.Show("Met dit onderdeel verwijdert u werkgevers en/of werknemers. Alle bijbehorende gegevens zoals slips worden ook verwijderd." + System.Environment.NewLine +
                               "Maak vantevoren een kopie want de gegevens zijn anders definitief verloren.", "LogiSal Verwijderen", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) _
                                       = Windows.Forms.DialogResult.Cancel Then
                ' Makes FormClosing skip saving.
                cancelNaBoodschap = True
                LogiSal.GeneralFunctions.quitingApplication = True
                QuitApplication()
                Exit Sub
            End If


        Catch ex As Exception
            ErModule = "Instellingen - frm_DeleteWerkgever - Shown"
            ErPres()
        End Try
    End Sub
End Class
