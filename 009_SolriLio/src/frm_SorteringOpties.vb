Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Lets the user pick one sort order and two inclusion options, then builds a list of employee
''' records, sorts it and opens either the print form or the export form with that list. The radio
''' and check box handlers copy the choices into shared fields (gesorteerdOp,
''' ontslagenWerkNemersMeenemen, HistorischInDienstMeenemen) as soon as they change, so those fields
''' follow the form before Print or Export is pressed. Print and Export both run CheckIfOneChecked
''' and then GetGegevens. GetGegevens walks the employee index, calls LeesEmpStam and reads that
''' employee's values from Emp, leaves out dismissed staff when asked, copies the fields into an
''' objWerkNemerForPrint, attaches the pay codes from a per-employee file and finally calls
''' SorteerGegevens. When the next screen opens, this form is hidden rather than closed. Every
''' handler resets Fase and ErBnaam on entry, and on an exception stores its own location in
''' ErModule before calling ErPres.
''' </summary>
Public Class frm_SorteringOpties

    ''' <summary>
    ''' Runs for both Terug (Me.Close) and Einde. Unless quitingApplication is set, it shows the
    ''' open frm_KiesWerkgever form again, so going back returns the user to that screen.
    ''' </summary>
    Private Sub frm_SorteringOpties_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            If quitingApplication = False Then
                ' OpenForms is looked up by form name. If no form of that name is open, the lookup
                ' yields Nothing, and setting Visible throws; the Catch below handles that
                ' exception.
                With Application.OpenForms("frm_KiesWerkgever")
                    .Visible = True
                End With
            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Sorteringsopties- frm_SorteringOpties_FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is True in the designer, so this handler sees keys before the focused control
    ''' does.
    ''' </summary>
    Private Sub frm_SorteringOpties_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Turns Enter into Tab, which moves focus to the next control in tab order;
                ' Handled stops the Enter from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf (e.KeyCode = Keys.F1) Or (e.KeyCode = Keys.F2) Then
                ' F1 and F2 both open the same help page through Help.ShowHelp, with this form as
                ' the parent.
                Dim myHelp As String = "https://www.selnodor.nl/html/helpdesk/lijst_werknemers_diverse_sorteringen__verjaardag_lijst_.htm"
                Help.ShowHelp(Me, myHelp)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Sorteringsopties- FrmKeyDown"
            ErPres()
        End Try

    End Sub
    Private Sub frm_SorteringOpties_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' The window title is the shared applicationTitle followed by a fixed suffix, so it
            ' changes with that global value.
            Me.Text = applicationTitle & " Sorteer opties."
            lbl_FormTitle.Text = "U kunt hier de gewenste soorteringswijze aangeven."
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - frm_SorteringOpties_Load"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Ends the whole application through QuitApplication instead of going back to the
            ' previous screen.
            QuitApplication()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Closing raises FormClosing, and that handler makes the employer selection form
            ' visible again.
            Me.Close()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when any sort option is checked. rdb_Nummer starts checked in the designer, and
    ''' the radios share one group box, so this is normally True; it guards the case where none is
    ''' selected.
    ''' </summary>
    Private Function CheckIfOneChecked() As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            If rdb_Nummer.Checked = False And rdb_Naam.Checked = False And rdb_GeboorteMaand.Checked = False And rdb_GeboorteJaar.Checked = False And
                rdb_InDienstMaand.Checked = False And rdb_InDienstJaar.Checked = False And rdb_AfdelingNummer.Checked = False And rdb_AfdelingNaam.Checked = False And
                rdb_AfdelingGeboorteJaar.Checked = False And rdb_AfdelingDatumInDienst.Checked = False And rdb_Bsn.Checked = False And rdb_DatumOntslag.Checked = False And
                rdb_DatumEindContract.Checked = False Then
                Return False
            Else : Return True
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - CheckIfOneChecked"
            ' On an exception the answer is False, so Print and Export then show the "select a
            ' sort order" message and stop.
            ErPres() : Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the list and hands it to a new frm_Print through its PrintGegevens property.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        Dim werknemerList As New List(Of objWerkNemerForPrint)
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' The wait cursor was already set, so each early exit must restore Cursors.Default
            ' itself.
            If CheckIfOneChecked() = False Then
                MessageBox.Show("Selecteer de wijze waarop gesorteerd moet worden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' GetGegevens fills the list that was passed in and sorts it, and it can replace that
            ' list with a new one. That is why werknemerList is read only after this call returns.
            GetGegevens(werknemerList)
            Dim frmPrint As New frm_Print
            frmPrint.PrintGegevens = werknemerList
            ' Hides this form instead of closing it. Because of that, FormClosing does not run
            ' here and frm_KiesWerkgever stays hidden while the print form is open.
            Me.Visible = False
            frmPrint.Show()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sorts on the checked option. OrderBy(...).ToList() builds a new list, so the parameter must
    ''' be ByRef; without ByRef the caller would keep the unsorted list. OrderBy is a stable sort,
    ''' so ties keep the order in which GetGegevens read the employees. If no option is checked, the
    ''' list is left as it is.
    ''' </summary>
    Private Sub SorteerGegevens(ByRef werknemerList As List(Of objWerkNemerForPrint))
        Try
            Fase = 0 : ErBnaam = ""
            If rdb_Nummer.Checked = True Then
                ' Orders on the nummer values, which are the first four characters of each index
                ' entry.
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.nummer).ToList()
                Exit Sub
            ElseIf rdb_Naam.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.volledigeNaam).ToList()
                Exit Sub
            ElseIf rdb_GeboorteMaand.Checked = True Then
                ' Orders by birth month, then by day within the month, and ignores the year; this
                ' groups people by birthday through the calendar.
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.geboorteMaand).ThenBy(Function(GetItem) GetItem.geboorteDag).ToList()
                Exit Sub
            ElseIf rdb_GeboorteJaar.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.geboorteJaar).ThenBy(Function(GetItem) GetItem.geboorteMaand).ToList()
                Exit Sub
            ElseIf rdb_InDienstMaand.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.inDienstMaand).ToList()
                Exit Sub
            ElseIf rdb_InDienstJaar.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.inDienstJaar).ToList()
                Exit Sub
            ElseIf rdb_AfdelingNummer.Checked = True Then
                ' Example, with (afdeling, nummer) pairs: (B, 0002), (A, 0005), (A, 0001) become
                ' (A, 0001), (A, 0005), (B, 0002). Department is the main key and number breaks
                ' ties inside a department.
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.afdeling).ThenBy(Function(GetItem) GetItem.nummer).ToList()
                Exit Sub
            ElseIf rdb_AfdelingNaam.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.afdeling).ThenBy(Function(GetItem) GetItem.volledigeNaam).ToList()
                Exit Sub
            ElseIf rdb_AfdelingGeboorteJaar.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.afdeling).ThenBy(Function(GetItem) GetItem.geboorteJaar).ToList()
                Exit Sub
            ElseIf rdb_AfdelingDatumInDienst.Checked = True Then
                ' The tie-breaker here is the parsed start date (inDienstAsDate), not the raw date
                ' string.
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.afdeling).ThenBy(Function(GetItem) GetItem.inDienstAsDate).ToList()
                Exit Sub
            ElseIf rdb_Bsn.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.bsn).ToList()
                Exit Sub
            ElseIf rdb_DatumOntslag.Checked = True Then
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.uitDienstAsDate).ToList()
                Exit Sub
            ElseIf rdb_DatumEindContract.Checked = True Then
                ' RemoveAll changes the list in place, so the removal reaches the caller even
                ' before the reassignment below. Every entry whose end-of-contract date equals
                ' DateTime.MinValue is dropped. GetGegevens assigns this date only when
                ' ConvertToDate succeeds, so with this option only employees with a parsed end
                ' date remain.
                werknemerList.RemoveAll(Function(GetItem) GetItem.eindeContractAsDate = DateTime.MinValue)
                werknemerList = werknemerList.OrderBy(Function(GetItem) GetItem.eindeContractAsDate).ToList()
                Exit Sub
            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - SorteerGegevens"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_IndienstJaar_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_InDienstJaar.Checked = Not rdb_InDienstJaar.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_IndienstJaar_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_IndienstMaand_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_InDienstMaand.Checked = Not rdb_InDienstMaand.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_IndienstMaand_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_AfdelingNummer_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_AfdelingNummer.Checked = Not rdb_AfdelingNummer.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingNummer_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_AfdelingNaam_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_AfdelingNaam.Checked = Not rdb_AfdelingNaam.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingNaam_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_AfdelingGeboortejaar_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_AfdelingGeboorteJaar.Checked = Not rdb_AfdelingGeboorteJaar.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingGeboortejaar_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_AfdelingDatumInDienst_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_AfdelingDatumInDienst.Checked = Not rdb_AfdelingDatumInDienst.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingDatumInDienst_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_Bsn_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_Bsn.Checked = Not rdb_Bsn.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_Bsn_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_DatumOntslag_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_DatumOntslag.Checked = Not rdb_DatumOntslag.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_DatumOntslag_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_DatumEindeContract_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            rdb_DatumEindContract.Checked = Not rdb_DatumEindContract.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_DatumEindeContract_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_OntslagenWerknemers_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            chk_OntslagenWerknemers.Checked = Not chk_OntslagenWerknemers.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_OntslagenWerknemers_Click"
            ErPres()
        End Try
    End Sub
    Private Sub lbl_Historisch_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            chk_Historisch.Checked = Not chk_Historisch.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_Historisch_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The designer sets Checked = True after this handler is wired, so the event also fires during
    ''' construction and ontslagenWerkNemersMeenemen starts out True. GetGegevens reads this flag
    ''' for each employee.
    ''' </summary>
    Private Sub chk_OntslagenWerknemers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_OntslagenWerknemers.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            ontslagenWerkNemersMeenemen = chk_OntslagenWerknemers.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - chk_OntslagenWerknemers_CheckedChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' chk_Historisch starts unchecked, which raises no event, so HistorischInDienstMeenemen is
    ''' written only once the user toggles the box.
    ''' </summary>
    Private Sub chk_Historisch_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Historisch.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            HistorischInDienstMeenemen = chk_Historisch.Checked
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - chk_Historisch_CheckedChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on the radio that is being unchecked as well as on the one being
    ''' checked. Only the checked radio writes, so gesorteerdOp always holds the caption of the
    ''' current choice. The same pattern repeats for every sort radio below.
    ''' </summary>
    Private Sub rdb_Nummer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Nummer.CheckedChanged
        Try
            If rdb_Nummer.Checked = True Then gesorteerdOp = rdb_Nummer.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_Nummer_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_Naam_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Naam.CheckedChanged
        Try
            If rdb_Naam.Checked = True Then gesorteerdOp = rdb_Naam.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_Naam_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_GeboorteMaand_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_GeboorteMaand.CheckedChanged
        Try
            If rdb_GeboorteMaand.Checked = True Then gesorteerdOp = rdb_GeboorteMaand.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_GeboorteMaand_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_GeboorteJaar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_GeboorteJaar.CheckedChanged
        Try
            If rdb_GeboorteJaar.Checked = True Then gesorteerdOp = rdb_GeboorteJaar.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_GeboorteJaar_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_InDienstMaand_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_InDienstMaand.CheckedChanged
        Try
            If rdb_InDienstMaand.Checked = True Then gesorteerdOp = rdb_InDienstMaand.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_InDienstMaand_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_InDienstJaar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_InDienstJaar.CheckedChanged
        Try
            If rdb_InDienstJaar.Checked = True Then gesorteerdOp = rdb_InDienstJaar.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_InDienstJaar_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_AfdelingNummer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_AfdelingNummer.CheckedChanged
        Try
            If rdb_AfdelingNummer.Checked = True Then gesorteerdOp = rdb_AfdelingNummer.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_AfdelingNaam_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_AfdelingNaam.CheckedChanged
        Try
            If rdb_AfdelingNaam.Checked = True Then gesorteerdOp = rdb_AfdelingNaam.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingNaam_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_AfdelingGeboorteJaar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_AfdelingGeboorteJaar.CheckedChanged
        Try
            If rdb_AfdelingGeboorteJaar.Checked = True Then gesorteerdOp = rdb_AfdelingGeboorteJaar.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingGeboorteJaar_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_AfdelingDatumInDienst_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_AfdelingDatumInDienst.CheckedChanged
        Try
            If rdb_AfdelingDatumInDienst.Checked = True Then gesorteerdOp = rdb_AfdelingDatumInDienst.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingDatumInDienst_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_Bsn_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Bsn.CheckedChanged
        Try
            If rdb_Bsn.Checked = True Then gesorteerdOp = rdb_Bsn.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_Bsn_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_DatumOntslag_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_DatumOntslag.CheckedChanged
        Try
            If rdb_DatumOntslag.Checked = True Then gesorteerdOp = rdb_DatumOntslag.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_DatumOntslag_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub rdb_DatumeEindContract_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_DatumEindContract.CheckedChanged
        Try
            If rdb_DatumEindContract.Checked = True Then gesorteerdOp = rdb_DatumEindContract.Text
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_DatumeEindContract_CheckedChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Maps the single-character code in Emp(90) of the currently loaded employee to a pay-period
    ''' label: "0" Maand, "1" Week, "2" 4weken, "3" Kwartaal, "4" Dag. Any other value, or an
    ''' exception, gives "Fout". It must be called after LeesEmpStam, because it reads Emp directly.
    ''' </summary>
    Private Function GetTijdVak() As String
        Try
            Fase = 0 : ErBnaam = ""
            If Emp(90) = "0" Then
                Return "Maand"
            ElseIf Emp(90) = "1" Then
                Return "Week"
            ElseIf Emp(90) = "2" Then
                Return "4weken"
            ElseIf Emp(90) = "3" Then
                Return "Kwartaal"
            ElseIf Emp(90) = "4" Then
                Return "Dag"
            Else
                Return "Fout"
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - GetTijdVak"
            ErPres()
            Return "Fout"
        End Try
    End Function
    ''' <summary>
    ''' Attaches pay codes from a per-employee text file. ErBnaam holds the file path during the
    ''' read, so that path is the value in place if reading fails. A missing file means the employee
    ''' gets no pay codes.
    ''' </summary>
    Private Sub AddLoonCodes(ByRef werkNemer As objWerkNemerForPrint)
        Try
            Fase = 0
            ' Example: with WgNr "12" and employee number "0007", the path is Pad &
            ' "12\12LK0007.dat".
            ErBnaam = Pad & WgNr & "\" & WgNr & "LK" & werkNemer.nummer & ".dat"
            If Not System.IO.File.Exists(ErBnaam) Then Exit Sub
            Using objReader As New System.IO.StreamReader(ErBnaam)
                Do While Not objReader.EndOfStream
                    ' The file is read as pairs of lines, a code line and then an amount line,
                    ' with double quotes removed from both. If the file has an odd number of
                    ' lines, the last ReadLine returns Nothing and Replace throws; the Catch
                    ' handles that, and the codes read before it are kept.
                    Dim LS_code As String = objReader.ReadLine.Replace(Chr(34), "")
                    Dim sBedrag As String = objReader.ReadLine.Replace(Chr(34), "")
                    ' A pair with an empty code is skipped, and its amount line is consumed with
                    ' it, so the pairing stays aligned.
                    If LS_code.Length > 0 Then
                        Dim objLoonCode As New objWerkNemerForPrintLoonCode
                        objLoonCode.code = LS_code
                        objLoonCode.bedrag = sBedrag
                        werkNemer.loonCodesList.Add(objLoonCode)
                    End If
                Loop
            End Using
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - AddLoonCodes"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills werknemerList with one record per included employee, in index order, and then sorts
    ''' it. Print and Export each pass in a new, empty list, so records never pile up across calls.
    ''' </summary>
    Public Sub GetGegevens(ByRef werknemerList As List(Of objWerkNemerForPrint))
        Try
            Fase = 0 : ErBnaam = ""
            Dim bBur As String = "", iEnd As Integer, bMeenemen As Boolean, dUitDienst As Date, dContractEindDatum As Date
            ' LeesEmpDex fills EmpDex and EmpLaatste; the loop runs from 1 to EmpLaatste, so an
            ' index with no entries produces an empty list.
            LeesEmpDex()
            For iEnd = 1 To EmpLaatste
                ' The first four characters of each index entry are the employee number. That
                ' number is put in EmpNr for LeesEmpStam, in ErBnaam for the error context, and in
                ' lblEmpNr on screen.
                EmpNr = EmpDex(iEnd).Substring(0, 4) : ErBnaam = EmpNr : lblEmpNr.Text = EmpNr
                LeesEmpStam()
                bMeenemen = True
                ' An employee is left out only when all three hold: the dismissed-staff box is
                ' unchecked, the departure date is before today, and Emp(18) is "1". Example: with
                ' the box unchecked and a departure date last month but Emp(18) = "0", the
                ' employee is still included.
                If ontslagenWerkNemersMeenemen = False And DatumUitDienstAlGeweest(Emp(19)) = True Then
                    If Emp(18) = "1" Then bMeenemen = False Else bMeenemen = True
                End If
                If bMeenemen = True Then
                    Dim werkNemer As New objWerkNemerForPrint
                    werkNemer.nummer = EmpNr
                    werkNemer.AddVolledigeNaam(Emp(1), Emp(2), Emp(30))
                    If Emp(39).Length >= 35 Then
                        werkNemer.geboorteNaam = Emp(39).Substring(0, 25).Trim & " " & Emp(39).Substring(25, 10).Trim
                    Else : werkNemer.geboorteNaam = ""
                    End If
                    werkNemer.manVrouw = If(Emp(11).Length >= 2, Emp(11).Substring(1, 1), "")
                    werkNemer.AddGeboorteDatum(Emp(10))
                    werkNemer.AddDatumInDienst(Emp(14))
                    ' A departure date stored as all zeros in either separator style becomes an
                    ' empty string; the end-of-contract date on the next line is handled the same
                    ' way.
                    werkNemer.uitDienst = If(Emp(19) = "00-00-0000" Or Emp(19) = "00/00/0000", "", Emp(19))
                    werkNemer.bsn = Emp(9) : werkNemer.eindeContract = If(Emp(15) = "00-00-0000" Or Emp(15) = "00/00/0000", "", Emp(15))
                    werkNemer.afdeling = Emp(17).Trim : werkNemer.straat = Emp(3).Trim : werkNemer.huisNummer = Emp(4).Trim : werkNemer.postCode = Emp(5).Trim
                    werkNemer.plaats = Emp(6).Trim : werkNemer.nationaliteit = Emp(7).Trim : werkNemer.telefoonNummer = Emp(8).Trim
                    ' The first character of Emp(11) gives the marital status ("1" Ongehuwd, "2"
                    ' Gehuwd), and its second character gave manVrouw above.
                    bBur = ""
                    If Emp(11).Substring(0, 1) = "1" Then bBur = "Ongehuwd"
                    If Emp(11).Substring(0, 1) = "2" Then bBur = "Gehuwd"
                    werkNemer.burgerlijkeStaat = bBur
                    werkNemer.beroep = Emp(13).Trim
                    werkNemer.inDienst = Emp(14)
                    werkNemer.inDienstHistorisch = Emp(44)
                    ' The parsed Date fields are set only when ConvertToDate succeeds; otherwise
                    ' they keep their initial value. SorteerGegevens sorts on these values and
                    ' filters on eindeContractAsDate.
                    If ConvertToDate(Emp(15), dContractEindDatum, "00/00/0000", False, "") Then werkNemer.eindeContractAsDate = dContractEindDatum
                    werkNemer.bankRekeningNr = Emp(16).Trim
                    werkNemer.ontslagJaNee = ConvertToJaNee(Emp(18))
                    If ConvertToDate(Emp(19), dUitDienst, "00/00/0000", False, "") Then werkNemer.uitDienstAsDate = dUitDienst
                    werkNemer.email = Emp(26)
                    werkNemer.identiteitsBewijs = Emp(28)
                    werkNemer.dienstVerband = Emp(40)
                    ' These two values come from sociaalInformatie, not from Emp, and both default
                    ' to the second answer when the stored value is not 1.
                    werkNemer.dgaJaNee = If(sociaalInformatie.invloedVerzekeringsPlicht = 1, "J", "N")
                    werkNemer.arbeidsContractDuur = If(sociaalInformatie.contractDuur = 1, "Bepaald", "Onbepaald")
                    werkNemer.loonHeffingsCode1 = Emp(60)
                    werkNemer.LoonHeffingsCode1Datum = Emp(61)
                    werkNemer.loonHeffingsCode2 = Emp(62)
                    werkNemer.LoonHeffingsCode2Datum = Emp(63)
                    werkNemer.loonHeffingsCode3 = Emp(64)
                    werkNemer.LoonHeffingsCode3Datum = Emp(65)
                    werkNemer.loonTabel = If(Emp(68) = "0", "Wit", "Groen")
                    werkNemer.loonTijdvak = GetTijdVak()
                    werkNemer.inkomensCode = Emp(70)
                    werkNemer.bijzondereCategorie = Emp(71)
                    werkNemer.artiestBinnenlandJaNee = Emp(72)
                    werkNemer.artiestKostenAftrek = Emp(73)
                    werkNemer.aannemerJaNee = Emp(75)
                    werkNemer.artiestBuitenlandJaNee = Emp(76)
                    werkNemer.beroepsSporterBinnenlandJaNee = Emp(78)
                    werkNemer.beroepsSporterBuitenlandJaNee = Emp(79)
                    werkNemer.beroepsSporterKostenAftrek = Emp(88)
                    werkNemer.verminderingOnderwijs = Emp(82)
                    ' Formatted with two decimals through GeneralFunctions.FormatNumber;
                    ' loonLHVorigJaar further down uses the same call.
                    werkNemer.schaalSalaris = GeneralFunctions.FormatNumber(Emp(91), 2, False, False, False, 0)
                    werkNemer.vastOvereengekomenLoon = Emp(57)
                    ' Decimal commas become points, so "4,5" days is stored as "4.5".
                    werkNemer.dagenPerWeek = Emp(92).Replace(",", ".")
                    werkNemer.urenPerWeek = Emp(93).Replace(",", ".")
                    ' AddCharToString is called with a space and a length of 6 before the fifth
                    ' character (index 4) is taken, so that index can be read even when Emp(58) is
                    ' stored shorter.
                    werkNemer.verzekerdVoorZW = AddCharToString(Emp(58), " ", 6, GeneralFunctions.StartPosition.Begin, 0).Substring(4, 1)
                    werkNemer.brutoUurloonAfwijkend = Emp(97)
                    werkNemer.nettoUurloonAfwijkend = Emp(98)
                    werkNemer.vrijVeldSalarisSpecOmschrijving = Emp(22)
                    werkNemer.vrijVeldSalarisSpecWaarde = Emp(23)
                    werkNemer.loonLHVorigJaar = GeneralFunctions.FormatNumber(Emp(108), 2, False, False, False, 0)
                    werkNemer.codeBeroepZorg = Emp(48)
                    ' Pay codes are added before the record goes into the list; AddLoonCodes takes
                    ' the record ByRef but fills its loonCodesList in place.
                    AddLoonCodes(werkNemer)
                    werknemerList.Add(werkNemer)
                End If
            Next
            ' Sorting happens once, after every employee has been read. Because the list is ByRef,
            ' the sorted list replaces the caller's reference.
            SorteerGegevens(werknemerList)
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - GetGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Print, but the list goes to a new frm_Export through ExportGegevens.
    ''' </summary>
    Private Sub cmd_Export_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Export.Click
        Dim werknemerList As New List(Of objWerkNemerForPrint)
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor
            If CheckIfOneChecked() = False Then
                MessageBox.Show("Selecteer de wijze waarop gesorteerd moet worden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = Cursors.Default
                Exit Sub
            End If
            GetGegevens(werknemerList)
            Dim frmExport As New frm_Export
            frmExport.ExportGegevens = werknemerList
            ' Hidden rather than closed, as with Print, so the employer form is not shown again
            ' here.
            Me.Visible = False
            frmExport.Show()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only for a departure date strictly before today; today or a future date counts
    ''' as not yet gone. An empty string, an all-zero date or a value that does not parse gives
    ''' False.
    ''' </summary>
    Private Function DatumUitDienstAlGeweest(datumUitDienst As String) As Boolean
        Dim dDatumUitDienst As DateTime
        Try
            If datumUitDienst.Length = 0 Then Return False
            If datumUitDienst = "00-00-0000" Or datumUitDienst = "00/00/0000" Then Return False
            ' The date that is parsed comes from Emp(19) of the currently loaded employee; the
            ' parameter is used only for the empty and all-zero checks above.
            If ConvertToDate(Emp(19), dDatumUitDienst, "00/00/0000", False, "") Then
                ' Example: with today 10 March, a departure on 9 March gives True, while one on 10
                ' March gives False.
                If dDatumUitDienst < Date.Today Then Return True Else Return False
            Else : Return False
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - DatumUitDienstAlGeweest"
            ErPres() : Return False
        End Try
    End Function
End Class
