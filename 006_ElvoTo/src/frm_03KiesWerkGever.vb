Imports SelnoDorCustomControls
Imports SelnoDor.TextBoxenC
Imports LogiSal

''' <summary>
''' Wizard step that lists the administrations handed over through SetData, lets the user select
''' some, and passes the whole list on to the next step with userSelected and nieuw set on each
''' entry.
''' </summary>
Public Class frm_03KiesWerkGever
	''' <summary>
	''' Shared by Load, which fills the list box from it, and cmd_Volgende_Click, which flags
	''' entries in it before handing it to the next form.
	''' </summary>
	Private listAdministraties As List(Of objAdministratie)

    ''' <summary>
    ''' Must be set before the form loads, because Load walks this list; if it is Nothing, the loop
    ''' throws and the error goes to ErPres with an empty list box.
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_03KiesWerkGever_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            GeneralFunctions.Fase = 864
            GeneralFunctions.ErBnaam = ""

            ' Re-checked on every activation, so coming back to this form keeps Next disabled
            ' while nothing is selected.
            If lst_Werkgevers.SelectedItems.Count = 0 Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - frm_03KiesWerkGever_Activated"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_03KiesWerkGever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 865
            GeneralFunctions.ErBnaam = ""

            ' KeyPreview is on, so the form sees keys before the focused control; Enter is turned
            ' into Tab to move focus to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Process.Start("http://www.support.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - frm_03KiesWerkGever_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_03KiesWerkGever_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            GeneralFunctions.Fase = 866
            GeneralFunctions.ErBnaam = ""

            Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "U kunt de administraties (werkgevers) selecteren." & vbNewLine &
                                 "Gebruik Ctrl-Klik voor meervoudigde selectie." & vbNewLine &
                                 "Als u alle werkgevers wenst dan klikt u hieronder op SELECTIE OMDRAAIEN." & vbNewLine &
                                 "Eventueel verkeerd weergegeven leestekens en letters worden tijdens het importeren gecorrigeerd."

            ' Administrations marked geweigerd are left out, so list positions do not match
            ' positions in listAdministraties; later steps match on the number at the start of
            ' each line instead.
            For Each administratie As objAdministratie In listAdministraties
                If administratie.geweigerd = False Then
                    lst_Werkgevers.Items.Add(administratie.nummer & " " & administratie.naam)
                End If
            Next

        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - frm_03KiesWerkGever_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_03KiesWerkGever_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            GeneralFunctions.Fase = 867
            GeneralFunctions.ErBnaam = ""

            ' Height includes the border and title bar, so the separator is drawn 85 pixels above
            ' the window's outer bottom edge, just above the button row.
            e.Graphics.DrawLine(Pens.Black, 10, Height - 85, Width - 20, Height - 85)
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - frm_03KiesWerkGever_Paint"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 868
            GeneralFunctions.ErBnaam = ""

            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            GeneralFunctions.Fase = 869
            GeneralFunctions.ErBnaam = ""

            ' Closes this step and shows the default instance of the previous form,
            ' frm_02WerkGevers.
            Me.Close()
            frm_02WerkGevers.Show()
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - cmd_Vorige_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Change_Click(sender As Object, e As EventArgs) Handles cmd_Change.Click
        Dim GevondenSelektie As Boolean = False

        Try
            GeneralFunctions.Fase = 870
            GeneralFunctions.ErBnaam = ""

            'Draai de selectie om (inverteer)

            For i As Integer = 0 To lst_Werkgevers.Items.Count - 1
                'Als deze index in de selectie opgenomen was, haal deze er dan uit.
                For j As Integer = 0 To lst_Werkgevers.SelectedItems.Count - 1
                    ' Items are matched by their text, so each item that was selected is turned
                    ' off and every other item is turned on; items with equal text count as one.
                    ' Each SetSelected call also raises SelectedIndexChanged, which updates Next.
                    If lst_Werkgevers.SelectedItems(j).ToString = lst_Werkgevers.Items(i).ToString Then
                        lst_Werkgevers.SetSelected(i, False)
                        GevondenSelektie = True
                        Exit For
                    End If
                Next
                'Als deze index niet in de selectie was opgenomen, voeg deze er dan aan toe.
                If GevondenSelektie = False Then lst_Werkgevers.SetSelected(i, True)
                ' Reset for the next item, otherwise one match would stop all later items from
                ' being selected.
                GevondenSelektie = False
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - cmd_Change_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            GeneralFunctions.Fase = 871
            GeneralFunctions.ErBnaam = ""

            'Eerst de controles, alvorens de administraties op te slaan in de tabel van betekenis.
            If lst_Werkgevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer één of meerdere administraties die gecopiëerd moeten worden.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Flags from an earlier pass are cleared first, so only the current selection ends
                ' up marked.
                For Each administratie As objAdministratie In listAdministraties
                    administratie.userSelected = False
                Next

                For Each werkgever As String In lst_Werkgevers.SelectedItems
                    'Mark as selected and whether it is new.
                    For Each administratie As objAdministratie In listAdministraties
                        ' The first three characters of the line are taken as the number; for a
                        ' line "012 Bakkerij" this compares nummer with "012", and the first
                        ' matching administration is flagged.
                        If administratie.nummer = werkgever.Substring(0, 3) Then
                            administratie.userSelected = True
                            ' nieuw is true only when no folder for this number exists yet under
                            ' Pad.
                            administratie.nieuw = ControleerAdministratieNummer(administratie)
                            Exit For
                        End If
                    Next
                Next

                ' One selection goes to a single-employer step: frm_041EenWerkGever for a new
                ' number, frm_04ControleEenWerkGever for an existing one. Both get the full list
                ' and tell the chosen entry apart by its userSelected flag.
                If lst_Werkgevers.SelectedItems.Count = 1 Then
                    ImpAdmGeneral.importSettings.importEenWerkgever = True
                    For Each administratie As objAdministratie In listAdministraties
                        If administratie.nummer = lst_Werkgevers.SelectedItem.ToString.Substring(0, 3) Then
                            If administratie.nieuw Then
                                With frm_041EenWerkGever
                                    .SetData = listAdministraties
                                    .Show()
                                End With
                            Else
                                With frm_04ControleEenWerkGever
                                    .SetData = listAdministraties
                                    .Show()
                                End With
                            End If
                            Me.Close()
                            Exit Sub
                        End If
                    Next
                Else
                    ' Two or more selections always go to frm_04ControleWerkGevers, which gets the
                    ' full list with the flags set above.
                    ImpAdmGeneral.importSettings.importEenWerkgever = False
                    With frm_04ControleWerkGevers
                        .SetData = listAdministraties
                        .Show()
                    End With
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - cmd_Volgende_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the folder Pad plus number exists, True otherwise. An exception also
    ''' returns False, so a failing check treats the administration as existing.
    ''' </summary>
    Private Function ControleerAdministratieNummer(administratie As objAdministratie) As Boolean
        Try
            Dim Directory As String

            GeneralFunctions.Fase = 872
            GeneralFunctions.ErBnaam = ""

            Directory = GeneralFunctions.Pad & administratie.nummer

            If IO.Directory.Exists(Directory) Then Return False
            Return True

        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - ControleerAdministratieNummer"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            GeneralFunctions.Fase = 873
            GeneralFunctions.ErBnaam = ""

            ' SelectedIndex is -1 when the double-click left nothing selected, so Next is only
            ' triggered when there is a selection.
            If lst_Werkgevers.SelectedIndex <> -1 Then
                cmd_Volgende.PerformClick()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - lst_Werkgevers_DoubleClick"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werkgevers.SelectedIndexChanged
        Try
            GeneralFunctions.Fase = 8744
            GeneralFunctions.ErBnaam = ""

            If lst_Werkgevers.SelectedItems.Count = 0 Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
                ' Focus moves to Next after each selection change that leaves at least one item
                ' selected.
                cmd_Volgende.Focus()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - lst_Werkgevers_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            GeneralFunctions.Fase = 875
            GeneralFunctions.ErBnaam = ""

            ' The help page name comes from ImpAdmGeneral.localHelp and is appended to the fixed
            ' base address.
            Help.ShowHelp(Me, "http://www.support.example/html/helpdesk/" & ImpAdmGeneral.localHelp)
        Catch ex As Exception
            GeneralFunctions.ErModule = "ElvoTo - frm_03KiesWerkGever - cmd_Help_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

	Private Sub txtZoek_Enter(sender As Object, e As EventArgs) Handles txtZoek.Enter
		Try

		Catch ex As Exception
			Err.Clear()
		End Try
	End Sub

	Private Sub btn_Zoek_Click(sender As Object, e As EventArgs) Handles btn_Zoek.Click
		Dim LocalPos As Integer
		Dim naam As String


		Dim P As Integer
		Dim gegeven As String
		Dim I As Integer
		Dim item As String

		Try
			' Both the search text and each item are upper-cased, so the match ignores case.
			naam = Me.txtZoek.Text.ToUpper
			' The search starts just after the first selected item, so pressing Zoek again steps
			' to the next match; with nothing selected it starts at index 0. For a selection at
			' index 2 the scan begins at 3.
			LocalPos = lst_Werkgevers.SelectedIndex
			If LocalPos < 0 Then
				LocalPos = 0
			Else
				LocalPos = LocalPos + 1
			End If
			Try
				' Only the item at SelectedIndex is deselected; with extended selection, other
				' selected items stay selected. With no selection the index is -1, and the
				' resulting exception is swallowed here.
				lst_Werkgevers.SetSelected(lst_Werkgevers.SelectedIndex, False)
			Catch
			End Try

			' The scan stops at the last item and does not wrap to the top; when nothing matches,
			' the list ends up with the old current item cleared.
			For I = LocalPos To lst_Werkgevers.Items.Count - 1
				item = CStr(lst_Werkgevers.Items(I))
				' InStr returns a 1-based position, or 0 when the text is absent; an empty search
				' text returns 1, so it selects the next item.
				P = InStr(item.ToUpper, naam)
				If P > 0 Then
					lst_Werkgevers.SetSelected(I, True)
					LogiSal.GeneralFunctions.Fase = 991
					Exit Sub
				Else
					GeneralFunctions.Fase = 3
				End If
			Next I
		Catch ex As Exception
		End Try
	End Sub
End Class
