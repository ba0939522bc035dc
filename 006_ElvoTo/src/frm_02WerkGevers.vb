Imports System.IO

Imports LogiSal
Imports ElvoTo.ImpAdmGeneral
Imports LogiSal.GeneralFunctions

Public Class frm_02WerkGevers

    ''' <summary>
    ''' Filled only by LoadActions, one entry per folder holding an employer file, and handed whole
    ''' to the selection form. Rejected entries stay in it with geweigerd set.
    ''' </summary>
    Private listAdministraties As New List(Of objAdministratie)

    Private Sub frm_02WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Deze sub verwerkt de toesturing van het formulier met key speciale toetsen
        Try

            Fase = 845
            ErBnaam = ""

            ' KeyPreview is on, so the form sees Enter before the focused control does. It turns
            ' Enter into Tab, moving focus to the next control instead of pressing a button.
            If (e.KeyCode = Keys.Enter) Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Exit Sub
            End If
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' Help function key
                Process.Start("http://www.salarishulp.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If
            
        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - frm_02WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_02WerkGevers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Fase = 846
            ErBnaam = ""
            Cursor = Cursors.WaitCursor

            Fase = 10

            ' The year shown here is the same importSettings.importJaar that CheckJaarInSlipFile
            ' compares slip years against.
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Klik op START om te beginnen met het indexeren."
            Refresh()

            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - frm_02WerkGevers_Load"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub LoadActions()


        Try
            'Dit is nodig voor de Async kans
            If Me.InvokeRequired Then
                ' Re-enters itself on the UI thread when called from another thread, because the
                ' list boxes may only be changed there. From btnStart_Click it is already on the
                ' UI thread and runs straight through.
                Invoke(New MethodInvoker(AddressOf LoadActions))
                Exit Sub
            End If

            Fase = 20
            ' ErBnaam holds the source folder while the subfolders are listed, so that value is
            ' still in it if the listing throws.
            ErBnaam = importSettings.bron

            Dim listFolders As String() = GetSubFolders(ErBnaam, True, False)

            ' The loop starts at 1, so the entry at index 0 of listFolders is never examined.
            For index = 1 To listFolders.Length - 1
                ' A folder counts as an administration only if it holds at least one file ending
                ' in wg.dat. Otherwise it goes to the rejected list with code 1 and its full path.
                Dim bestanden = Directory.GetFiles(listFolders(index), "*wg.dat")
                If bestanden.Length > 0 Then
                    Dim nieuweAdministratie As New objAdministratie
                    ' The number is the last path segment. For example, "C:\Bron\0123" gives
                    ' "0123", which also prefixes the index and slip file names below.
                    nieuweAdministratie.nummer = listFolders(index).Substring(listFolders(index).LastIndexOfAny({"\"c, "/"c}) + 1)
                    nieuweAdministratie.directory = listFolders(index)
                    ' The order of the following calls matters: CheckSlipFiles walks
                    ' listWerknemers, which only LeesWgDexForImport fills.
                    WgNr = nieuweAdministratie.nummer
                    ' Controleer dat er een WStam is ingevuld.
                    LeesWgStamForImport(nieuweAdministratie)
                    nieuweAdministratie.naam = GetWerkgeverNaam(nieuweAdministratie)
                    ' Vul wg.dex in 
                    LeesWgDexForImport(nieuweAdministratie)

                    ' Controleer dat alle slips met het juiste jaar zitten 
                    CheckSlipFiles(nieuweAdministratie)
                    ' Added whether or not it was rejected; the second pass below sorts entries
                    ' into the two list boxes by geweigerd.
                    listAdministraties.Add(nieuweAdministratie)
                Else
                    lst_Geweigerd.Items.Add("1 - " & listFolders(index))
                End If
            Next


            ' tweede pass
            For Each advAdmin In listAdministraties
                If advAdmin.geweigerd Then
                    ' foutMelding already carries the reason code, "1 - number" or "2 - slip
                    ' path".
                    lst_Geweigerd.Items.Add(advAdmin.foutMelding)
                Else
                    lst_Werkgevers.Items.Add(advAdmin.nummer & " " & advAdmin.directory)
                End If
            Next

            'Hoewel dit in de meeste gevallen niet zal voorkomen kan het nodig zijn voor analyse
            If lst_Geweigerd.Items.Count = 0 Then
                ' Keeps the rejected list from looking empty by mistake when every folder was
                ' accepted.
                lst_Geweigerd.Items.Add("Geen geweigerde administraties")
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - LoadActions"
            ErPres()
        End Try

    End Sub

    Private Sub frm_02WerkGevers_MaximumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximumSizeChanged

    End Sub

    Private Sub frm_02WerkGevers_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try

            Fase = 847
            ErBnaam = ""

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - frm_02WerkGevers_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click

        Try

            Fase = 848
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Vorige.Click
        Try

            Fase = 859
            ErBnaam = ""

            Me.Close()
            ' Returns to the start form. This form closes first, so its scan results are not kept.
            frm_01Start.Show()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Function CheckJaarInSlipFile(ByVal slipBestand As String) As Boolean
        Try
            Fase = 860
            ErBnaam = slipBestand
            ' A missing slip file does not reject the administration; only a readable year that
            ' does not match can.
            If Not File.Exists(ErBnaam) Then Return True

            Dim fileInfo As New FileInfo(ErBnaam)
            Dim lengthFile As Long = fileInfo.Length

            ' An empty file is accepted too, since there is no first line to read.
            If lengthFile = 0 Then Return True

            Using sr As StreamReader = New StreamReader(ErBnaam)
                Dim iJaar As Integer
                Dim lijnData As String()
                ' Only the first line is read. Quotes are stripped and commas become semicolons,
                ' so both separators split alike. For example, "0001","x","31-12-2023" becomes
                ' 0001;x;31-12-2023, and the last four characters of the third field give 2023.
                Dim regelTst As String = sr.ReadLine().Replace(Chr(34), "")
                regelTst = regelTst.Replace(",", ";")
                lijnData = regelTst.Split(";"c)
                Try
                    ' Fewer than three fields, or a third field shorter than four characters,
                    ' throws here and is treated as acceptable.
                    iJaar = ConvertToInt32(lijnData(2).Substring(lijnData(2).Length - 4))
                Catch ex As Exception
                    Return True
                End Try
                ' The slip is rejected only when its year differs from both the import year and
                ' the bookkeeping year.
                If iJaar <> importSettings.importJaar And iJaar <> ConvertToInt32(instellingen.boekJaar) Then

                    Return False
                End If

            End Using
            Return True

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - CheckJaarInSlipFile"
            ErPres()
            ' Any other read error counts as a wrong year, so the caller marks the administration
            ' with code 2.
            Return False
        End Try
    End Function

    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try

            Fase = 861
            ErBnaam = ""

            ' The full list goes to the next form, rejected entries included, before this form
            ' closes.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Help.Click
        Try

            Fase = 862
            ErBnaam = ""
            Help.ShowHelp(Me, "http://www.salarishulp.example/html/helpdesk/" & localHelp)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    Private Sub LeesWgDexForImport(ByRef administratie As objAdministratie)
        Try
            Fase = 863
            ErBnaam = ""

            ' Employee index path, for example "C:\Bron\0123\0123emdex.dat". Without it the
            ' administration is rejected with code 1 and gets no employees, so CheckSlipFiles
            ' finds nothing to check.
            ErBnaam = administratie.directory & "\" & administratie.nummer & "emdex.dat"

            If Not File.Exists(ErBnaam) Then
                administratie.geweigerd = True
                administratie.foutMelding = "1 - " & administratie.nummer
                Exit Sub
            End If

            Fase = 1004
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Dim lezenregel As String
                While sr.EndOfStream = False
                    lezenregel = sr.ReadLine().Replace(Chr(34), "")
                    ' An empty line is skipped, as LeesEmpDex does.
                    If lezenregel.Trim = "" Then Continue While
                    ' ErBnaam now holds the line being parsed rather than the file name.
                    ErBnaam = lezenregel
                    Dim nieuweWg As New objWerknemer
                    ' Each line is a four-character employee number, then a space and the name. Any
                    ' other line that cannot be cut this way throws into the Catch below, which
                    ' rejects the administration with code 1.
                    nieuweWg.nummer = lezenregel.Substring(0, 4)
                    If Len(lezenregel) > 4 Then nieuweWg.naam = lezenregel.Substring(lezenregel.IndexOf(" ")).Trim()
                    administratie.listWerknemers.Add(nieuweWg)
                End While
            End Using

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - LeesWgDexForImport"
            ErPres()
            administratie.geweigerd = True
            administratie.foutMelding = "1 - " & administratie.nummer
        End Try
    End Sub

    Private Sub CheckSlipFiles(ByRef administratie As objAdministratie)
        Try
            Fase = 864
            ErBnaam = ""

            Dim slipFile As String

            For Each werknemer In administratie.listWerknemers
                ' One slip file per employee, for example "C:\Bron\0123\0123sl0042.dat" for
                ' employee 0042.
                slipFile = administratie.directory & "\" & administratie.nummer & "SL" & werknemer.nummer & ".dat"

                If Not CheckJaarInSlipFile(slipFile) Then
                    administratie.geweigerd = True
                    administratie.foutMelding = "2 - " & slipFile
                    ' The first slip with a wrong year decides the rejection; the remaining slips
                    ' are not read.
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - CheckSlipFiles"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_Click(sender As Object, e As EventArgs) Handles lst_Werkgevers.Click
        Try
            ' Selecting here has no effect; the message points the user to the next form.
            MessageBox.Show("U kunt in het volgende scherm werkgevers selecteren.", "Selecteren werkgevers", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - lst_Werkgevers_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        Try
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Aangetroffen mappen in " & importSettings.bron & "." & Environment.NewLine &
                "In het volgende scherm kunt u selecteren."
            btnStart.Text = "Moment aub"
            btnStart.Enabled = False
            ' Repaints the "Moment aub" text now, because LoadActions runs on the UI thread and
            ' blocks painting until the scan ends.
            Refresh()
            LoadActions()
            ' Volgende sits at the same position as Start, so it takes Start's place. Hiding Start
            ' keeps LoadActions from running twice and adding every folder to the list again.
            cmd_Volgende.Visible = True
            btnStart.Visible = False
        Catch ex As Exception
            ErModule = "ElvoTo - frm_02WerkGevers - btnStart_Click"
            ErPres()
        End Try
    End Sub
End Class
