Imports LogiSal
''' <summary>
''' Lets the user pick an employer and then branches to the journal, analysis, history, batch series
''' or ledger program, or, when started with a command line, prints one journal at once and closes.
''' Load fills the list from a cached, sorted list of employers and sizes the form to it. The search
''' box filters that cached list, and typed digits jump to an employer number. Every action takes
''' the employer number from the first three characters of the selected item, such as "123" from
''' "123 Voorbeeld", and sets shared globals such as WgNr, Serie and Analyse before showing the next
''' form.
''' </summary>
Public Class Frm_05WgKies

    Private listWerkGevers As New List(Of objListWerkGever) ' lijst met alle werkgevers, over formclass bereikbaar!
    Private getyptenr As String
    ''' <summary>
    ''' Digits typed into the list box since it or the form last got focus; three of them trigger a
    ''' jump in KeyUp.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by the KeyDown handlers: False after a navigation key, so KeyUp does not search while
    ''' the user scrolls.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' True until Load ends, so the sort radio handler does not refill the list while Load is still
    ''' setting the radio buttons.
    ''' </summary>
    Private fromLoad As Boolean = True

    Private Sub frmWgKies_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' SluitJournaal runs only when the Einde button set the quitting flag; other closes,
            ' such as the command-line path, skip it.
            If GeneralFunctions.quitingApplication Then
                SluitJournaal()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - FrmClosed"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frmWgKies_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' The start routines run once per process, even if this form is loaded again later.
            If Not StarterAlGedaan Then
                StartAltijd()
                Call StartDezeModule()
                StarterAlGedaan = True
            End If
            ' Fase is advanced before each stage of Load, marking which stage is running.
            Fase = 70
            Dim teller As Integer = 0
            Dim args(5) As String
            Dim item As String

            ' Arguments are stored from index 1, so args(1) is the first command-line argument and
            ' args(0) stays empty.
            For Each item In My.Application.CommandLineArgs
                teller = teller + 1
                args(teller) = item
            Next item

            Fase = 72
            If teller > 0 Then
                ' Expected form: VBLDOEN, then a period, then an employer number; the keyword is
                ' matched case-insensitively through ToUpper.
                If args(1).ToUpper = "VBLDOEN" Then
                    VBLdoen = True
                    VBLperiode = args(2)
                    VBLwg = args(3)
                Else
                    VBLdoen = False
                End If
            End If

            Fase = 80
            If VBLdoen = True Then
                WgNr = VBLwg
                ' Pvan and Ptm get the same value, so the printed journal covers exactly that one
                ' period.
                Pvan = ConvertToInt32(VBLperiode)
                Ptm = ConvertToInt32(VBLperiode)
                ' Employer master data, departments, wage codes and both ledgers (the second holds the
                ' levy and subsidy accounts) are read as the chooser reads them, before the print form
                ' is created.
                Call HaalWgStamAfd()
                Dim tJournP As Frm_05PrJourn = New Frm_05PrJourn()
                tJournP.Show()
                ' The selection screen is closed right away, so in command-line mode it is never
                ' shown.
                Me.Close()
                Exit Sub
            End If

            Fase = 90
            Me.Text = "Journaal " & ditJaar.ToString
            If instellingen.multiUser = "199959" Then
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu ' want in WKUL kan deze met de familie opties instelling wijzingen!
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling ' want in WKUL kan deze met de familie opties instelling wijzingen!
            End If
            Fase = 92
            ditJaar = Int32.Parse(instellingen.boekJaar) ' moet op positie staan wegens command-line opties
            emailGemaakt = False
            Fase = 94
            Vutheffing = Val(AP(15))
            myHelpProvider.SetShowHelp(Me, True)
            '------------------------- Vanaf hier het eigen gedeelte van de werkgeverkeuze ---------------------------- '
            Fase = 96
            ' Val gives 0 for "0" or non-numeric text, so anything other than a saved "1"-like
            ' value starts sorted by number.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                Rdb_werkgevernummer.Checked = True
            Else
                Rdb_werkgevernaam.Checked = True
            End If
            Fase = 98
            ' Setting the radio above fires its CheckedChanged, but fromLoad keeps that from
            ' filling the list; this is the single fill during Load.
            FillListWerkgevers()

            Fase = 100
            ' Must follow the fill, because the form height is derived from the number of
            ' employers.
            SetFormHeightAndControls()

            fromLoad = False
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - FrmLoad"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Without an argument the full employer list is shown, read from file only the first time and
    ''' reused from listWerkGevers afterwards. With search results, only those are shown. Either way
    ''' the list is sorted by number or name according to the radio button, and the last opened
    ''' employer is selected again.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Try
            Fase = 0
            ErBnaam = ""
            Dim tmpReadListWerkGevers As New objListWerkGever
            Dim listToFill As List(Of objListWerkGever)
            Dim teller As Integer
            Dim setIndexOnLastWerkGeverOpened As Integer
            ' Clearing first keeps repeated calls, such as one per search keystroke, from adding
            ' items twice.
            lst_WerkGevers.Items.Clear()

            'read file or use filled List of werkgevers
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = tmpReadListWerkGevers.ReadFile(instellingen, gebruiker, "")
                    listToFill = listWerkGevers
                Else
                    listToFill = listWerkGevers
                End If
            Else
                listToFill = listWerkGeversFromSearch
            End If

            ' Sorteer deze, LINQ is hiervoor helemaal niet nodig
            tmpReadListWerkGevers.Sorteer(listToFill, Rdb_werkgevernummer.Checked)

            For Each s As objListWerkGever In listToFill
                teller += +1

                'foreach-item toevoegen
                lst_WerkGevers.Items.Add(s.nummer & " " & s.naam)

                'get index of werkgever laatstGeopend, hierop wordt later gesetest
                If s.nummer = instellingen.werkGeverLaatstGeopend Then
                    ' If the last opened employer is not in the list, this index stays 0 and the
                    ' first item is selected.
                    setIndexOnLastWerkGeverOpened = teller - 1 ' want index begint op 0
                End If

            Next

            ' list opvullen en laatstgeopende wagever selecteren
            If lst_WerkGevers.Items.Count > 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which copies the selected
                ' number into WgNr and the settings.
                lst_WerkGevers.SelectedIndex = setIndexOnLastWerkGeverOpened
            End If

        Catch ex As Exception
            ErModule = "Journaal-frm_WerkgeverKies-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            ' A double click behaves exactly like the Journaal button, including its access check.
            CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub FrmKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Because KeyPreview is on, this form handler sees keys first; Enter moves focus to
            ' the next control instead of activating anything.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/html/helpdesk/Journaal.htm")
            End If

            ' Same rule as in the list box KeyDown: navigation keys switch the digit search off,
            ' all other keys switch it on.
            If e.KeyCode = Keys.Up _
                  Or e.KeyCode = Keys.Down _
                  Or e.KeyCode = Keys.Left _
                  Or e.KeyCode = Keys.Right _
                  Or e.KeyCode = Keys.PageDown _
                  Or e.KeyCode = Keys.PageUp _
                  Or e.KeyCode = Keys.Home _
                  Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - Frm_KeyDown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Only the number radio has a handler; both radios share one group, so choosing the name radio
    ''' unchecks this one and still fires it.
    ''' </summary>
    Private Sub Rdb_werkgevernummer_CheckedChanged_1(sender As Object, e As System.EventArgs) Handles Rdb_werkgevernummer.CheckedChanged
        Try
            Call WerkGeverSorteer(Rdb_werkgevernummer.Checked)
            If Not fromLoad Then
                FillListWerkgevers()
            End If

            'remember and save current sort-option
            If Rdb_werkgevernummer.Checked = True Then
                ' The saved value is read back by Load on the next start: "0" means by number, "1"
                ' by name.
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Try
            GeneralFunctions.quitingApplication = True
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies = CmdExit_click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub CmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Try
            Dim VoortgaanMetJournaal As Boolean
            Dim tJournP As Frm_05KeuzePer
            VoortgaanMetJournaal = True
            Serie = False
            ' Only for this multiUser setting are the user's four blocked administrations compared
            ' with the first three characters of the selected item.
            If instellingen.multiUser = "199959" Then
                Fase = 2
                VoortgaanMetJournaal = True ' vanuit Map/Map2problemen
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then
                    VoortgaanMetJournaal = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then
                    VoortgaanMetJournaal = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then
                    VoortgaanMetJournaal = False
                End If
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    VoortgaanMetJournaal = False
                End If
                If VoortgaanMetJournaal = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
                If VoortgaanMetJournaal = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Exit Sub
                End If
            End If
            ' Analyse is cleared here and again in ParametersFalse, so the period form always
            ' opens for the plain journal.
            Analyse = False
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            Call HaalWgStamAfd()
            Call ParametersFalse()
            ' The form is hidden, not closed, so it stays in memory with its cached employer list
            ' while the period form is shown.
            Me.Visible = False
            tJournP = New Frm_05KeuzePer()
            tJournP.Show()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - CmdOpenClick"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared print and flow flags before each branch, so options left by an earlier run
    ''' through the other forms do not carry over.
    ''' </summary>
    Private Sub ParametersFalse()
        Try
            KomtVan = ""
            SamVoeg = False
            Aanv = False
            Spec = False
            Boeken = False
            Bestand = False
            VanOude = False
            PaginaPerPeriode = False
            JPPop = False
            KomtVanOude = False
            PrintOpmAfdrV = False
            PerNrAanvTijdvak = False
            PrintIsGeboekt = False
            KomtVanHist = False
            Analyse = False
            AnaPop = False
            PrintFormIsAlGestart = False
        Catch ex As Exception
            ErModule = "Journaal(DN) - Wgkies - ParametersFalse"
            ErPres()
        End Try
    End Sub

    Private Sub CmdAnalyse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAnalyse.Click
        Try
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            WgNaam = lst_WerkGevers.Text
            Serie = False
            Call HaalWgStamAfd()
            Call ParametersFalse()
            ' Set after ParametersFalse, which clears Analyse; in the other order the analysis
            ' would open as a plain journal.
            Analyse = True
            instellingen.werkGeverLaatstGeopend = WgNr
            Me.Visible = False
            Dim tJournP As Frm_05KeuzePer = New Frm_05KeuzePer()
            tJournP.Show()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - CmdAnalyse-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub CmdGrootboek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdGrootboek.Click
        Try
            Serie = False
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            ' The settings, with this employer as last opened, are written before the separate
            ' ledger program is started with the login name as its argument; this form stays
            ' visible.
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "Grootboek.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - Wgkies - CmdGrootboek-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmdHist_Click(sender As System.Object, e As System.EventArgs) Handles cmdHist.Click
        Try
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            Serie = False
            Call ParametersFalse()
            Call HaalWgStamAfd()
            instellingen.werkGeverLaatstGeopend = WgNr
            Fase = 7
            Dim Teller As Integer = 0
            JRNlaatste = 0
            ' Dir lists the files in the employer's folder under Pad one by one; calling Dir()
            ' without arguments continues the same listing until it returns an empty string.
            Dim Fnaam As String = Dir(Pad & WgNr & "\", FileAttribute.Normal)
            While Fnaam <> ""
                If Fnaam <> "." And Fnaam <> ".." Then
                    ' Only names ending in JRN, in any case, are counted; they are stored in the
                    ' shared index array from position 1.
                    If UCase(Microsoft.VisualBasic.Right(Fnaam, 3)) = "JRN" Then
                        Teller = Teller + 1
                        index(Teller) = Fnaam
                    End If
                End If
                Fnaam = Dir()
            End While
            ' With no booked journals the user stays on this form, which remains visible.
            If Teller = 0 Then
                MessageBox.Show("Er zijn nog geen geboekte journalen.", "Geboekte journalen")
                Exit Sub
            End If
            Me.Visible = False
            Dim Tex As New frm_05Hist()
            Tex.Show()

        Catch ex As Exception

            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - ChkHeleJaar"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As System.Object, e As System.EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Digits typed before the list got focus are discarded, so a number search always
            ' starts fresh.
            searchFor = "" ' eerste waarde gegeven en dan event running
        Catch ex As Exception

            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_GotFocus"
            GeneralFunctions.ErPres()
        End Try

    End Sub


    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""


            ' KeyDown fires before KeyPress and KeyUp, so the flag is already set when KeyUp
            ' decides whether to search.
            If e.KeyCode = Keys.Up _
                  Or e.KeyCode = Keys.Down _
                  Or e.KeyCode = Keys.Left _
                  Or e.KeyCode = Keys.Right _
                  Or e.KeyCode = Keys.PageDown _
                  Or e.KeyCode = Keys.PageUp _
                  Or e.KeyCode = Keys.Home _
                  Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Digits are collected and marked handled, so the list box's own jump to the first
            ' matching character is skipped; other keys pass through unchanged.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor = searchFor + e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception

            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_KeyPress"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' Searching starts once at least three digits are collected, the length of an employer
            ' number, unless the last key was a navigation key.
            If searchFor.Length >= 3 And Me.useSearch = True Then
                Dim formerSelectedIndex As Integer = lst_WerkGevers.SelectedIndex
                SelectItem(lst_WerkGevers, searchFor, 3)
                ' The list allows several selected items, so the previously selected item is
                ' deselected after SelectItem, unless it is the found employer itself, leaving only
                ' the found employer selected.
                If Microsoft.VisualBasic.Left(lst_WerkGevers.Items(formerSelectedIndex).ToString, 3) <> Microsoft.VisualBasic.Right(searchFor, 3) Then
                    lst_WerkGevers.SetSelected(formerSelectedIndex, False)
                End If
                ' Cleared after each attempt, so the next three digits start a new number.
                searchFor = ""
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    ' ## in private lst_WerkGevers_KeyUp() wordt gebruik gemaakt van SelectItem, wat dit event triggert
    Private Sub lst_WerkGevers_SelectedIndexChanged() Handles lst_WerkGevers.SelectedIndexChanged
        Try
            ' Runs for user clicks as well as for SelectedIndex set in code, so WgNr and the last
            ' opened employer always follow the current selection.
            WgNr = lst_WerkGevers.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

    Private Sub frmWgKies_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus
        Try
            ' Same reset as in the list box GotFocus, for when the form itself regains focus.
            searchFor = ""
            getyptenr = ""
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - frmWgKies_GotFocus"
            ErPres()
        End Try

    End Sub

    Private Sub SetToolTips()
        ' A new ToolTip instance is used here rather than the designer's ToolTip1.
        Dim tooltip As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            tooltip.SetToolTip(Me.CmdOpen, "Journaal printen op scherm (verdicht).")
            tooltip.SetToolTip(Me.CmdAnalyse, "Onverdicht journaal printen (Analyse). Let op de codes/uitleg bovenin de print.")
            tooltip.SetToolTip(Me.cmdHist, "Reeds geboekte journalen zien/printen/verwijderen.")
            tooltip.SetToolTip(Me.CmdGrootboek, "Grootboekrekeningschema wijzigen.")


        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - SetToolTips"
            ErPres()
        End Try
    End Sub


    ' verkleinen van het scherm wanneer maar weinig werkgevers
    Private Sub SetFormHeightAndControls()
        Dim lstWerkgeverRowHeight As Integer = 12
        Dim makeFormBiggerByScrollbar As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            ' Up to 10 items the designer height of 147 is kept; from 30 on the list is fixed at
            ' 400 and scrolls.
            If lst_WerkGevers.Items.Count < 11 Then
                lst_WerkGevers.Height = 147
                makeFormBiggerByScrollbar = False
            ElseIf lst_WerkGevers.Items.Count >= 30 Then
                lst_WerkGevers.Height = 400
                makeFormBiggerByScrollbar = True
            Else
                ' Between those, each item beyond 9 adds a 12-pixel row: 20 employers give 147 +
                ' 12 × 11 = 279.
                Dim numberOfItems As Integer = listWerkGevers.Count - 9
                lst_WerkGevers.Height = 147 + (lstWerkgeverRowHeight * numberOfItems)
                makeFormBiggerByScrollbar = False
            End If

            ' The sort group box sits 20 pixels below the list and the form ends 125 pixels below
            ' it; with the list at top 61 and height 279 that gives 360 and 485.
            FraWgVolg.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = FraWgVolg.Top + 125 ' offset

            If makeFormBiggerByScrollbar = True Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If makeFormBiggerByScrollbar = True Then
                    ' Only the tall form is moved: it is centred vertically in the working area of
                    ' its current screen, keeping its horizontal position.
                    Me.Location = New Drawing.Point(Me.Location.X, CInt(currentScreen.WorkingArea.Height / 2 - (Me.Height / 2)))
                End If
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - SetControlSize"
            ErPres()
        End Try
    End Sub

    Private Sub btnSerie_Click(sender As System.Object, e As System.EventArgs) Handles btnSerie.Click
        Try
            ' Serie is set before ParametersFalse, which leaves it alone, while Analyse is cleared
            ' both here and there.
            Serie = True
            Analyse = False
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            Call ParametersFalse()
            Me.Visible = False
            Dim serieDlg As frm_05Serie = New frm_05Serie()
            serieDlg.Show()

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - btnSerie_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_Zoek.TextChanged
        Try

            ' An empty search box restores the full cached list.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
                Exit Sub
            End If

            ' Each keystroke filters the full cached list again, so deleting characters widens the
            ' result as well as typing narrows it.
            Dim listSearchResult = listWerkGevers.FindAll(AddressOf FindWerkGevers)
            FillListWerkgevers(listSearchResult)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - txt_Zoek_TextChanged"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Predicate for List.FindAll: True when the search text occurs anywhere in the number or the
    ''' name, ignoring case, so "12" matches number "123" as well as any name containing "12".
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' VB string comparison treats Nothing and "" alike, so employers without a name are
            ' never found.
            If werkGever.naam = vbNullString Then
                Return False ' volgende waarde bekijken!
            End If


            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True ' gevonden
            End If

            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True ' gevonden
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - FindWerkGevers"
            ErPres()
            ' A failure for one employer excludes only that employer; FindAll goes on with the
            ' next.
            Return False
        End Try

        Return False
    End Function
End Class
