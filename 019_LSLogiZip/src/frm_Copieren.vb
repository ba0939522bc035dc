Imports System.IO
Imports LogiSal
Imports C1.C1Zip
Imports System.Threading
''' <summary>
''' Lets the user pick administrations from a list filled from the settings. It then either copies
''' their folders under Pad to a chosen destination, or packs them into a zip there, optionally with
''' a password. Every entry in lst_WerkGevers starts with a three-character number, and each action
''' slices it off to build the folder path Pad &amp; number. Zipping always stages the files in a
''' temporary folder under Pad, builds the zip with C1Zip from that copy and then deletes the
''' folder. Each handler resets the shared Fase and ErBnaam markers, advances them through its steps
''' and, on failure, sets ErModule before calling ErPres.
''' </summary>
Public Class frm_Copieren

    ''' <summary>
    ''' Number searched for by FindAdministratie; any nummer that contains it counts as a match.
    ''' </summary>
    Private administratieNummer As String
    ''' <summary>
    ''' Employers read and sorted by FillListWerkgevers; the listbox shows each as nummer, a space,
    ''' then naam.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed into the list since it last got focus; KeyPress appends to it and KeyUp
    ''' searches with it.
    ''' </summary>
    Private searchFor As String

    ''' <summary>
    ''' Closing by any route writes the settings to disk, including the destination folder last
    ''' chosen.
    ''' </summary>
    Private Sub frm_Copieren_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            instellingen.WriteFile(gebruiker)
            LogiZipGeneral.CheckReorg()
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frm_Copieren_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Copieren_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves to the next control as Tab would, and F1 or F2 open the help page; the
            ' form sees these keys before its controls because KeyPreview is on.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://help.example/html/helpdesk/", "Kopieren.htm")
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frm_Copieren_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Copieren_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""
            ' StartAltijd runs once per application run; the shared StarterAlGedaan flag stops
            ' later loads of this or other forms from repeating it.
            If Not StarterAlGedaan Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            ' With this multiUser value, the per-user menu settings replace the shared ones and
            ' the destination folder is also read per user.
            If instellingen.multiUser = "199959" Then
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            If instellingen.multiUser = "199959" Then
                Bestemming = gebruiker.directoryForZip
            Else
                Bestemming = instellingen.copieerAdres
            End If
            Fase = 35
            ' A stored path ending in two backslashes loses one, so D:\Z\\ becomes D:\Z\, because
            ' later code appends file names straight onto Bestemming.
            If Strings.Right(Bestemming, 2) = "\\" Then
                Bestemming = Bestemming.Substring(0, Bestemming.Length - 1)
            End If
            Fase = 40
            ' Setting the check state raises rdb_WerkGeverNummer_CheckedChanged, which fills the
            ' list and stores the same order again before the explicit fill below.
            If instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If
            FillListWerkgevers()
            ' The button caption and password box follow the default zip choice, and Controles
            ' then enables the list and buttons.
            ZipOfKopieer()
            Controles(False)
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frm_Copieren_Load"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Settings are saved and quitingApplication is set before QuitApplication is called.
            instellingen.WriteFile(gebruiker)
            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Whatever showMessage holds, it enables the list and action buttons through SetControls(True)
    ''' and returns True; it returns False only when that call throws, which SetControls catches
    ''' itself.
    ''' </summary>
    Private Function Controles(showMessage As Boolean) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            SetControls(True)
            Return True
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - Controles"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub cmd_ZipSelectie_Click(sender As Object, e As EventArgs) Handles cmd_ZipSelectie.Click
        Dim password1 As String
        Dim password2 As String
        Dim sDefault As String
        Dim DirName As String
        Try
            Fase = 3
            ' The selection is checked before any prompt, so nothing is asked when there is
            ' nothing to zip or copy.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                Fase = 5
                MessageBox.Show("Selecteer eerst administraties" & Environment.NewLine & _
                "Klik op een administratie om deze te kiezen" & Environment.NewLine & _
                "Ctrl-Klik om er een willekeurige andere administratie bij te kiezen." & _
                Environment.NewLine & "Shift-Klik om een groep te kiezen.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                lst_WerkGevers.Focus()
                Exit Sub
            End If
            Fase = 3
            Fase = 4
            password1 = ""
            password2 = ""
            ' A requested password must be typed twice and both entries must match; an empty
            ' answer to either prompt cancels the whole action.
            If chk_Ww.Checked Then
                MessBody = "Geef uw wachtwoord (zonder spaties)  "
                MessKop = "Zip met wachtwoord"
                sDefault = ""
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, sDefault, -1, -1)
                If InpBoxAntw = "" Then Exit Sub
                password1 = InpBoxAntw
                ' password2 was just cleared, so the repeat prompt is always shown.
                If password2 = "" Then
                    MessBody = "Herhaal wachtwoord "
                    MessKop = "Zip met wachtwoord"
                    InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault, -1, -1)
                    If InpBoxAntw = "" Then
                        Exit Sub
                    End If
                    password2 = InpBoxAntw
                End If
                If password1 <> password2 Then
                    MessageBox.Show("Wachtwoorden zijn ongelijk.", "Niet gelukt", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            Fase = 5
            ' The dialog opens at the last destination; the choice is stored with a trailing
            ' backslash so that file names can be appended directly.
            fbd_DirBestemming.SelectedPath = Bestemming
            If rdb_Kopieer.Checked Then
                fbd_DirBestemming.Description = "Kies de map waarin de kopie wordt opgeslagen."
            Else
                fbd_DirBestemming.Description = "Kies de map waarin de zip wordt opgeslagen."
            End If
            If fbd_DirBestemming.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Bestemming = fbd_DirBestemming.SelectedPath & "\"
                ' The new destination is kept per user or shared, matching where Load read it
                ' from, and is written to disk on close.
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = Bestemming
                Else
                    instellingen.copieerAdres = Bestemming
                End If
                If Controles(True) = False Then Exit Sub
                Fase = 375
                DirName = fbd_DirBestemming.SelectedPath
                ' The separator that Pad ends in is added so the path can be compared with Pad.
                If DirName.Substring(DirName.Length - 1) <> Pad.Substring(Pad.Length - 1) Then
                    DirName = DirName & Pad.Substring(Pad.Length - 1)
                End If
                ' Choosing the program folder itself is refused, since the output would land among
                ' the source folders under Pad.
                If Pad = DirName Then
                    MessageBox.Show("U mag de map van LogiSal zelf niet selecteren. Kies een andere bestemming.", "Niet gelukt", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If rdb_Kopieer.Checked Then
                    ActieIsKopieren()
                Else
                    ActieIsZippen(password1)
                End If
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - Cmd_Zipselectie_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Wachtwoord is handed on to the zip routines; Helpdesk only changes the final message.
    ''' </summary>
    Private Sub ActieIsZippen(Optional Wachtwoord As String = "", Optional Helpdesk As Boolean = False)
        Dim Antwoord As String
        Dim DatumTijd As String
        Dim Seconden As String
        Dim Zipnaam As String
        Dim EenWerkgever As Boolean
        Dim WerkGevers As List(Of objListWerkGever)
        Dim aantal As Integer
        Dim TekstWerkgevers As String

        Try
            Fase = 0
            ErBnaam = ""
            Antwoord = "Uw opdracht is gedaan."
            Fase = 2
            ' The last two characters of this timestamp are the seconds, so at 14:07:42 the
            ' staging folder becomes Pad & TeZippenMap42.
            DatumTijd = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
            Seconden = DatumTijd.Substring(DatumTijd.Length - 2)
            TijdelijkeMap = Pad & "TeZippenMap" & Seconden
            Fase = 3
            ' EenWerkgever ends up True for exactly one selection and False for several; callers
            ' have already refused an empty selection.
            If lst_WerkGevers.SelectedItems.Count > 1 Then
                Fase = 14
                EenWerkgever = False
            Else
                Fase = 21
                EenWerkgever = True
            End If
            ' The bar starts at 1; each branch sets its own Maximum and finally jumps straight to
            ' it.
            Cursor = Cursors.WaitCursor
            pb.Minimum = 1
            pb.Value = 1
            pb.Step = 1
            pb.Visible = True
            Fase = 30
            WerkGevers = New List(Of objListWerkGever)
            ' WerkGevers receives the three-character numbers of the selected items in list order.
            GetDirectories(WerkGevers, False)

            Fase = 41
            If EenWerkgever Then
                Fase = 51
                TekstWerkgevers = ""
                ' For one selection this gives 1 - 1 + 5 = 5, so the two steps here move the bar
                ' from 1 to 3 before it is set full.
                pb.Maximum = lst_WerkGevers.SelectedItems.Count - 1 + 5
                pb.PerformStep()
                Refresh()
                aantal = 0
                For i As Integer = 0 To lst_WerkGevers.SelectedItems.Count - 1
                    Fase = 53
                    ErBnaam = WerkGevers.Item(i).nummer
                    ' The name is the destination, LogiSal, the number, dd, the short date with
                    ' slashes turned into dashes, a dash, then hour and minute in two digits each, so
                    ' 9:05 gives 0905 and 9:50 gives 0950, followed by .zip.
                    Zipnaam = Bestemming _
                        & "LogiSal" _
                        & WerkGevers.Item(i).nummer _
                        & "dd" _
                        & Date.Now.ToShortDateString.Replace("/", "-") _
                        & "-" _
                        & TimeOfDay.Hour.ToString("00") & _
                        TimeOfDay.Minute.ToString("00") & _
                        ".zip"
                    Fase = 54

                    ErBnaam = Zipnaam
                    TekstWerkgevers = Zipnaam
                    Fase = 55
                    ErBnaam = Pad & WerkGevers.Item(i).nummer & " naar " & Zipnaam
                    aantal = aantal + 1
                    ' DoeC1Zip1 stages and zips every selected administration into this one file,
                    ' reading the listbox itself rather than item i.
                    DoeC1Zip1(Zipnaam, Pad & WerkGevers.Item(i).nummer, Wachtwoord)
                    pb.PerformStep()
                    Refresh()
                    Refresh()
                    ' The one-second pause keeps the updated bar on screen between zips.
                    Thread.Sleep(1000)
                Next

                Fase = 57
                Cursor = Cursors.Default
                pb.Value = pb.Maximum
                Refresh()
                ' The message naming the file is shown only when one zip was made; otherwise the
                ' generic text set at the start remains.
                If aantal = 1 Then
                    If rdb_Zip.Checked Then
                        Antwoord = "Gezipt: " & TekstWerkgevers
                        If Helpdesk Then
                            Antwoord &= Environment.NewLine
                            Antwoord &= "Met wachtwoord dat alleen Renvofen kent."
                        End If
                    Else
                        Antwoord = "Gekopieerd: " & TekstWerkgevers
                    End If
                End If
            Else
                Fase = 61
                ' Several administrations go into one zip whose name has no number and is
                ' otherwise built the same way.
                Zipnaam = Bestemming _
                    & "LogiSal" _
                    & "dd" _
                    & Date.Now.ToShortDateString.Replace("/", "-") _
                    & "-" _
                    & TimeOfDay.Hour.ToString("00") & _
                    TimeOfDay.Minute.ToString("00") & _
                    ".zip"

                ErBnaam = Zipnaam
                Fase = 63
                ' DoeC1ZipVeel takes the selection and TijdelijkeMap itself and sets its own
                ' progress Maximum.
                DoeC1ZipVeel(Zipnaam, Pad, Wachtwoord)
                Cursor = Cursors.Default
                pb.Value = pb.Maximum
                Fase = 69
            End If
            MessageBox.Show(Antwoord, ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            pb.Visible = False
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_ActieIsZippen"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub DoeC1Zip1(Zipnaam As String, Map As String, Optional wachtwoord As String = "")
        Dim Zipper As C1ZipFile
        Dim files() As String
        Dim bestand As String
        Dim AdmNr As String
        Dim werkgever As String

        Try
            Fase = 301
            ErBnaam = ""
            Fase = 302
            ' TijdelijkeMap has to be set by ActieIsZippen before this runs.
            MkDir(TijdelijkeMap)
            For Each werkgever In lst_WerkGevers.SelectedItems
                Fase = 303
                AdmNr = werkgever.Substring(0, 3)
                ErBnaam = AdmNr
                Fase = 305
                If Not Directory.Exists(TijdelijkeMap & "\" & AdmNr) Then
                    Fase = 306
                    Directory.CreateDirectory(TijdelijkeMap & "\" & AdmNr)
                End If
                Fase = 307
                For Each bestand In Directory.EnumerateFiles(Pad & AdmNr)
                    Fase = 308
                    ' Substring(Pad.Length + 4) drops Pad, the three-character number and its
                    ' backslash, so with Pad C:\LS\ the file C:\LS\012\a.dat is staged as a.dat;
                    ' existing copies are overwritten.
                    File.Copy(bestand, TijdelijkeMap & "\" & AdmNr & "\" & bestand.Substring(Pad.Length + 4), True)
                Next
            Next
            Fase = 320
            Zipper = New C1ZipFile 'maakt een nieuwe zip-file aan
            Zipper.Create(Zipnaam)
            Fase = 321
            ' A blank or space-only password leaves the zip unprotected; otherwise the trimmed
            ' text is used, so leading and trailing spaces never count.
            If wachtwoord.Trim() <> "" Then
                Fase = 322
                Zipper.Password = wachtwoord.Trim
            Else
                Fase = 323
                Zipper.Password = Nothing
            End If
            Fase = 324
            Fase = 326
            ' All staged files are added between OpenBatch and CloseBatch, so the archive is
            ' written as one batch.
            Zipper.OpenBatch()
            Try
                For Each werkgever In lst_WerkGevers.SelectedItems
                    Fase = 303
                    AdmNr = werkgever.Substring(0, 3)
                    ErBnaam = TijdelijkeMap & "\" & AdmNr
                    files = Directory.GetFiles(TijdelijkeMap & "\" & AdmNr)

                    For Each sBestand As String In files
                        ErBnaam = sBestand
                        Zipper.Entries.Add(sBestand, 1)
                    Next
                Next
                Fase = 520
                Zipper.CloseBatch()
            Catch er As Exception
                MessageBox.Show("Er is een fout opgetreden. " & ErBnaam & _
                                ".   " & Err.Description)
            Finally
                Zipper.CloseBatch()
            End Try

            Fase = 327
            Refresh()
            ' The two-second pause and repaint come before the staging folder is deleted; a failed
            ' delete is ignored and leaves the folder behind.
            Thread.Sleep(2000)
            Refresh()
            Try
                Fase = 326
                System.IO.Directory.Delete(TijdelijkeMap, True)
            Catch exd As Exception

            End Try
            Fase = 399
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - DoeC1Zip1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zips all selected administrations into one file by staging them in TijdelijkeMap, one
    ''' progress step each, then adding the whole staging folder recursively.
    ''' </summary>
    Private Sub DoeC1ZipVeel(Zipnaam As String, Map As String, Optional wachtwoord As String = "")
        Dim Zipper As C1ZipFile
        Dim AdmNr As String
        Dim werkgever As String
        Dim aantal As Integer
        Dim bestand As String
        Try
            Fase = 401
            ErBnaam = ""
            Fase = 402
            aantal = 0
            ' Counting first sizes the bar: three selections give a Maximum of 9, and the five
            ' steps taken here move it from 1 to 6 before the caller sets it full.
            For Each werkgever In lst_WerkGevers.SelectedItems
                aantal = aantal + 1
            Next
            pb.Maximum = aantal + 6
            Refresh()
            Fase = 404
            MkDir(TijdelijkeMap)
            For Each werkgever In lst_WerkGevers.SelectedItems
                Fase = 406
                AdmNr = werkgever.Substring(0, 3)
                ErBnaam = AdmNr
                Fase = 407
                If Not Directory.Exists(TijdelijkeMap & "\" & AdmNr) Then
                    Fase = 408
                    Directory.CreateDirectory(TijdelijkeMap & "\" & AdmNr)
                End If
                Fase = 410
                For Each bestand In Directory.EnumerateFiles(Pad & AdmNr)
                    File.Copy(bestand, TijdelijkeMap & "\" & AdmNr & "\" & bestand.Substring(Pad.Length + 4), True)
                Next
                Fase = 411
                pb.PerformStep()
                Refresh()
            Next
            Fase = 420
            Zipper = New C1ZipFile ''maakt een nieuwe zip-file aan
            Zipper.Create(Zipnaam)
            Fase = 422
            If wachtwoord.Trim() <> "" Then
                Zipper.Password = wachtwoord.Trim
            Else
                Zipper.Password = Nothing
            End If
            Fase = 424
            pb.PerformStep()
            Refresh()
            Zipper.Entries.AddFolder(TijdelijkeMap, "*.*", True)   ''hierdoor wordt de zipfile gemaakt. Alle subdirectories en bestanden komen in "gezipt"
            Fase = 425
            Thread.Sleep(2000)
            Fase = 426
            pb.PerformStep()
            Refresh()
            Try
                Fase = 427
                System.IO.Directory.Delete(TijdelijkeMap, True)
            Catch exd As Exception

            End Try
            Fase = 499
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - DoeC1ZipVeel"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Asks which restore screen to open and hands control over to it.
    ''' </summary>
    Private Sub cmd_TerugCopieren_Click(sender As Object, e As EventArgs) Handles cmd_TerugCopieren.Click
        Dim keuzeMessage As String
        Dim myInputBox As New InputBox
        Dim antwoordTerugzetten As String = ""

        Dim CopierenTeruggaan As frm_CopierenTerug
        Dim unzip As frm_Unzip
        Try
            Fase = 0
            ErBnaam = ""
            keuzeMessage = "Maak uw keuze:" & Environment.NewLine & Environment.NewLine & _
                            "1 - Niet gezipte administraties terugzetten" & Environment.NewLine & _
                            "2 - Gezipte administraties terugzetten"
            myInputBox.OnlyNumbers = True
            ' The prompt repeats until the answer is 1 or 2; Cancel leaves without hiding this
            ' form.
            Do Until antwoordTerugzetten = "1" Or antwoordTerugzetten = "2"
                If myInputBox.ShowDialog("Administraties terugzetten", keuzeMessage, "1", antwoordTerugzetten, False, 0, 0) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            Loop
            ' This form is only hidden, not closed, so it and its settings stay in memory while
            ' the restore screen is open.
            Me.Visible = False
            If antwoordTerugzetten = "1" Then
                CopierenTeruggaan = New frm_CopierenTerug
                CopierenTeruggaan.Show()
            Else
                unzip = New frm_Unzip
                unzip.Show()
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_TerugCopieren_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each time the list gets focus, a new number search starts from empty.
    ''' </summary>
    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Dim useSearch As Boolean = False
    ''' <summary>
    ''' Navigation keys switch the number search off for the following KeyUp, so moving through the
    ''' list does not reselect by the typed digits; any other key switches it on.
    ''' </summary>
    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or _
                e.KeyCode = Keys.Down Or _
                e.KeyCode = Keys.Left Or _
                e.KeyCode = Keys.Right Or _
                e.KeyCode = Keys.PageDown Or _
                e.KeyCode = Keys.PageUp Or
                e.KeyCode = Keys.Home Or
                e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Only digits are collected; marking them handled stops the listbox's own
            ' first-character jump from moving the selection.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' From the third digit on, the selection is cleared and SelectItem gets the whole
            ' typed text and 3; digits keep accumulating until the list gets focus again.
            If searchFor.Length >= 3 And useSearch = True Then
                lst_WerkGevers.SelectedIndex = -1
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' Any selection change enables the action button, even one that leaves nothing
            ' selected.
            cmd_ZipSelectie.Enabled = True
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's list with the first three characters of every list entry or only of the
    ''' selected ones, in list order.
    ''' </summary>
    Private Sub GetDirectories(ByRef listAdministraties As List(Of objListWerkGever), alleAdministraties As Boolean)
        Dim Werkgever As objListWerkGever
        Dim i As Integer
        Dim objWerkgever As objListWerkGever
        Dim werkgeverNaam As String
        Try
            Fase = 0
            ErBnaam = ""
            If alleAdministraties Then
                For i = 0 To lst_WerkGevers.Items.Count - 1
                    Werkgever = New objListWerkGever
                    Werkgever.nummer = lst_WerkGevers.Items(i).ToString.Substring(0, 3)
                    listAdministraties.Add(Werkgever)
                Next
            Else
                For Each werkgeverNaam In lst_WerkGevers.SelectedItems
                    objWerkgever = New objListWerkGever
                    objWerkgever.nummer = werkgeverNaam.Substring(0, 3)
                    listAdministraties.Add(objWerkgever)
                Next
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - GetDirectories"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a zip with System.IO.Compression instead of C1Zip and without a password. It stages
    ''' the administrations in a per-login temp folder under Pad, zips that into Pad under the
    ''' target's file name, copies the zip to fileName, then removes both temporary items.
    ''' </summary>
    Private Function CreateZipFile(listAdministaties As List(Of objListWerkGever), fileName As String) As Boolean
        Dim tempDir = Pad & "temp" & gebruiker.loginNaam & "\"
        Try
            Fase = 0
            ErBnaam = ""

            'copieer eerst alle administraties naar een tijdelijk pad.
            If System.IO.File.Exists(fileName) Then
                ' Only Yes deletes the existing file; No and Cancel both return False and leave it
                ' untouched.
                Dim overWriteFileYesNo = MessageBox.Show("Er bestaat al een zip-bestand met deze naam. Wilt u dit bestand overschrijven?", ApplicationTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                If overWriteFileYesNo = System.Windows.Forms.DialogResult.Yes Then
                    System.IO.File.Delete(fileName)
                Else
                    Return False
                End If
            End If

            System.IO.Directory.CreateDirectory(tempDir)
            For Each Administratie In listAdministaties
                System.IO.Directory.CreateDirectory(tempDir & Administratie.nummer)
                For Each bestand In System.IO.Directory.EnumerateFiles(Pad & Administratie.nummer)
                    System.IO.File.Copy(bestand, tempDir & Administratie.nummer & "\" & bestand.Substring(Pad.Length + 4), True)
                Next
            Next

            ' The intermediate zip takes the part after the last backslash, so fileName D:\Z\x.zip
            ' is first written as Pad & x.zip.
            System.IO.Compression.ZipFile.CreateFromDirectory(tempDir, Pad & fileName.Substring(fileName.LastIndexOf("\") + 1))
            System.IO.File.Copy(Pad & fileName.Substring(fileName.LastIndexOf("\") + 1), fileName)

            My.Computer.FileSystem.DeleteDirectory(tempDir, _
                    Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                    Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, _
                    Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)

            System.IO.File.Delete(Pad & fileName.Substring(fileName.LastIndexOf("\") + 1))

            Return True

        Catch ex As Exception
            ' On failure the temp folder and the intermediate zip are removed if the temp folder
            ' exists, and False is returned.
            If System.IO.Directory.Exists(tempDir) Then

                My.Computer.FileSystem.DeleteDirectory(tempDir, _
                        Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                        Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, _
                        Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)

                System.IO.File.Delete(Pad & fileName.Substring(fileName.LastIndexOf("\") + 1))
            End If
            ErModule = "LogiZip - frm_Copieren - CreateZipFile"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The signature fits a Predicate(Of objListWerkGever) for list searches; it matches when
    ''' nummer contains administratieNummer anywhere, so 12 matches both 012 and 120.
    ''' </summary>
    Private Function FindAdministratie(ByVal administratie As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If administratie.nummer.IndexOf(administratieNummer) <> -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - FindAdministratie"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the unzip screen and then hides this form.
    ''' </summary>
    Private Sub cmd_Unzip_Click(sender As Object, e As EventArgs)
        Try
            Fase = 0
            ErBnaam = ""
            Dim unzip As New frm_Unzip
            unzip.Show()
            Me.Visible = False
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_Unzip_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Entries are nummer, a space and naam; every action takes the first three characters as the
    ''' folder number, so each nummer has to be three characters long.
    ''' </summary>
    Private Sub FillListWerkgevers()
        Dim i As Integer
        Dim geg As New objListWerkGever

        Try
            Fase = 0
            ErBnaam = ""
            lst_WerkGevers.Items.Clear()
            listWerkGevers = geg.ReadFile(instellingen, gebruiker, "")
            ' The order follows rdb_WerkGeverNummer.Checked as it stands at the moment of the
            ' call.
            geg.Sorteer(listWerkGevers, rdb_WerkGeverNummer.Checked)
            For Each objList In listWerkGevers
                i = i + 1
                Me.lst_WerkGevers.Items.Add(objList.nummer & " " & objList.naam)
            Next
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checking Op naam unchecks Op nummer, so this runs for either choice; the list is rebuilt,
    ''' which drops the selection, and the order is stored as 0 or 1.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            FillListWerkgevers()
            If rdb_WerkGeverNummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Inverts the selection item by item: entries found among the selected ones by their text are
    ''' deselected and all others selected, so items with identical text are treated as one.
    ''' </summary>
    Private Sub cmd_SelectieSwitch_Click(sender As Object, e As EventArgs) Handles cmd_SelectieSwitch.Click
        Dim selected As Boolean = False
        Dim n As Integer
        Dim j As Integer
        Try
            Fase = 0
            ErBnaam = ""
            For n = 0 To lst_WerkGevers.Items.Count - 1
                For j = 0 To lst_WerkGevers.SelectedItems.Count - 1
                    If lst_WerkGevers.SelectedItems.Item(j).ToString = lst_WerkGevers.Items(n).ToString Then
                        lst_WerkGevers.SetSelected(n, False)
                        selected = True
                        Exit For
                    End If
                Next j
                If selected Then
                Else
                    lst_WerkGevers.SetSelected(n, True)
                End If
                selected = False
            Next n
            ' The action button follows the result and is disabled when nothing remains selected.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                cmd_ZipSelectie.Enabled = False
            Else
                cmd_ZipSelectie.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_SelectieSwitch_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the .fix and .kop files from the top of Pad, then each selected administration folder
    ''' into Bestemming\number, overwriting existing files; Bestemming has to end in a backslash.
    ''' </summary>
    Private Sub ActieIsKopieren()
        Dim AdmNr As String

        Try
            Cursor = Cursors.WaitCursor

            For Each Bestand2 In Directory.EnumerateFiles(Pad, "*.fix")

                ' Substring(Pad.Length) leaves just the file name, so C:\LS\a.fix becomes a.fix.
                File.Copy(Bestand2, Bestemming & Bestand2.Substring(Pad.Length), True)

            Next

            For Each Bestand2 In Directory.EnumerateFiles(Pad, "*.kop")

                File.Copy(Bestand2, Bestemming & Bestand2.Substring(Pad.Length), True)

            Next

            For Each werkgever As String In lst_WerkGevers.SelectedItems
                AdmNr = werkgever.Substring(0, 3)
                If Not Directory.Exists(Bestemming & AdmNr) Then
                    Directory.CreateDirectory(Bestemming & AdmNr)
                End If
                For Each Bestand In Directory.EnumerateFiles(Pad & AdmNr)

                    File.Copy(Bestand, Bestemming & AdmNr & "\" & Bestand.Substring(Pad.Length + 4), True)

                Next
            Next
            MessageBox.Show("Geselecteerde administraties zijn gekopieerd", ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            ErModule = "LogiZip - frm_Copieren - Sub ActieIsKopieren"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' False clears every selection and disables the list, the sort choice and the action and
    ''' invert buttons; True enables them again without restoring any selection.
    ''' </summary>
    Private Sub SetControls(controlStatus As Boolean)
        Dim i As Integer
        Try
            Fase = 0
            ErBnaam = ""
            If controlStatus = False Then
                For i = 0 To lst_WerkGevers.Items.Count - 1
                    lst_WerkGevers.SetSelected(i, False)
                Next
                cmd_ZipSelectie.Enabled = False
                lst_WerkGevers.Enabled = False
                cmd_SelectieSwitch.Enabled = False
                grp_Werkgevers.Enabled = False
            Else
                lst_WerkGevers.Enabled = True
                cmd_ZipSelectie.Enabled = True
                cmd_SelectieSwitch.Enabled = True
                grp_Werkgevers.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - SetControls"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every PDF file in the one selected administration folder and reports how many were
    ''' removed; any error shows a general message and the user can carry on.
    ''' </summary>
    Private Sub BtnRemovePDF_Click(sender As Object, e As EventArgs) Handles BtnRemovePDF.Click
        Try
            Dim di As DirectoryInfo
            Dim fi As FileInfo
            Dim sMap As String
            Dim j As Integer
            Dim RecordsFound As Integer

            If lst_WerkGevers.SelectedItems.Count <> 1 Then
                Fase = 5
                MessageBox.Show("Selecteer eerst 1 administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                lst_WerkGevers.Focus()
                Exit Sub
            End If
            ' Names are stored from index 1 up, and index 0 stays empty.
            Dim FType() As String = New String(0 To 10000) {}
            ' Text is the selected entry, so its first three characters give the folder Pad &
            ' number.
            sMap = Pad & lst_WerkGevers.Text.Substring(0, 3)
            di = New DirectoryInfo(sMap)
            For Each fi In di.GetFiles("*.pdf")
                RecordsFound += 1
                FType(RecordsFound) = fi.Name
            Next
            If RecordsFound > 0 Then
                For j = 1 To RecordsFound
                    ErBnaam = sMap & "\" & FType(j)
                    Kill(sMap & "\" & FType(j))
                Next
            End If
            MessKop = "LogiSal Pdf verwijderen"
            MessBody = "Er zijn " & RecordsFound.ToString & " PDF bestanden verwijderd."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - BtnRemovePDF_Click"
            MessKop = "LogiSal Fout"
            MessBody = "Fout in verwijderen pdf bestanden. U kunt wel doorwerken"
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Err.Clear()
            Exit Sub
        End Try
    End Sub

    Private Sub txt_Bestemming_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub rdb_Zip_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Zip.CheckedChanged
        ZipOfKopieer()
    End Sub

    Private Sub rdb_Kopieer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Kopieer.CheckedChanged
        ZipOfKopieer()
    End Sub
    ''' <summary>
    ''' In zip mode the button reads ZIP and the password box is shown; in copy mode it reads
    ''' Kopieer and the box is hidden.
    ''' </summary>
    Private Sub ZipOfKopieer()
        Try
            If rdb_Zip.Checked Then
                cmd_ZipSelectie.Text = "&ZIP"
                chk_Ww.Visible = True
            Else
                cmd_ZipSelectie.Text = "&Kopieer"
                chk_Ww.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - ZipOfKopieer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same destination choice and checks as cmd_ZipSelectie_Click, but zips with a fixed
    ''' password and no prompt, and the final message says so. In copy mode it copies without any
    ''' password.
    ''' </summary>
    Private Sub btnZipHelpdesk_Click(sender As Object, e As EventArgs) Handles btnZipHelpdesk.Click
        Dim DirName As String
        Try
            Fase = 130
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                Fase = 104
                MessageBox.Show("Selecteer eerst administraties" & Environment.NewLine & _
                "Klik op een administratie om deze te kiezen" & Environment.NewLine & _
                "Ctrl-Klik om er een willekeurige andere administratie bij te kiezen." & _
                Environment.NewLine & "Shift-Klik om een groep te kiezen.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                lst_WerkGevers.Focus()
                Exit Sub
            End If

            Fase = 105
            fbd_DirBestemming.SelectedPath = Bestemming
            If rdb_Kopieer.Checked Then
                fbd_DirBestemming.Description = "Kies de map waarin de kopie wordt opgeslagen."
            Else
                fbd_DirBestemming.Description = "Kies de map waarin de zip wordt opgeslagen."
            End If
            If fbd_DirBestemming.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Bestemming = fbd_DirBestemming.SelectedPath & "\"
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = Bestemming
                Else
                    instellingen.copieerAdres = Bestemming
                End If
                If Controles(True) = False Then Exit Sub
                Fase = 375
                DirName = fbd_DirBestemming.SelectedPath
                If DirName.Substring(DirName.Length - 1) <> Pad.Substring(Pad.Length - 1) Then
                    DirName = DirName & Pad.Substring(Pad.Length - 1)
                End If
                If Pad = DirName Then
                    MessageBox.Show("U mag de map van LogiSal zelf niet selecteren. Kies een andere bestemming.", "Niet gelukt", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If rdb_Kopieer.Checked Then
                    ActieIsKopieren()
                Else
                    ActieIsZippen("<HELPDESK_ZIP_PASSWORD>", True)
                End If

            End If
            Exit Sub
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - btnZipHelpdesk_Click"
            ErPres()
        End Try
    End Sub
End Class
