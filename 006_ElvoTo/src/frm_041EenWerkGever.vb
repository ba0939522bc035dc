Imports LogiSal.GeneralFunctions

''' <summary>
''' Shows the employees of one chosen administration for selection, records the choice on the shared
''' administration list, and sends the user to the next wizard form. The list must arrive through
''' SetData before Load runs. Load finds the administration to use, picks single or multiple
''' selection and preselects the list. Volgende maps the selected item texts back to employee
''' objects, reads each employee's record and flags dismissal and a missing birth date, then sets
''' importSettings flags and opens frm_05ImportOptions, frm_042ControleWerkNemers or frm_06Confirm
''' with the same list. Every handler sets Fase and ErBnaam, and on an exception sets ErModule and
''' calls ErPres instead of rethrowing.
''' </summary>
Public Class frm_041EenWerkGever
    ''' <summary>
    ''' Position in listAdministraties of the administration this form works on, set in Load. If no
    ''' entry has userSelected it stays 0, so the first administration is used.
    ''' </summary>
    Private indexAdministratie As Integer
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Must be set before the form loads, because Load indexes into this list. The list is held by
    ''' reference, so userSelected and the other flags set here are what the previous and next forms
    ''' see.
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_041EenWerkGever_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 877
            ErBnaam = ""

            ' With KeyPreview on, the form sees keys before its controls, so Enter becomes a Tab
            ' press and moves focus to the next control instead of reaching a button.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                Exit Sub
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 open the help page in the default browser.
                System.Diagnostics.Process.Start("http://www.selnodor.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If

            Exit Sub

        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - frm_041EenWerkGever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_041EenWerkGever_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 878
            ErBnaam = ""

            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."

            ' The first administration with userSelected wins, and later ones are ignored.
            For i As Integer = 0 To listAdministraties.Count - 1
                If listAdministraties(i).userSelected Then
                    indexAdministratie = i
                    Exit For
                End If
            Next

            Dim lblString As String

            ' Three modes: a new administration gets multiple selection; one with an empty
            ' nieuwNummer gets single selection and importEenWerknemerBij; any other gets multiple
            ' selection with the toggle button enabled.
            If listAdministraties(indexAdministratie).nieuw Then
                lblString = "U kunt de werknemers selecteren." & Environment.NewLine &
                            "Gebruik Ctrl-Klik voor meervoudigde selectie." & Environment.NewLine &
                            "Standaard zijn alle werknemers al geselecteerd." & Environment.NewLine &
                            "Ontslagen werknemers hoeft u niet zelf te deselecteren."

                lst_Werknemers.SelectionMode = SelectionMode.MultiExtended
                cmd_Toggle.Enabled = True
                ' The list is still empty at this point, so this click changes nothing; the
                ' selection comes from the loop after the items are added.
                cmd_Toggle.PerformClick()
                importSettings.importEenWerknemerBij = False
            ElseIf listAdministraties(indexAdministratie).nieuwNummer = "" Then
                lblString = "U kunt 1 werknemer selecteren en deze toevoegen"
                lst_Werknemers.SelectionMode = SelectionMode.One
                cmd_Toggle.Enabled = False
                importSettings.importEenWerknemerBij = True
            Else
                lblString = "U kunt de werknemers selecteren." & Environment.NewLine &
                            "Gebruik Ctrl-Klik voor meervoudigde selectie." & Environment.NewLine &
                            "Als u alle werknemers wenst dan klikt u hieronder op SELECTIE OMDRAAIEN." & Environment.NewLine &
                            "Ontslagen werknemers hoeft u niet zelf te deselecteren."
                lst_Werknemers.SelectionMode = SelectionMode.MultiExtended
                cmd_Toggle.Enabled = True
                importSettings.importEenWerknemerBij = False
            End If

            lbl_FormTitle.Text = lblString

            ' Each item's text starts with the employee nummer, which Volgende and
            ' CheckIfWerkNemerBestaat read back from the first four characters.
            For Each werknemer As objWerknemer In listAdministraties(indexAdministratie).listWerknemers
                lst_Werknemers.Items.Add(werknemer.nummer & " " & werknemer.naam)
            Next

            Fase = 237

            ' Selects every item in all three modes. In SelectionMode.One each call replaces the
            ' previous selection, so only the last employee stays selected.
            For i = 0 To lst_Werknemers.Items.Count - 1
                lst_Werknemers.SetSelected(i, True)
            Next

            Exit Sub

        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - frm_041EenWerkGever_Load"
            ErPres()
        End Try
    End Sub
    Private Sub frm_041EenWerkGever_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            Fase = 879
            ErBnaam = ""

            ' Height and Width are the outer form size, title bar and border included, so the
            ' separator's exact position depends on the window style.
            e.Graphics.DrawLine(Pens.Black, 10, Height - 85, Width - 20, Height - 85)

            Exit Sub

        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - frm_041EenWerkGever_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 880
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 881
            ErBnaam = ""

            ' Hands back the same list, so the previous form sees any flags already set on it.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 882
            ErBnaam = ""

            ' Clears every employee first, so only the items selected now end up flagged, even
            ' after going back and forth.
            For Each werknemer As objWerknemer In listAdministraties(indexAdministratie).listWerknemers
                werknemer.userSelected = False
            Next

            For i = 0 To lst_Werknemers.SelectedItems.Count - 1
                For Each werknemer As objWerknemer In listAdministraties(indexAdministratie).listWerknemers
                    ' Matches on the first four characters of the item text. For example, item
                    ' "0012 Jansen" gives "0012", which must equal nummer exactly, so numbers of
                    ' any other length never match.
                    If werknemer.nummer = lst_Werknemers.SelectedItems(i).ToString.Substring(0, 4) Then
                        werknemer.userSelected = True
                        Fase = 883
                        WgNr = listAdministraties(indexAdministratie).nummer
                        EmpNr = werknemer.nummer
                        ErBnaam = "Wgnr " & WgNr & "  empnr " & EmpNr
                        ' LeesEmpStam runs with Pad pointing at importSettings.bron. Pad is put
                        ' back afterwards, because CheckIfWerkNemerBestaat later builds its file
                        ' path from Pad.
                        Oude = Pad
                        Pad = importSettings.bron
                        LeesEmpStam()
                        Pad = Oude
                        ' Both checks run right after the record is read, once for each matching
                        ' employee.
                        werknemer.ontslagen = CheckIfWerknemerUitDienst()
                        werknemer.geenGeboorteDatum = Not CheckGeboorteDatum()
                    End If
                Next
            Next

            'Setting some options
            If listAdministraties(indexAdministratie).nieuw Or listAdministraties(indexAdministratie).nieuwNummer <> Nothing Then
                ' In VB, comparing a String with Nothing treats Nothing and "" alike, so this
                ' covers a new administration or any non-empty nieuwNummer.
                importSettings.importOntslag = True
                importSettings.importWerkgeverVerwijderd = True
                importSettings.importVpDoen = True
            Else
                importSettings.importOntslag = False
                importSettings.importWerkgeverVerwijderd = False
                importSettings.importVpDoen = False
            End If


            ' Uses the first administration's dotNetVersie, not the one at indexAdministratie. In
            ' this case most import options are switched off and the options form is skipped.
            If importSettings.importJaar = importSettings.huidigJaar And Not listAdministraties(0).dotNetVersie Then
                importSettings.importOntslag = False
                importSettings.importVolDoen = False
                importSettings.importJaarloon = False
                importSettings.importCumulatieven = False
                importSettings.importVakantieGeld = False
                importSettings.importVpDoen = False
                importSettings.importMasterBestanden = False
                importSettings.importLayOut = False
                'if nieuw, go to confirm else to check if werknemer bestaat, then confirm iv not nieuw
                If listAdministraties(indexAdministratie).nieuw Then
                    frm_06Confirm.SetData = listAdministraties
                    frm_06Confirm.Show()
                    Me.Close()
                    Exit Sub
                Else
                    ' An empty nieuwNummer is the single-selection mode, so
                    ' CheckIfWerkNemerBestaat has exactly one SelectedItem to read.
                    If listAdministraties(indexAdministratie).nieuwNummer = "" Then
                        If CheckIfWerkNemerBestaat() Then
                            frm_042ControleWerkNemers.SetData = listAdministraties
                            frm_042ControleWerkNemers.Show()
                            Me.Close()
                        Else
                            frm_06Confirm.SetData = listAdministraties
                            frm_06Confirm.Show()
                            Me.Close()
                        End If
                    Else
                        frm_06Confirm.SetData = listAdministraties
                        frm_06Confirm.Show()
                        Me.Close()
                    End If
                End If

            Else
                ' When the import year differs from the current year, or the administration is a
                ' newer version, new administrations and ones with a new number go to the options
                ' form. Others go to the employee check if the employee file exists, otherwise to
                ' confirmation.
                If importSettings.importJaar <> importSettings.huidigJaar Or listAdministraties(0).dotNetVersie Then
                    If listAdministraties(indexAdministratie).nieuw Then
                        frm_05ImportOptions.SetData = listAdministraties
                        frm_05ImportOptions.Show()
                        Me.Close()
                    ElseIf listAdministraties(indexAdministratie).nieuwNummer = "" Then
                        If CheckIfWerkNemerBestaat() Then
                            frm_042ControleWerkNemers.SetData = listAdministraties
                            frm_042ControleWerkNemers.Show()
                            Me.Close()
                        Else
                            frm_06Confirm.SetData = listAdministraties
                            frm_06Confirm.Show()
                            Me.Close()
                        End If
                    Else
                        frm_05ImportOptions.SetData = listAdministraties
                        frm_05ImportOptions.Show()
                        Me.Close()

                    End If
                End If

            End If

            Exit Sub

        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Toggle_Click(sender As Object, e As EventArgs) Handles cmd_Toggle.Click
        Try
            Dim found As Boolean = False
            Fase = 883
            ErBnaam = ""

            ' Each item's selection is flipped: a selected item is cleared and an unselected one
            ' is selected. For example, with A, B and C and only B selected, A and C end up
            ' selected. SelectedItems is read again for every item, but only item i itself can
            ' match.
            For i = 0 To lst_Werknemers.Items.Count - 1
                For j = 0 To lst_Werknemers.SelectedItems.Count - 1
                    If lst_Werknemers.SelectedItems(j).ToString = lst_Werknemers.Items(i).ToString Then
                        lst_Werknemers.SetSelected(i, False)
                        found = True
                        Exit For
                    End If
                Next j

                If Not found Then
                    lst_Werknemers.SetSelected(i, True)
                End If

                found = False
            Next i

        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - cmd_Toggle_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werknemers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werknemers.SelectedIndexChanged
        Try
            Fase = 884
            ErBnaam = ""

            ' Moves focus to Volgende after every selection change, including each Ctrl-click in
            ' multiple selection.
            cmd_Volgende.Focus()
        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - lst_Werknemers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Function CheckIfWerkNemerBestaat() As Boolean
        Try
            Fase = 885
            ErBnaam = ""

            ' The path is kept in ErBnaam so an error report shows it. For example, Pad
            ' "C:\Data\", administration nummer "105" and item "0012 Jansen" give
            ' "C:\Data\105\105EM0012.dat".
            ErBnaam = Pad & listAdministraties(indexAdministratie).nummer & "\" &
                            listAdministraties(indexAdministratie).nummer & "EM" & lst_Werknemers.SelectedItem.ToString.Substring(0, 4) & ".dat"

            If System.IO.File.Exists(ErBnaam) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - CheckIfWerkNemerBestaat"
            ErPres()
            ' After an error is reported, the employee counts as not existing, so Volgende goes to
            ' confirmation.
            Return False
        End Try
    End Function

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 886
            ErBnaam = ""

            ' localHelp is appended to the fixed helpdesk address to name the page.
            Help.ShowHelp(Me, "http://www.selnodor.example/html/helpdesk/" & localHelp)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_041EenWerkGever - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

End Class
