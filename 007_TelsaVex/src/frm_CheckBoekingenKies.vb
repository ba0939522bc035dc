Imports LogiSal
Imports System.IO

''' <summary>
''' Lets the user choose employers and a period range, then builds booking checklist data and hands
''' it to the report form. The employer list is read once into listWerkGevers and redrawn by
''' FillListWerkgevers whenever the sort option or the search text changes; the first three
''' characters of each list item are the employer number that later steps read back. Employers are
''' chosen in the list itself or by a group code typed into lgs_GroepsCode, which selects every
''' employer whose data file carries that code. On Print, GetBoekingenGegevens walks each chosen
''' employer's employees through shared GeneralFunctions state (WgNr, EmpNr, the booking reader),
''' counting bookings per period and noting the hire period. WerkgeverTotalen and
''' alleBoekingenTotalen then roll the counts up before frm_CheckBoekingen is shown modally.
''' </summary>
Public Class frm_CheckBoekingenKies

    ''' <summary>
    ''' Cache of all employers, filled from file on the first FillListWerkgevers call only; search
    ''' results are filtered from this list, so it must hold the full set.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Values stored in GeneralFunctions.instellingen.werkGeverVolgorde, so the chosen sort order
    ''' is kept in the shared settings and restored on the next Load.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"
    ''' <summary>
    ''' Cleared when the group code box gets focus or the selection is removed.
    ''' </summary>
    Private selectieOpGroepsCodeGedaan As Boolean

    Private Sub frm_CheckBoekingenKies_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Closing always runs SluitInstellingen, whether the form was closed through Einde or
            ' through the window's close box.
            SluitInstellingen()

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - frm_CheckBoekingenKies_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingenKies_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' KeyPreview is True in the designer, so these keys reach the form before the focused
            ' control does.
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then

                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Checklist.htm")
                ' Suppressing the key press stops the focused control from also handling F1/F2.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Enter Then

                ' Enter moves focus to the next control, the same as Tab, instead of triggering a
                ' default button.
                SendKeys.Send("{TAB}")
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - frm_CheckBoekingenKies_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingenKies_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            SetToolTips()

            ' The radio button must be set before FillListWerkgevers, because that method reads
            ' rdb_WerkGeverNummer.Checked to choose the sort order.
            If GeneralFunctions.instellingen.werkGeverVolgorde = sorteerOpNummer Then

                Me.rdb_WerkGeverNummer.Checked = True
            Else

                Me.rdb_WerkgeverNaam.Checked = True
            End If

            Me.FillListWerkgevers()

            ' Runs after the list is filled, because the height is derived from the number of
            ' employers.
            SetFormHeightControls()

            ' Defaults to the full range 1 through 13; SetBoekingPeriode has a counter for at most
            ' 13 periods.
            lgs_PeriodeBegin.AddValue(1)
            lgs_PeriodeEinde.AddValue(13)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - frm_CheckBoekingenKies_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Redraws lst_WerkGevers from either the cached full list (no argument) or a filtered search
    ''' result. In both cases the list is sorted by number or name first, and the employer last
    ''' opened in the settings is selected again; if it is not in the list, selectedWerkGever stays
    ''' 0 and the first item is selected.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim selectedWerkGever As Integer
            Dim teller As Integer
            Dim listWerkGever As New objListWerkGever

            Me.Refresh()
            lst_WerkGevers.Items.Clear()

            Dim listWerkGeversToFill As List(Of objListWerkGever)

            If listWerkGeversFromSearch Is Nothing Then

                If listWerkGevers.Count = 0 Then

                    ' Read only while the cache is empty, so later redraws after sort changes or a
                    ' cleared search do not read the file again.
                    listWerkGevers = listWerkGever.ReadFile(GeneralFunctions.instellingen, GeneralFunctions.gebruiker, "")
                End If

                listWerkGeversToFill = listWerkGevers
            Else

                listWerkGeversToFill = listWerkGeversFromSearch
            End If

            ' The list passed in is the one that is drawn, so whatever order Sorteer leaves it in
            ' is the order shown.
            Call listWerkGever.Sorteer(listWerkGeversToFill, Me.rdb_WerkGeverNummer.Checked)

            For Each werkGever As objListWerkGever In listWerkGeversToFill

                teller += 1
                ' Item text is "nummer naam"; SelecteerOpGroepsCode and GetAdministraties take the
                ' first three characters as the employer number, so this format must be kept.
                lst_WerkGevers.Items.Add(werkGever.nummer & " " & werkGever.naam)

                If werkGever.nummer = GeneralFunctions.instellingen.werkGeverLaatstGeopend Then

                    ' teller is 1-based, while ListBox indexes are 0-based.
                    selectedWerkGever = teller - 1
                End If
            Next

            ' Setting SelectedIndex on an empty list would throw, for example when a search
            ' matches nothing.
            If lst_WerkGevers.Items.Count > 0 Then

                Me.lst_WerkGevers.SelectedIndex = selectedWerkGever
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - FillListWerkgevers"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Set window grootte of kleinder, 
    ''' </summary>
    Private Sub SetFormHeightControls()

        ' Extra list height in pixels for each employer above the base of 10.
        Dim listWerkGeverAantalPixels As Integer = 12

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Below 11 items the list keeps its base height of 147; from 30 items it is capped at
            ' 400. In between, the height grows by 12 pixels per employer in the cached full list
            ' beyond 9. For example, 15 employers give 147 + 12 * 6 = 219, so the group box moves
            ' to 66 + 219 + 20 = 305 and the form height becomes 430.
            If lst_WerkGevers.Items.Count < 11 Then

                lst_WerkGevers.Height = 147
            ElseIf lst_WerkGevers.Items.Count >= 30 Then

                lst_WerkGevers.Height = 400
            Else

                Dim listWerkGeverAantalNaBasisVan10 As Integer = listWerkGevers.Count - 9
                lst_WerkGevers.Height = 147 + listWerkGeverAantalPixels * listWerkGeverAantalNaBasisVan10
            End If

            ' The sort option group box and the form height follow the list, so the radio buttons
            ' stay directly under the list.
            grp_Werkgevers.Top = Me.lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + 125

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - SetFormHeightControls"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lgs_GroepsCode_GotFocus(sender As Object, e As System.EventArgs) Handles lgs_GroepsCode.GotFocus

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            selectieOpGroepsCodeGedaan = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - lgs_GroepsCode_GotFocus"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lgs_GroepsCode_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lgs_GroepsCode.KeyUp

        Try
            ' Runs on every key release, so the selection follows the group code as it is typed or
            ' deleted.
            SelecteerOpGroepsCode(lgs_GroepsCode.Text)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - lgs_GroepsCode_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Selecteer de werkgevers met de opgegeven groepsCode
    ''' </summary>
    ''' <param name="groepsCode">provided groepsCode to check</param>
    Private Sub SelecteerOpGroepsCode(groepsCode As String)

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' The previous selection is always cleared first, so clearing the box leaves no
            ' employer selected.
            lst_WerkGevers.SelectedItems.Clear()

            If groepsCode.Length = 0 Then

                Exit Sub
            End If

            ' A one-digit entry is padded to two digits, so "5" is compared as "05".
            groepsCode = groepsCode.PadLeft(2, "0"c)

            For Teller As Integer = 0 To lst_WerkGevers.Items.Count - 1
                'Vul Werkgevernummer
                GeneralFunctions.WgNr = lst_WerkGevers.Items(Teller).ToString.Substring(0, 3)

                If CheckOpGroepsCode(GeneralFunctions.WgNr, groepsCode) = True Then

                    lst_WerkGevers.SetSelected(Teller, True)
                End If
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - SelecteerOpGroepsCode"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Function CheckOpGroepsCode(WgNr As String, groepsCode As String) As Boolean

        Dim line As String = ""

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & WgNr & "\" & WgNr & "wg.dat"
            Using reader As StreamReader = New StreamReader(GeneralFunctions.ErBnaam)

                ' Only the 40th line is kept; double quotes are removed from each line as it is
                ' read.
                For k As Integer = 1 To 40
                    line = reader.ReadLine.Replace(Chr(34), "")
                Next
            End Using
            'Inlezen van de 19e en 20e kolom = groepsCode
            If (line.PadRight(21).Substring(19, 2)).Trim = groepsCode Then

                Return True
            Else

                Return False
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - SelecteerOpGroepsCode"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Flags the whole application as quitting before the close; FormClosing then runs
            ' SluitInstellingen.
            GeneralFunctions.quitingApplication = True

            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's list with three-character employer numbers. With no selection and an
    ''' empty group code, every item shown is taken, including a list narrowed by a search.
    ''' Otherwise only the selected items are taken, so a group code that matched nothing yields an
    ''' empty list.
    ''' </summary>
    Private Sub GetAdministraties(ByRef listWerkGevers As List(Of String))

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If (lst_WerkGevers.SelectedItems.Count = 0 And lgs_GroepsCode.IsEmpty = True) Then

                For Each werkgever In lst_WerkGevers.Items

                    listWerkGevers.Add(werkgever.ToString.Substring(0, 3))
                Next
            Else

                For Each werkgever In lst_WerkGevers.SelectedItems

                    listWerkGevers.Add(werkgever.ToString.Substring(0, 3))
                Next
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - GetAdministraties"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Creeer print van de gegevens uit de geselecteerde periode-opties
    ''' </summary>
    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click

        Dim checkBoekingen As New objListBoekingen
        Dim werkGevers As New List(Of String)

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor
            ' The buttons stay disabled while the data is gathered, and every exit path below
            ' turns them on again, including the early returns and the Catch.
            cmd_Print.Enabled = False
            cmd_Einde.Enabled = False
            Me.Refresh()

            If (lgs_PeriodeBegin.IsEmpty = True) Then

                MessageBox.Show("Veld 'Periode begin' is verplicht.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                Me.Cursor = Cursors.Default
                cmd_Print.Enabled = True
                cmd_Einde.Enabled = True
                Exit Sub
            End If

            If (lgs_PeriodeEinde.IsEmpty = True) Then

                MessageBox.Show("Veld 'Periode einde' is verplicht.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                Me.Cursor = Cursors.Default
                cmd_Print.Enabled = True
                cmd_Einde.Enabled = True
                Exit Sub
            End If

            ' The period range is also stored in periode1 and periode2, outside this form's own
            ' declarations.
            periode1 = lgs_PeriodeBegin.GetalAsInteger()
            periode2 = lgs_PeriodeEinde.GetalAsInteger()

            GetAdministraties(werkGevers)

            ' Reached when a group code is entered but no employer carries it, since without a
            ' group code the whole list is taken.
            If werkGevers.Count = 0 Then

                MessageBox.Show("Geen administraties bij deze groepscode gevonden.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else

                ' checkBoekingen is filled through ByRef; the report form is only opened when the
                ' gathering finished without an exception.
                If GetBoekingenGegevens(werkGevers, checkBoekingen, lgs_PeriodeBegin.GetalAsInteger(), lgs_PeriodeEinde.GetalAsInteger()) = True Then

                    Dim printWerkGever As frm_CheckBoekingen
                    printWerkGever = New frm_CheckBoekingen

                    printWerkGever.SetPrintGegevens = checkBoekingen

                    ' The chooser is hidden while the report is shown modally; the Catch below
                    ' shows it again when something fails.
                    Me.Hide()
                    printWerkGever.ShowDialog()
                    ' Einde op de checklist sluit ook dit (verborgen) venster; Mono sluit het niet zolang de dialoog openstaat.
                    If GeneralFunctions.quitingApplication Then Me.Close()
                End If
            End If

            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
            cmd_Einde.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - cmd_Print_Click"
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
            cmd_Einde.Enabled = True
            Me.Show()
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Get boekingen van werknemers
    ''' </summary>
    Private Function GetBoekingenGegevens(listWerkgevers As List(Of String), ByRef boekingen As objListBoekingen, periodeBegin As Integer, periodeEinde As Integer) As Boolean

        Dim boekingenPerWerknemer As objBoekingenPerWerknemer
        Dim boekingenPerWerkgever As objBoekingenPerWerkgever

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            boekingen.reportTitel = "Checklist boekingen."
            ' Date and time of printing for the report header, in the machine's long date and long
            ' time format.
            boekingen.printDatum = "Geprint op " & DateTime.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString()

            For Each werkgever As String In listWerkgevers

                'Verkrijging van basisgegevens van werkgever
                boekingenPerWerkgever = New objBoekingenPerWerkgever()
                GeneralFunctions.WgNr = werkgever
                boekingenPerWerkgever.nummer = GeneralFunctions.WgNr
                ' LeesWgStam uses the WgNr set just above; the employer name is taken from WG(1).
                GeneralFunctions.LeesWgStam()
                boekingenPerWerkgever.naam = GeneralFunctions.WG(1).Trim
                GeneralFunctions.LeesEmpDex()
                ' The employee index is sorted before the loop, so employees appear in the sorted
                ' order of their EmpDex entries.
                Array.Sort(GeneralFunctions.EmpDex, 0, GeneralFunctions.EmpLaatste + 1)

                For teller As Integer = 1 To GeneralFunctions.EmpLaatste

                    boekingenPerWerknemer = New objBoekingenPerWerknemer

                    ' Each EmpDex entry starts with a four-character employee number; the name,
                    ' when present, starts at index 5.
                    GeneralFunctions.EmpNr = GeneralFunctions.EmpDex(teller).Substring(0, 4)
                    GeneralFunctions.LeesSlipFile(werkgever, GeneralFunctions.EmpNr)

                    If GeneralFunctions.EmpDex(teller).Length > 4 Then

                        GeneralFunctions.EmpNaam = GeneralFunctions.EmpDex(teller).Substring(5)
                    End If

                    boekingenPerWerknemer.nummer = GeneralFunctions.EmpNr
                    boekingenPerWerknemer.naam = GeneralFunctions.EmpNaam
                    Call SetBoekingPeriode(boekingenPerWerknemer, periodeBegin, periodeEinde)
                    boekingenPerWerknemer.periodeWerknemerAangemaakt = CheckIfNieuweWerknemer(periodeBegin, periodeEinde)
                    boekingenPerWerkgever.listBoekingenPerWerknemer.Add(boekingenPerWerknemer)
                Next
                ' Must run after all employees of this employer are added, because it sums the
                ' finished list.
                WerkgeverTotalen(boekingenPerWerkgever)
                boekingen.listBoekingenPerWerkgever.Add(boekingenPerWerkgever)
            Next
            ' Runs once after all employers are done, since it sums the per-employer totals.
            alleBoekingenTotalen(boekingen)

            Return True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - GetBoekingenGegevens"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counting boekingen per periode van 1 t/m 13.
    ''' </summary>
    Private Sub SetBoekingPeriode(ByRef boeking As objBoekingenPerWerknemer, periodeBegin As Integer, periodeEinde As Integer)

        Dim bpLaatst As Integer
        Dim periode As Integer

        Try
            ' The loop only runs while GeneralFunctions.BoeknEind is False on entry; the code here
            ' only ever sets it to True.
            While Not GeneralFunctions.BoeknEind

                bpLaatst = bpLaatst + 1
                GeneralFunctions.LeesBoeking(bpLaatst)

                If GeneralFunctions.SL(1, 1) = "LEEG" Then

                    GeneralFunctions.BoeknEind = True
                ElseIf Val(GeneralFunctions.SL(1, 2)) >= periodeBegin And Val(GeneralFunctions.SL(1, 2)) <= periodeEinde Then
                    'bereken de juiste periode
                    periode = GeneralFunctions.ConvertToInt32(Val(GeneralFunctions.SL(1, 2)) - periodeBegin + 1)

                    Select Case periode

                        Case 1
                            boeking.periode1 += 1
                        Case 2
                            boeking.periode2 += 1
                        Case 3
                            boeking.periode3 += 1
                        Case 4
                            boeking.periode4 += 1
                        Case 5
                            boeking.periode5 += 1
                        Case 6
                            boeking.periode6 += 1
                        Case 7
                            boeking.periode7 += 1
                        Case 8
                            boeking.periode8 += 1
                        Case 9
                            boeking.periode9 += 1
                        Case 10
                            boeking.periode10 += 1
                        Case 11
                            boeking.periode11 += 1
                        Case 12
                            boeking.periode12 += 1
                        Case 13
                            boeking.periode13 += 1
                    End Select
                End If
            End While

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - SetBoekingPeriode"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Select radiobutton er-col/numeriek
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_Click(sender As System.Object, e As System.EventArgs) Handles rdb_WerkGeverNummer.Click

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.instellingen.werkGeverVolgorde = If(Me.rdb_WerkGeverNummer.Checked = True, sorteerOpNummer, sorteerOpNaam)
            Me.FillListWerkgevers()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - rdb_WerkGeverNummer_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As System.Object, e As System.EventArgs) Handles rdb_WerkgeverNaam.Click

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Same as the number option: the chosen order is stored in the shared settings and the
            ' list is redrawn from the full cached list.
            GeneralFunctions.instellingen.werkGeverVolgorde = If(Me.rdb_WerkgeverNaam.Checked = True, sorteerOpNaam, sorteerOpNummer)
            Me.FillListWerkgevers()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - rdb_WerkgeverNaam_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' A new ToolTip is created on each call; Load is the only caller.
            Dim toolTip As New ToolTip

            toolTip.SetToolTip(lgs_GroepsCode, "Geef groepscode. Hiernaast ziet u de selectie op dit scherm.")
            toolTip.SetToolTip(lst_WerkGevers, "Met de rechtermuisknop kunt u de bestaande selectie ongedaan maken.")
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - SetToolTips"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Verwijder de selectie die is gedaan in de werkgeverslijst.
    ''' </summary>
    Private Sub VerwijderSelectieToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles VerwijderSelectieToolStripMenuItem.Click

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            lst_WerkGevers.SelectedItems.Clear()
            ' The group code box is also reset, so GetAdministraties takes the whole list again on
            ' the next print.
            lgs_GroepsCode.Reset()
            selectieOpGroepsCodeGedaan = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - VerwijderSelectieToolStripMenuItem_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Toon ContextMenu op werkgevers als rechtermuisknop wordt ingedrukt
    ''' </summary>
    Private Sub lst_WerkGevers_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lst_WerkGevers.MouseDown

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If (e.Button = Windows.Forms.MouseButtons.Right) Then

                ' The menu opens at the cursor's screen position, which is what MousePosition
                ' returns.
                Me.cms_SelectieOngedaan.Show(MousePosition)
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - lst_WerkGevers_MouseDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the period in which the current employee was hired if that falls in this booking
    ''' year and within the range, otherwise 0. It reads the employee record after
    ''' GetBoekingenGegevens has set EmpNr. In Emp(211), characters 3 and 4 hold the period and
    ''' characters 6 to 9 the year compared with instellingen.boekJaar; an empty field, another year
    ''' or a period outside the range all give 0.
    ''' </summary>
    Private Function CheckIfNieuweWerknemer(periodeBegin As Integer, periodeEinde As Integer) As Integer

        Dim periode As Integer

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.LeesEmpStam()
            If GeneralFunctions.Emp(211).Trim.Length > 0 Then

                If GeneralFunctions.Emp(211).Substring(6, 4) = GeneralFunctions.instellingen.boekJaar Then

                    periode = Integer.Parse(GeneralFunctions.Emp(211).Substring(3, 2))

                    If periode >= periodeBegin And periode <= periodeEinde Then

                        Return periode
                    Else

                        Return 0
                    End If
                Else

                    Return 0
                End If
            Else

                Return 0
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - CheckIfNieuweWerknemer"
            GeneralFunctions.ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Totalen voor de hele rapport.
    ''' </summary>
    Private Sub alleBoekingenTotalen(boekingen As objListBoekingen)

        Try
            For Each boekingWerkgever In boekingen.listBoekingenPerWerkgever

                With boekingen
                    .totaalPeriode1 += boekingWerkgever.totaalPeriode1
                    .totaalPeriode2 += boekingWerkgever.totaalPeriode2
                    .totaalPeriode3 += boekingWerkgever.totaalPeriode3
                    .totaalPeriode4 += boekingWerkgever.totaalPeriode4
                    .totaalPeriode5 += boekingWerkgever.totaalPeriode5
                    .totaalPeriode6 += boekingWerkgever.totaalPeriode6
                    .totaalPeriode7 += boekingWerkgever.totaalPeriode7
                    .totaalPeriode8 += boekingWerkgever.totaalPeriode8
                    .totaalPeriode9 += boekingWerkgever.totaalPeriode9
                    .totaalPeriode10 += boekingWerkgever.totaalPeriode10
                    .totaalPeriode11 += boekingWerkgever.totaalPeriode11
                    .totaalPeriode12 += boekingWerkgever.totaalPeriode12
                    .totaalPeriode13 += boekingWerkgever.totaalPeriode13
                End With
            Next

            ' Grand total over all 13 period columns.
            boekingen.totaalAllePeriodes = boekingen.totaalPeriode1 + boekingen.totaalPeriode2 + boekingen.totaalPeriode3 + boekingen.totaalPeriode4 + boekingen.totaalPeriode5 + boekingen.totaalPeriode6 + boekingen.totaalPeriode7 + boekingen.totaalPeriode8 + boekingen.totaalPeriode9 + boekingen.totaalPeriode10 + boekingen.totaalPeriode11 + boekingen.totaalPeriode12 + boekingen.totaalPeriode13
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - alleBoekingenTotalen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Totalen per werkgever
    ''' </summary>
    Private Sub WerkgeverTotalen(boekingWerkgever As objBoekingenPerWerkgever)

        Try
            For Each boekingWerknemer In boekingWerkgever.listBoekingenPerWerknemer

                With boekingWerkgever
                    .totaalPeriode1 += boekingWerknemer.periode1
                    .totaalPeriode2 += boekingWerknemer.periode2
                    .totaalPeriode3 += boekingWerknemer.periode3
                    .totaalPeriode4 += boekingWerknemer.periode4
                    .totaalPeriode5 += boekingWerknemer.periode5
                    .totaalPeriode6 += boekingWerknemer.periode6
                    .totaalPeriode7 += boekingWerknemer.periode7
                    .totaalPeriode8 += boekingWerknemer.periode8
                    .totaalPeriode9 += boekingWerknemer.periode9
                    .totaalPeriode10 += boekingWerknemer.periode10
                    .totaalPeriode11 += boekingWerknemer.periode11
                    .totaalPeriode12 += boekingWerknemer.periode12
                    .totaalPeriode13 += boekingWerknemer.periode13
                End With
            Next

            boekingWerkgever.totaalAllePeriodes = boekingWerkgever.totaalPeriode1 + boekingWerkgever.totaalPeriode2 + boekingWerkgever.totaalPeriode3 + boekingWerkgever.totaalPeriode4 + boekingWerkgever.totaalPeriode5 + boekingWerkgever.totaalPeriode6 + boekingWerkgever.totaalPeriode7 + boekingWerkgever.totaalPeriode8 + boekingWerkgever.totaalPeriode9 + boekingWerkgever.totaalPeriode10 + boekingWerkgever.totaalPeriode11 + boekingWerkgever.totaalPeriode12 + boekingWerkgever.totaalPeriode13
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - WerkgeverTotalen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged

        Try
            ' An empty search box shows the full cached list again.
            If txt_ZoekWg.Text.Length = 0 Then

                Call FillListWerkgevers()
            Else

                ' FindAll calls FindWerkGevers for each cached employer, so the search always
                ' starts from the full list, not from the earlier result.
                Dim listWerkGeversFound As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                Call FillListWerkgevers(listWerkGeversFound)
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - txt_ZoekWg_TextChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Parameter value must be true for List.FindAll method to include business object "objListWerkGever" in the search.
    ''' </summary>
    ''' <param name="werkGever">Werkgever met nummer en naam</param>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            'Deze regel is om te voorkomen dat een "objListWerkGever" object zonder data zich meldt
            If werkGever.naam = Nothing Then

                Return False
            End If

            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then

                Return True
            ElseIf werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then

                Return True
            End If

            Return False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingenKies - FindWerkGevers"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function
End Class
