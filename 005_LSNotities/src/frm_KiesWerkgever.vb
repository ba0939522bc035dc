Imports System.IO
Imports LogiSal.GeneralFunctions
Imports LogiSal
''' <summary>
''' Shows the employer list, lets the user filter it, sort it and jump through it by typing digits,
''' and on Print gathers the chosen employer's notes and its employees' notes into an objNotities
''' handed to frm_PrintNotities. Load runs the start routines once, restores both sort choices from
''' instellingen, then fills and sizes the list. The list is read from file only once into
''' listWerkGevers, which both the search filter and re-sorting reuse. Selecting an item sets the
''' shared wgNaam, WgNr and instellingen.werkGeverLaatstGeopend, which the Print path and its file
''' paths rely on. Print runs in a fixed order: access check, LeesWgStam, LeesEmpDex,
''' WerkNemerSorteer, then GetDataForPrint, which reads WG, EmpDex and EmpLaatste, none of which
''' this form sets itself.
''' </summary>
Public Class frm_KiesWerkgever
    ''' <summary>
    ''' Cache of every employer, filled on the first FillListWerkgevers call; the search filter
    ''' always runs against this full list, not against the subset on screen.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed into the list box since it last got focus; KeyUp jumps once at least three have
    ''' been collected.
    ''' </summary>
    Private searchFor As String

    ''' <summary>
    ''' Set by KeyDown and read by KeyUp: navigation keys set it to False so arrow and paging moves
    ''' do not trigger the digit jump.
    ''' </summary>
    Private useSearch As Boolean = False

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0
            ErBNaam = ""

            LogiSal.GeneralFunctions.QuitApplication()

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub


    Private Sub frm_KiesWerkgever_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0
            ErBNaam = ""

            ' Only for the multiUser value tested here are the last-opened and sort-order settings
            ' copied from instellingen onto gebruiker, the object WriteFile receives.
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                GeneralFunctions.gebruiker.werkGeverLaatstGeopend = GeneralFunctions.instellingen.werkGeverLaatstGeopend
                GeneralFunctions.gebruiker.werkGeverVolgorde = GeneralFunctions.instellingen.werkGeverVolgorde
                GeneralFunctions.gebruiker.werkNemerLaatstGeopend = GeneralFunctions.instellingen.werkNemerLaatstGeopend
                GeneralFunctions.gebruiker.werkNemerVolgorde = GeneralFunctions.instellingen.werkNemerVolgorde
            End If

            ' Runs on every close, whatever the multiUser value.
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - frm_KiesWerkgever_FormClosing"
            ErPres()
        End Try
    End Sub
    Private Sub frm_KiesWerkgever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBNaam = ""
            ' Enter is turned into Tab so Return steps through the controls; KeyPreview on the
            ' form lets this handler see keys before the focused control does.
            If e.KeyCode = Keys.Return Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Exit Sub
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then

                ' F1 and F2 both open the same help page.
                Dim helpFile = "Notities.htm"
                Help.ShowHelp(Me, "http://www.helpdesk.example/html/helpdesk/", helpFile)
            End If
        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - frm_KiesWerkgever_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkgever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBNaam = ""

            ' StarterAlGedaan makes the start routines run only once, even if this form loads
            ' again.
            If StarterAlGedaan = False Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If

            ' "0" means sort by number and any other value means sort by name. When this checks
            ' rdb_WerkGeverNummer, its CheckedChanged handler fires and fills the list once before
            ' the explicit fill below.
            If GeneralFunctions.instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If


            If GeneralFunctions.instellingen.werkNemerVolgorde = "0" Then
                rdb_WerkNemerNummer.Checked = True
                rdb_WerkNemerNaam.Checked = False
            Else
                rdb_WerkNemerNummer.Checked = False
                rdb_WerkNemerNaam.Checked = True
            End If

            ' Vullen WerkGeverList
            FillListWerkgevers()

            'Positionering en hoogte van het formulier en de listbox
            SetFormHeightControls()
        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - frm_KiesWerkgever_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from the search result if one is given, otherwise from the cache, and
    ''' reselects the last-opened employer. With no argument the file is read only while the cache
    ''' is empty, so an empty file is read again on every call.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Try
            Fase = 0
            ErBNaam = ""
            Dim lastIndex As Integer
            Dim objWg As New objListWerkGever

            lst_WerkGevers.Items.Clear()

            Dim listToSort As List(Of objListWerkGever)
            If listWerkGeversFromSearch Is Nothing Then

                ' maar 1x inlezen.
                If listWerkGevers.Count = 0 Then
                    ' listToSort refers to the cache itself, so the order Sorteer leaves in it is
                    ' the cache's order from then on.
                    listWerkGevers = objWg.ReadFile(GeneralFunctions.instellingen, GeneralFunctions.gebruiker, "")
                    listToSort = listWerkGevers
                Else
                    listToSort = listWerkGevers
                End If
            Else
                ' A FindAll result is a separate list, so sorting it leaves the cache's order
                ' alone.
                listToSort = listWerkGeversFromSearch
            End If


            ' Sorteer receives the list and returns nothing, so the order shown is whatever it
            ' leaves in listToSort.
            objWg.Sorteer(listToSort, rdb_WerkGeverNummer.Checked)
            Dim counter As Integer = 0
            ' counter is 1-based, so counter - 1 is the list box index: a match on the third item
            ' gives lastIndex 2. With no match lastIndex stays 0 and the first item is selected.
            For Each plaatsgeig As objListWerkGever In listToSort

                counter += 1
                lst_WerkGevers.Items.Add($"{plaatsgeig.nummer} {plaatsgeig.naam}")
                If plaatsgeig.nummer = GeneralFunctions.instellingen.werkGeverLaatstGeopend Then
                    lastIndex = counter - 1
                End If

            Next

            If lst_WerkGevers.Items.Count > 0 Then
                ' Clear set the index to -1, so this always raises SelectedIndexChanged. After
                ' filtering, that makes the match that gets selected the new
                ' werkGeverLaatstGeopend.
                lst_WerkGevers.SelectedIndex = lastIndex
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only rdb_WerkGeverNummer is handled, and choosing by name unchecks it, so either choice
    ''' lands here. The new order is stored as "0" (number) or "1" (name).
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            Fase = 0
            ErBNaam = ""


            WerkGeverSorteer(rdb_WerkGeverNummer.Checked)
            txt_ZoekWg_TextChanged(txt_ZoekWg, EventArgs.Empty)
            If rdb_WerkGeverNummer.Checked Then
                GeneralFunctions.instellingen.werkGeverVolgorde = "0"
            Else
                GeneralFunctions.instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Dim notities As New objNotities()
        Try
            Fase = 0
            ErBNaam = ""
            ' Without a selection nothing is read or printed.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show($"Selecteer een administratie.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Cursor op Wait
            Cursor = Cursors.WaitCursor

            'Check administraties
            If CheckIfToegang() = False Then
                Cursor = Cursors.Default
                Exit Sub
            End If


            ' The checkbox state goes into the shared OntslagenWgMeenemen before the employer and
            ' employee reads below.
            OntslagenWgMeenemen = chk_OntslagenMeenemen.Checked

            LeesWgStam()

            'Lees Dexter
            LeesEmpDex()

            ' Employee order follows the radio button at the moment Print is clicked.
            WerkNemerSorteer(rdb_WerkNemerNummer.Checked)

            'Vul class voor printen
            GetDataForPrint(notities)

            Dim frmPrint As New frm_PrintNotities
            frmPrint.SetPrintData = notities
            ' The form is hidden, not closed, so FormClosing and its settings save do not run when
            ' the print form opens.
            Me.Visible = False
            frmPrint.Show()
            'Cursor op Default
            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - cmd_Print_Click"
            ErPres()
            'Cursor op Default
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns False after telling the user when the multiUser value tested here is set and the
    ''' first three characters of the selected item equal any of gebruiker's four blocked
    ''' administrations. Items are built as "nummer naam", so an item "012 Bakkerij" is compared as
    ''' "012". An exception also returns False, which stops Print.
    ''' </summary>
    Private Function CheckIfToegang() As Boolean

        Try
            Fase = 0
            ErBNaam = ""

            If instellingen.multiUser = "199959" Then
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show($"U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False

                End If
            End If

            Return True

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - cmd_Print_Click"
            ErPres()
            Return False
        End Try

    End Function
    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBNaam = ""

            ' Focus entering the list clears the typed digits, so each visit starts a new number.
            searchFor = ""

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBNaam = ""

            ' Navigation keys turn the digit jump off; any other key turns it on for the KeyUp
            ' that follows.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub
#Region "keypress lijst"
    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress

        Try
            ' Digits are collected and marked handled so the list box's own type-ahead does not
            ' also move the selection. Other characters pass through.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBNaam = ""

            ' searchFor is not cleared here, so further digits lengthen it until focus leaves and
            ' returns. Typing 0, 1, 2 calls SelectItem with "012" and 3.
            If searchFor.Length >= 3 And useSearch Then
                Call SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub
#End Region

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBNaam = ""

            Fase = 0
            ErBNaam = ""


            If instellingen.multiUser = "199959" Then

                ' On a blocked employer the fields below are not updated, so WgNr keeps the
                ' previous employer's number; CheckIfToegang repeats the test when Print is
                ' clicked.
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show($"U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If

            End If
            ' wgNaam keeps the full item text and WgNr its first three characters.
            ' werkGeverLaatstGeopend lets FillListWerkgevers reselect this employer after a
            ' re-sort or search.
            wgNaam = lst_WerkGevers.SelectedItem.ToString
            WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString().Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills notities with one entry per EmpDex position from 1 to EmpLaatste, in that order. Each
    ''' entry is built from Emp, read after LeesEmpStam is called for that position.
    ''' </summary>
    Private Sub GetDataForPrint(ByRef notities As objNotities)

        Try
            Fase = 0
            ErBNaam = ""

            'header 
            If rdb_WerkNemerNummer.Checked = True Then
                notities.header = $"Notities gesorteerd op nummer"

            Else
                notities.header = $"Notities gesorteerd op naam"
            End If

            notities.werkGever = $"{WgNr} {WG(1)}"
            notities.meldingBereken = If(WG(6).Length <> 0, WG(6), "")
            notities.meldingNieuweWerkNemer = If(WG(19).Length <> 0, WG(19), "")

            ' Paths are Pad, a folder named after WgNr, then the file: for WgNr "012" this is Pad
            ' & "012\012te.dat". For EmpNr "0034" the employee file below is "012\012TE0034.dat".
            notities.notitiesWerkGever = ReadNotitiesWerkgever($"{Pad}{WgNr}\{WgNr}te.dat")

            For i As Integer = 1 To EmpLaatste

                ' EmpNr is the first four characters of the EmpDex entry and is set before
                ' LeesEmpStam is called.
                EmpNr = EmpDex(i).Substring(0, 4)

                LeesEmpStam()
                Dim notitiesWerkNemers = New objNotitiesWerkNemer()
                notitiesWerkNemers.werkNemerNummer = EmpNr
                notitiesWerkNemers.werkNemerNaam = SamenstellenNaamWerknemer()
                ' Takes the second character of Emp(11): " V" gives "V". A field of one character
                ' or fewer gives "".
                notitiesWerkNemers.werkNemerGeslacht = If(Emp(11).Length > 1, Emp(11).Substring(1, 1), "")
                notitiesWerkNemers.werkNemerAfdeling = Emp(17)
                notitiesWerkNemers.werkNemerBsn = Emp(9)
                notitiesWerkNemers.werkNemerGeboortedatum = Emp(10)
                notitiesWerkNemers.werkNemerInDienst = Emp(14)
                notitiesWerkNemers.werkNemerUitDienst = GetDatumUitDienst()
                notitiesWerkNemers.werkNemerOntslag = GetDatumOntslag()
                ' Emp(20) is also stored on its own in werkNemerOpmerkingenBereken and is the
                ' fallback when there is no notes file.
                notitiesWerkNemers.werkNemerOpmerkingen = ReadNotitiesWerkNemer($"{Pad}{WgNr}\{WgNr}TE{EmpNr}.dat")
                notitiesWerkNemers.werkNemerOpmerkingenBereken = Emp(20)

                notities.notitiesWerkNemers.Add(notitiesWerkNemers)


            Next

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - GetDataForPrint"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the file into the hidden rich text box and returns its plain text. A missing file
    ''' gives "". LoadFile(String) expects RTF, so other content throws and ends in the catch, which
    ''' also returns "".
    ''' </summary>
    Private Function ReadNotitiesWerkgever(bestand As String) As String
        Dim tekst As String = ""

        Try
            Fase = 0
            ErBNaam = bestand

            If Not File.Exists(ErBNaam) Then
                Return ""
            End If

            rtb_OpmerkingenWerkGever.LoadFile(ErBNaam)


            Return rtb_OpmerkingenWerkGever.Text

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - ReadNotitiesWerkgever"
            ErPres()
            Return ""
        End Try

    End Function

    Private Function SamenstellenNaamWerknemer() As String
        Dim naam As String
        Try
            Fase = 0
            ErBNaam = ""

            Fase = 10
            ' Overwrites the shared Emp(2) with a space-padded copy, asking AddCharToString for a
            ' length 11 more than before, so the ten-character Substring below has enough text.
            Emp(2) = LogiSal.GeneralFunctions.AddCharToString(Emp(2), " ", Emp(2).Length + 11, 1, 0)
            ' The first ten characters are the initials and the rest is the tussenvoegsel. For
            ' "J.P.      van", voorletters is "J.P." and tussenvoegsel is " van", so the name gets two
            ' spaces before "van".
            Dim voorletters As String = Emp(2).Substring(0, 10).Trim
            Dim tussenvoegsel As String = " " & Mid(Emp(2), 11, Len(Emp(2)) - 10).Trim


            naam = $"{Emp(1).Trim} {voorletters} {tussenvoegsel}"


        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - SamenstellenNaamWerknemer"
            ErPres()
            Return ""
        End Try
        Return naam
    End Function

    ''' <summary>
    ''' Returns the notes file's text. Emp(20) is returned trimmed when the file is missing, and
    ''' untrimmed when the file holds only whitespace.
    ''' </summary>
    Private Function ReadNotitiesWerkNemer(bestand As String) As String
        Dim tekst As String = ""

        Try
            Fase = 0
            ErBNaam = bestand

            If Not File.Exists(ErBNaam) Then
                Return $"{Emp(20).Trim}"
            End If

            rtb_OpmerkingenWerkNemer.LoadFile(ErBNaam)

            If rtb_OpmerkingenWerkNemer.Text.Trim.Length <> 0 Then
                tekst = rtb_OpmerkingenWerkNemer.Text
            Else
                tekst = Emp(20)
            End If


            Return tekst

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - ReadNotitiesWerkNemer"
            ErPres()
            Return ""
        End Try

    End Function

    Private Function GetDatumUitDienst() As String

        Try
            Fase = 0
            ErBNaam = ""
            Dim datumOntslag As String

            ' Emp(19) is returned unchanged unless it starts with "00" or "__", which give "":
            ' "00-00-0000" returns "". A field shorter than two characters throws and also returns
            ' "".
            If Emp(19).Substring(0, 2) <> "00" And Emp(19).Substring(0, 2) <> "__" Then
                datumOntslag = Emp(19)
            Else
                datumOntslag = ""
            End If
            Return datumOntslag
        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - GetDatumUitDienst"
            ErPres()
            Return ""
        End Try

    End Function
    Private Function GetDatumOntslag() As String

        Try
            Fase = 0
            ErBNaam = ""
            Dim afmeldingCode As String

            ' Same rule as GetDatumUitDienst, applied to Emp(15).
            If Emp(15).Substring(0, 2) <> "00" And Emp(15).Substring(0, 2) <> "__" Then
                afmeldingCode = Emp(15)
            Else
                afmeldingCode = ""
            End If
            Return afmeldingCode
        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - GetDatumOntslag"
            ErPres()
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Sizes the list box from the cached employer count, not from a filtered count. Fewer than 11
    ''' employers give 147, 30 or more give 400, and in between each employer above 9 adds 12: 20
    ''' employers give 147 + 12 × 11 = 279. The groups sit 20 below the list, the checkbox 10 below
    ''' the groups, and the form is 145 taller than the groups' top.
    ''' </summary>
    Private Sub SetFormHeightControls()


        Try
            Dim lbPositie As Integer = 12 ' steps listbox
            Dim UseLstBoxOnlyForScroll As Boolean = False
            Dim clientHeight As Integer


            Fase = 0
            ErBNaam = ""

            If listWerkGevers.Count < 11 Then
                lst_WerkGevers.Height = 147
                UseLstBoxOnlyForScroll = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                UseLstBoxOnlyForScroll = True
            Else
                clientHeight = listWerkGevers.Count - 9
                lst_WerkGevers.Height = 147 + (lbPositie * clientHeight)
                UseLstBoxOnlyForScroll = False
            End If


            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_WerknemersPrint.Top = grp_Werkgevers.Top
            chk_OntslagenMeenemen.Top = grp_Werkgevers.Top + grp_Werkgevers.Height + 10
            Me.Height = grp_Werkgevers.Top + 145

            If UseLstBoxOnlyForScroll Then

                Dim ActiveScreen As Screen = Screen.FromControl(Me)

                If UseLstBoxOnlyForScroll Then
                    ' Only the vertical position changes, centring the tallest form in the working
                    ' area's height; X is kept.
                    Me.Location = New System.Drawing.Point(Me.Location.X, CInt(ActiveScreen.WorkingArea.Height / 2 - Me.Height / 2))
                End If

            End If

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - SetFormHeightControls"
            ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            ' Empty text restores the full cached list; each other keystroke filters the full
            ' cache again, not the previous result.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim filtered As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(filtered)
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - txt_ZoekWg_TextChanged"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Matches when the search text occurs anywhere in the number or the name, ignoring case
    ''' through ToUpper: "12" matches number "012" and the name "Bakkerij 12". An employer whose
    ''' naam equals Nothing is always excluded, even if its number matches.
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBNaam = ""

            If werkGever.naam = Nothing Then
                Return False
            End If

            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            ErModule = "Notities - frm_KiesWerkgever - FindWerkGevers"
            ErPres()
            Return False
        End Try

    End Function
End Class
