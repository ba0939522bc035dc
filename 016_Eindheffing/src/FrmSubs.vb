Imports System.IO
Imports System.Windows.Forms
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' FrmSubs gathers one booking and appends it as a quoted, comma-separated line to the chosen
''' employer's SUBS.DAT file. Loading the form fills the category list and, through the order radio
''' buttons, the employer list. Choosing an employer loads its data with LeesWgStam, LeesEmpDex and
''' SubsHaal. OK validates the fields, checks for a repeat booking against what SubsHaal read, then
''' writes. The form relies on shared state outside the class (WgNr, VorigeWG, SB, SBlaatste,
''' PerDatum, instellingen), so SubsHaal must run for the current WgNr before a booking or a history
''' view.
''' </summary>
Public Class FrmSubs

    ''' <summary>
    ''' Filled by FillListWerkgevers from objListWerkGever.ReadFile and sorted in place. List1 shows
    ''' its entries in the same order, so a list index matches a position here.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    Private searchFor As String
    Private useSearch As Boolean = False

    ''' <summary>
    ''' Saves the selection and sort order into instellingen before calling SluitEindHeffingen, so
    ''' the next load can restore them.
    ''' </summary>
    Private Sub FrmSubs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Fase and ErBnaam are shared values reset at the start of every handler and updated
            ' as work proceeds, so they hold the last step reached when a Catch block sets
            ' ErModule and calls ErPres.
            Fase = 0
            ErBnaam = ""
            If List1.SelectedItems.Count <> 0 Then
                ' List items start with the employer number, so the first three characters are
                ' stored as the last opened employer. FillListWerkgevers later compares this with
                ' werkgever.nummer to reselect it.
                instellingen.werkGeverLaatstGeopend = List1.SelectedItem.ToString.Substring(0, 3)
            End If
            ' "0" means ordering by number and anything else means by name. FrmSubs_Load reads it
            ' back with Val, so an empty setting also means by number.
            If OptNr0.Checked = True Then
                instellingen.werkGeverVolgorde = "0"

            Else
                instellingen.werkGeverVolgorde = "1"
            End If
            SluitEindHeffingen()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - FrmSubs_FormClosed"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' KeyPreview is on, so this sees keys before the focused control does.
    ''' </summary>
    Private Sub FrmSubs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so the user walks through the fields in TabIndex order.
            ' Marking it handled stops the focused control from also acting on Enter.
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            End If
            ' F1 and F2 both open the help page whose name comes from HelpAdres.
            If e.KeyCode = System.Windows.Forms.Keys.F2 Or e.KeyCode = System.Windows.Forms.Keys.F1 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/" & HelpAdres)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - FrmSubs_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the fixed texts and defaults, then restores the saved order. Setting the radio
    ''' buttons is what fills the employer list.
    ''' </summary>
    Private Sub FrmSubs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            VorigeWG = ""
            Oude = "Dit onderdeel is bedoeld om subsidies die niet loon-gerelateerd zijn toch "
            Oude = Oude & "mee te kunnen nemen in de aangifte Loonheffing."
            Oude = Oude & vbCr
            Oude = Oude & "De afdrachtverminderingen Lage Lonen, Langdurig Werklozen, Onderwijs en "
            Oude = Oude & "Betaald Ouderschapsverlof kunt u berekenen via WERKNEMER tab SUBSIDIE."
            Oude = Oude & "Deze zijn hier ook opgenomen omdat dat soms handig kan zijn."
            Oude = Oude & vbCr
            Oude = Oude & "Vul onderstaande velden in en klik op OK om te boeken."
            lblKop.Text = Oude
            Oude = ""
            ' Index 0 is a placeholder that CmdOpen_Click rejects, and the later Select Case tests
            ' each category by its list position, so inserting or reordering items changes which
            ' ones are refused.
            LstSubs.Items.Clear()
            LstSubs.Items.Add("Selecteer een categorie")
            LstSubs.Items.Add("3a Gereserveerd")
            LstSubs.Items.Add("3b Vervallen")
            LstSubs.Items.Add("3c Vervallen (Onderwijs)")
            LstSubs.Items.Add("3d Gereserveerd")
            LstSubs.Items.Add("3e Gereserveerd")
            LstSubs.Items.Add("3f Vervallen")
            LstSubs.Items.Add("3g Vervallen")
            LstSubs.Items.Add("3h Zeevaart")
            LstSubs.Items.Add("3i Gereserveerd")
            LstSubs.Items.Add("3m Speur en ontwikkelingswerk")
            LstSubs.SelectedIndex = 0
            GPeriode.Text = "01"
            MebPerDatum.Text = "01-01-" & ditJaar.ToString    ' neem standaard het eerste januari
            ' If the conversion fails, the error is ignored and the picker keeps its own value.
            Try
                DtpPerDatum.Value = CDatum("01-01-" & ditJaar.ToString, "00/00/0000")
            Catch ex As Exception

            End Try

            ' Checking a button that was unchecked raises its CheckedChanged, which runs
            ' OptNrAkties and so FillListWerkgevers and List1_Click. The designer leaves both
            ' buttons unchecked, so exactly one of these assignments fires that chain.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                OptNr0.Checked = True
                OptNr1.Checked = False
            Else
                OptNr1.Checked = True
                OptNr0.Checked = False
            End If
            ' Volg is reset here; CmdOpen_Click sets it again for each booking.
            Volg = 0
            WgNr = instellingen.werkGeverLaatstGeopend
            LeesWgStam()

        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - FrmSubs_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Ends the whole application through QuitApplication, not just this form.
    ''' </summary>
    Private Sub Cmdeind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - Cmdeind_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Validates in a fixed order and stops at the first failure, with focus on the offending
    ''' field. Only after all checks pass does it reload the employer file, test for a repeat and
    ''' append the new line.
    ''' </summary>
    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Dim sw As StreamWriter
        Dim sl, sy As Integer
        Dim CsvOut1 As String
        Try
            Fase = 0
            ErBnaam = ""
            LL.Items.Clear()
            ' Each check sets Fase to its step number, and to 800 plus that number while focus is
            ' moved, then back again.
            Fase = 2
            If LstSubs.SelectedIndex = 0 Then
                MsgBox("Selecteer een categorie.", , "Gegevens niet compleet.")
                Fase = 802
                Try
                    LstSubs.Focus()
                Catch ex As Exception

                End Try
                Fase = 2
                Exit Sub
            End If
            Fase = 4
            If TxtOmschr.Text = "" Then
                MsgBox("Geef een omschrijving.", , "Gegevens niet compleet.")
                Fase = 804
                Try
                    TxtOmschr.Focus()
                Catch ex As Exception

                End Try
                Fase = 4
                Exit Sub
            End If
            Fase = 6
            ' Val of an empty or non-numeric text is 0, so an empty amount is refused as well as a
            ' zero one. Negative amounts pass because GSubs allows a minus sign.
            If Val(GSubs.Text) = 0 Then
                MsgBox("Geef het bedrag van de afdrachtvermindering.", , "Gegevens niet compleet.")
                Fase = 806
                Try
                    GSubs.Focus()
                Catch ex As Exception

                End Try
                Fase = 6
                Exit Sub
            End If
            Fase = 8
            If Val(GPeriode.Text) = 0 Then
                MsgBox("Geef een periodenummer.", , "Gegevens niet compleet.")
                Fase = 808
                Try
                    GPeriode.Focus()
                Catch ex As Exception

                End Try
                Fase = 8
                Exit Sub
            End If
            Fase = 10
            ' Val reads only the leading digits, so a text starting "00/" is refused here. A text
            ' such as "31/02" passes on to the IsDate test below.
            If Val(MebPerDatum.Text) = 0 Then
                MsgBox("Geef de periodedatum.", , "Gegevens niet compleet.")
                Fase = 810
                Try
                    MebPerDatum.Focus()
                Catch ex As Exception

                End Try
                Fase = 10
                Exit Sub
            End If
            Fase = 12
            ' The masked text holds only day and month; the year comes from ditJaar. For "15/03"
            ' this gives "15/03/" followed by that year, and IsDate then rejects impossible days.
            PerDatum = MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString
            If IsDate(PerDatum) = False Then
                MsgBox("Datum klopt niet.", , "Gegevens niet correct.")
                Fase = 812
                MebPerDatum.Focus()
                Fase = 12
                Exit Sub
            End If
            Fase = 13
            ' Indices 1 to 7 and 9 are the reserved or lapsed categories, so only index 8 (3h
            ' Zeevaart) and index 10 (3m) go on to be booked.
            Select Case LstSubs.SelectedIndex
                Case 1, 2, 4, 3, 5, 6, 7, 9 'vervallen en gereserveerde zaken
                    MsgBox("U kunt geen gereserveerd of vervallen nummer kiezen", , "Gegevens niet correct.")
                    Fase = 813
                    Try
                        LstSubs.Focus()
                    Catch ex As Exception

                    End Try
                    Fase = 13
                    Exit Sub
            End Select
            Fase = 14
            Select Case LstSubs.SelectedIndex
                Case 10
                    If Val(GPeriode.Text) = 1 Then
                        Exit Select
                    End If
                    If Val(GPeriode.Text) = 1 Then Exit Select
                    Oude = "LogiSal past wel voorwaartse maar niet achterwaartse compensatie toe."
                    Oude = Oude & vbCr
                    Oude = Oude & "Ons advies is de afdrachtvermindering evenredig te verdelen over de tijdvakken die de belastingdienst aan geeft."
                    Oude = Oude & vbCr
                    Oude = Oude & "Na december kijkt u of er nog bedragen te verrekenen zijn. Dat bedrag boekt u dan (extra) in januari. LogiSal zal dat dan verdelen."
                    Oude = Oude & vbCr
                    Oude = Oude & vbCr
                    Oude = Oude & "U mag (van LogiSal) dus wel handmatig bedragen boeken in eerdere perioden."
                    Oude = Oude & vbCr
                    Oude = Oude & "Als u alles boekt in periode 1 dan verrekent LogiSal zoveel mogelijk in periode 1. De rest in periode 2 enz."
                    MsgBox(Oude, MsgBoxStyle.Information, "Afdrachtvermindering.")
            End Select
            Fase = 17
            If LstSubs.Text = "3g Arbo non-profit" And Val(GSubs.Text) > 0 Then
                Oude = "Vanaf 2005 mag u alleen maar negatieve bedragen opvoeren op Arbo. Controleer de nieuwsbrief van de belastingdienst of de almanak. Wilt u stoppen?"
                Resp = MsgBox(Oude, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Arbo non-profit")
                If Resp = 6 Then
                    Exit Sub
                End If
            End If
            ' The employer is read from the list text again rather than taken from earlier.
            ' SubsHaal then rereads its file, so the repeat check and the new row number reflect
            ' what is on disk now.
            WgNr = Microsoft.VisualBasic.Left(List1.Text, 3)
            Fase = 171
            instellingen.werkGeverLaatstGeopend = WgNr
            SubsHaal()
            Fase = 18
            ' Only 3m bookings are tested for repeats. A row read from the file counts when its
            ' category column starts with "3m" and its period has the same numeric value as the
            ' entered one, so "3" and "03" match. Each match asks separately, and No cancels the
            ' booking.
            Select Case Microsoft.VisualBasic.Left(LstSubs.Text, 2)
                Case "3m"
                    If SBlaatste > 0 Then
                        For sy = 1 To SBlaatste
                            ' Rows whose category column is shorter than two characters are
                            ' skipped, so Substring cannot fail on them.
                            If SB(sy, 3).Length > 1 Then
                                If SB(sy, 3).Substring(0, 2) = "3m" _
                                        And Val(SB(sy, 1)) = Val(GPeriode.Text) Then
                                    MessKop = "Dubbele boeking"
                                    MessBody = "U boekt 2x in dezelfde periode. Wilt u doorgaan?"
                                    Antw = MessageBox.Show(MessBody, MessKop, _
                                             MessageBoxButtons.YesNo, _
                                             MessageBoxIcon.Information)
                                    If Antw = Windows.Forms.DialogResult.No Then Exit Sub
                                End If
                            End If
                        Next
                    End If
            End Select
            Fase = 26
            ' The new row follows the last one read. With four lines in the file, SBlaatste is 4
            ' and the booking goes to row 5.
            Volg = SBlaatste + 1
            SB(Volg, 1) = GPeriode.Text
            SB(Volg, 2) = PerDatum
            SB(Volg, 3) = LstSubs.Text
            SB(Volg, 4) = GSubs.Text
            ' Commas are removed from the description because SubsHaal splits every line on
            ' commas. A comma would otherwise spread the text over extra columns when the file is
            ' read back.
            SB(Volg, 5) = TxtOmschr.Text.Replace(",", "")
            Fase = 27
            ' LL is a hidden list box that only receives the five fields of the booking; it was
            ' cleared at the start of this handler.
            For sl = 1 To 5
                LL.Items.Add(SB(Volg, sl))
            Next
            Fase = 80
            ' Each employer has its own folder under Pad. For employer "012" the file is Pad
            ' followed by "012\012SUBS.DAT".
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            CsvOut1 = ""
            ' Builds one line of five fields in the order period, PerDatum, category, amount and
            ' description. Each field is wrapped in double quotes (Chr(34)) and followed by a
            ' comma, and the last field gets no trailing comma.
            For sl = 1 To 4
                CsvOut1 = CsvOut1 & Chr(34) & SB(Volg, sl) & Chr(34) & ","
            Next sl
            CsvOut1 = CsvOut1 & Chr(34) & SB(Volg, 5) & Chr(34)
            Fase = 224
            ' A missing file is created and an existing one is extended, so earlier bookings are
            ' not overwritten.
            If Not System.IO.File.Exists(ErBnaam) Then
                sw = System.IO.File.CreateText(ErBnaam)
            Else
                sw = System.IO.File.AppendText(ErBnaam)
            End If
            sw.WriteLine(CsvOut1)
            sw.Flush()
            sw.Close()
            ' Counting the new line keeps SBlaatste equal to the number of lines in the file,
            ' matching what SubsHaal would read.
            SBlaatste = SBlaatste + 1
            MsgBox("Boeking is gedaan.", , "Afdrachtvermindering.")

        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - CmdOpenClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a click and is also called directly from FillListWerkgevers, because setting
    ''' SelectedIndex in code does not raise Click.
    ''' </summary>
    Private Sub List1_Click() Handles List1.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim oKtoestemming As Boolean = True
            ' The access check applies only when instellingen.multiUser has this exact value. The
            ' employer number is then compared with the four blocked numbers of the current
            ' gebruiker, and a match ends the handler before any employer data is loaded.
            If instellingen.multiUser = "199959" Then
                oKtoestemming = True
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then oKtoestemming = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then oKtoestemming = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then oKtoestemming = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then oKtoestemming = False
                If oKtoestemming = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If

            ' WGdex is indexed from 1 while the list is indexed from 0, hence the +1.
            WGnaam = WGdex(List1.SelectedIndex + 1)
            Fase = 4
            WgNr = List1.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr

            Fase = 7
            ' VorigeWG holds the last employer loaded, so clicking the same employer again does
            ' not reread its files. FrmSubs_Load clears it, so the first selection always loads.
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesEmpDex()
                SubsHaal()
                VorigeWG = WgNr
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - List1_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the bookings of employer WgNr from its SUBS.DAT. Quotes are stripped and each line
    ''' is split on commas; field n of line r goes into SB(r, n), both counted from 1. SBlaatste
    ''' ends as the number of lines read.
    ''' </summary>
    Private Sub SubsHaal()
        Try
            Dim tst, ly, lt As Integer
            Dim sr As String
            Fase = 1
            ' Data from a previously chosen employer is cleared first, so rows beyond the new
            ' file's length cannot leak into the repeat check.
            Array.Clear(SB, 0, 6006)
            Fase = 2
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            SBlaatste = 0
            Fase = 3
            ' An employer with no bookings yet has no file: SB stays cleared and SBlaatste stays 0.
            ' A file that can't be read is reported through ErPres.
            If Not File.Exists(ErBnaam) Then Exit Sub
            Using sr1 As New StreamReader(ErBnaam)
                While Not sr1.EndOfStream
                    sr = sr1.ReadLine.Replace(Chr(34), "")
                    Dim regels As String() = sr.Split(","c)
                    ly = ly + 1
                    lt = 0
                    For tst = 0 To regels.Length - 1
                        lt = lt + 1
                        ErBnaam = "ly " & ly.ToString & "  lt " & lt.ToString
                        SB(ly, lt) = regels(tst)
                    Next
                    Fase = 103
                    SBlaatste = ly
                End While
            End Using
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - SubsHaal"
            ErPres()
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Switching order unchecks one button and checks the other, so this handler and
    ''' OptNr1_CheckedChanged both run and the list is rebuilt for each.
    ''' </summary>
    Private Sub OptNr0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptNrAkties()
        Catch ex As Exception
            ErModule = "EH - frm_WerkgeverKies - OptNr0_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen order in instellingen and rebuilds the employer list in that order.
    ''' </summary>
    Private Sub OptNrAkties()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 64
            ErBnaam = "OptNrAkties"
            If OptNr0.Checked = True Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
            FillListWerkgevers()
        Catch ex As Exception
            ErModule = "EH - frm_WerkgeverKies - OptNrAkties"
            ErPres()
        End Try

    End Sub

    Private Sub FillListWerkgevers()
        ' vult listWerkGevers en toont deze in listControl
        Dim listWG As New objListWerkGever
        Dim tellerList As Integer
        Dim sel As Integer
        Dim werkgever As objListWerkGever
        Try
            Fase = 0
            ErBnaam = ""
            List1.Items.Clear()
            listWerkGevers = listWG.ReadFile(instellingen, gebruiker, "")
            ' Sorteer receives OptNr0.Checked, so True sorts by number and False by name.
            listWG.Sorteer(listWerkGevers, OptNr0.Checked)
            sel = 0
            For Each werkgever In listWerkGevers
                tellerList = tellerList + 1
                List1.Items.Add(werkgever.nummer & " " & werkgever.naam)
                ' Reselects the last opened employer; when it is not in the list, the first entry
                ' stays selected.
                If werkgever.nummer = instellingen.werkGeverLaatstGeopend Then sel = tellerList - 1
            Next
            List1.SelectedIndex = sel
            ' Calls the click handler directly so the selected employer's data is loaded even
            ' though no click occurred.
            List1_Click()
        Catch ex As Exception
            ErModule = "EH - frmSubs-FillListWerkgevers"
            ErPres()
        End Try

    End Sub

    Private Sub OptNr1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptNrAkties()
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - OptNr1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the period field loses focus. It rejects 0, values above 99 and texts longer
    ''' than two characters, showing a message and returning focus. Otherwise it may prefill the
    ''' period date and saves the period with SchrijfWgStam.
    ''' </summary>
    Private Sub GPeriode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPeriode.LostFocus
        Try

            If Val(GPeriode.Text) = 0 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "Periode 1 t/m 99 is geldig."
                Antw = MessageBox.Show(MessBody, MessKop, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                GPeriode.Focus()
                Exit Sub
            End If
            If Val(GPeriode.Text) > 99 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden."
                Antw = MessageBox.Show(MessBody, MessKop, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                GPeriode.Focus()
                Exit Sub
            End If
            If Len(GPeriode.Text) > 2 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden en 2 posities."
                Antw = MessageBox.Show(MessBody, MessKop, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                GPeriode.Focus()
                Exit Sub
            End If
            Fase = 879

            Fout = 0

            ' When the sixth character of WG(43) is "1", WG(21) is read as a row of ten-character
            ' slots, one per period, with the date at offset 7 + (period − 1) × 10. For period 3
            ' that is Mid(WG(21), 27, 5). Requiring more than 130 characters guarantees the slots
            ' up to period 13 (start 127, end 131) exist.
            If Mid(WG(43), 6, 1) = "1" Then
                If Len(WG(21)) > 130 Then
                    Dim Stn, St As Integer
                    Stn = ConvertToInt32(GPeriode.Text) - 1
                    St = 7 + Stn * 10
                    Oude = Mid(WG(21), St, 5)
                    ' A slot beginning "00" leaves the current date in place. Otherwise the slot
                    ' becomes the masked text, WG(28) and the picker value, with the year taken
                    ' from ditJaar.
                    If Microsoft.VisualBasic.Left(Oude, 2) <> "00" Then
                        If Fout = 0 Then
                            PerDatum = Oude.Replace("-", "/") & "/" & ditJaar.ToString
                            MebPerDatum.Text = Oude
                            WG(28) = PerDatum
                            DtpPerDatum.Value = CDatum(PerDatum, "00/00/0000")
                        End If
                    End If
                End If
            End If
            Fout = 0
            Fase = 37
            ' The period is always stored in WG(27) and written back, even when no date was found.
            WG(27) = GPeriode.Text
            SchrijfWgStam()
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - GPeriodeLostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same access check and employer load as List1_Click, so the shared data belongs to
    ''' the selected employer before FrmSubHist is shown and this form is hidden.
    ''' </summary>
    Private Sub CmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHist.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim oKtoestemming As Boolean = True
            If instellingen.multiUser = "199959" Then
                oKtoestemming = True
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then oKtoestemming = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then oKtoestemming = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then oKtoestemming = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then oKtoestemming = False
                If oKtoestemming = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If
            WGnaam = WGdex(List1.SelectedIndex + 1)
            Fase = 4
            WgNr = List1.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr

            Fase = 7
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesEmpDex()
                SubsHaal()
                VorigeWG = WgNr
            End If
            FrmSubHist.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - CmdHist_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' ValueChanged is detached while the calendar is open, so this attaches it again and runs it
    ''' once with the final choice.
    ''' </summary>
    Private Sub DtpPerDatum_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpPerDatum.CloseUp
        Try
            AddHandler DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
            DtpPerDatum_ValueChanged(sender, EventArgs.Empty)
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - DtpPerDatum_CloseUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Detaching ValueChanged keeps each step through the calendar from rewriting MebPerDatum and
    ''' moving focus while the user is still browsing.
    ''' </summary>
    Private Sub DtpPerDatum_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpPerDatum.DropDown
        Try
            RemoveHandler DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - DtpPerDatum_DropDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the picked day and month into MebPerDatum as two-digit parts, so day 5 of month 3
    ''' becomes "05/03". The year is not copied; CmdOpen_Click adds ditJaar.
    ''' </summary>
    Private Sub DtpPerDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpPerDatum.ValueChanged
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1
            ErBnaam = DtpPerDatum.Text
            Dim tag, mnd As String
            Dim PerDat As Date
            ' If the text is not a date, focus returns to the picker and nothing is copied.
            If IsDate(DtpPerDatum.Text) Then

            Else
                Try
                    DtpPerDatum.Focus()
                    Exit Sub
                Catch ex As Exception
                    Err.Clear()
                    Exit Sub
                End Try
            End If
            Fase = 3
            PerDat = DtpPerDatum.Value
            Fase = 5
            tag = Format(PerDat.Day, "00")
            mnd = Format(PerDat.Month, "00")
            Oude = tag & "/" & mnd
            Fase = 7
            MebPerDatum.Text = Oude
            Try
                MebPerDatum.Focus()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ErModule = "EH-DN - FrmSubs - DTPPerDatum.ValueChanged"
            ErPres()
        End Try
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
    End Sub

    Private Sub GSubs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GSubs.TextChanged

    End Sub

End Class
