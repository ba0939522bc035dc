Imports System.IO
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' The form declares no data fields beyond its controls. It works through shared variables such as
''' Scri, ScriLa, WG, WgNr, Oude and the period tables, which other routines called from here also
''' read and write. The order of the calls below therefore matters.
''' </summary>
Public Class FrmLaSerie
    ''' <summary>
    ''' Loading reads all five scripts and sets the storage folder. It then builds the period tables
    ''' before it checks the first period type and the first script. Those two checks fire the
    ''' handlers that fill the period list and the employer preview, so the tables must already
    ''' exist.
    ''' </summary>
    Private Sub FrmLaSerie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Try
                Me.BringToFront()
            Catch ex As Exception
                'Opgelost in versie 3.6 v/h ontstaan van fout 438 bij Property Set()
                'werd niet gevangen in de on eror goto labeled
                'Deze moet iets te maken hebben met het 2e scherm?
                'laten we er een try-catch omheen zetten.
            End Try
            ' The progress bar stays hidden until a run starts in cmdOK_Click.
            PB1.Value = PB1.Minimum
            PB1.Visible = False
            chkMaillijst.Checked = True
            ' Oude serves as a scratch string throughout the form, here for the instruction text.
            Fase = 2
            Oude = "Selecteer eerst tijdvak-soort en tijdvak. Linksonder kiest u een script. Bovenaan het log bepaalt u de opslagmap."
            Oude = Oude & vbCr
            Oude = Oude & "Van de geselecteerde werkgevers worden de loonaangiften samengesteld."
            Oude = Oude & vbCr
            Oude = Oude & "In het log kunt u eventuele meldingen zien. Bestudeer altijd achteraf het log."
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "Let op: eventueel bestaande bestanden worden automatisch overschreven."
            Oude = Oude & vbCr
            Oude = Oude & "                                                                      MAAK EERST EEN KOPIE!"
            la2.Text = Oude
            Fase = 3
            Dim ScrKop(5) As String
            Dim ScrExla(5) As String
            VanLaad = True
            Fase = 12
            ' Each LeesScript call overwrites Scri and ScriLa, so after this loop they hold script
            ' 5. The chosen script is restored below, when checking OptBulkKeuze1 runs
            ' DoeBulkKeuze.
            For Sc As Integer = 1 To 5
                LeesScript(Sc)
            Next Sc
            Fase = 14
            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim
            LeesDagenFix()
            Fase = 7
            'alweer een hardcoded slash. Opgelost in versie 3.6
            Try
                ' Dir returns an empty string when the folder does not exist, and that compares
                ' equal to Nothing, so the label falls back to "C:". cmdOK_Click reads the folder
                ' from the label, not from DoelPad.
                If Dir(LicGeg(18), vbDirectory) = Nothing Then
                    lblOpslag.Text = "C:"
                Else
                    Try
                        lblOpslag.Text = LicGeg(18)
                    Catch ex As Exception
                        lblOpslag.Text = "C:"
                    End Try
                End If
            Catch ex As Exception
                lblOpslag.Text = "C:"
            End Try
            DoelPad = lblOpslag.Text
            'diversen
            Fase = 10
            ' The thirteen four-week periods take start and end from consecutive DagenFix slots.
            ' For t=0 that is DagenFix(70) and DagenFix(71); for t=12 it is DagenFix(94) and
            ' DagenFix(95).
            Z = 68
            For t As Integer = 0 To 12
                Z = Z + 2
                LaTV(t, 0) = DagenFix(Z)
                LaTV(t, 1) = DagenFix(Z + 1)
            Next t
            Fase = 17
            tijdVak(1) = "Januari"
            tijdVak(2) = "Februari"
            tijdVak(3) = "Maart"
            tijdVak(4) = "April"
            tijdVak(5) = "Mei"
            tijdVak(6) = "Juni"
            tijdVak(7) = "Juli"
            tijdVak(8) = "Augustus"
            tijdVak(9) = "September"
            tijdVak(10) = "Oktober"
            tijdVak(11) = "November"
            tijdVak(12) = "December"
            For n As Integer = 0 To 12
                ' Each four-week label is numbered from 1. For n=0 it reads "1 = " plus LaTV(0,0)
                ' plus " tm " plus LaTV(0,1).
                vla(n) = GeneralFunctions.DoubleToString(n + 1) & " = " & LaTV(n, 0) & " tm " & LaTV(n, 1)
            Next n
            HJ(1) = "0101 tm 3006"
            HJ(2) = "0107 tm 3112"
            JaarWasJ = "0101 tm 3112"
            ' Checking the first period type runs DoeKalder(0), which fills lstTV from tijdVak, so
            ' tijdVak must be set first. Index 0 then selects the "Niets gekozen" entry, so the
            ' user has to pick a period before Start will run.
            OptKalder0.Checked = True
            lstTV.SelectedIndex = 0
            OptBulkKeuze1.Checked = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - Form_Load"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' KeyPreview is set on the form, so the form sees keys before its controls do. Enter is turned
    ''' into Tab to move focus, and SuppressKeyPress keeps the Enter from reaching the focused
    ''' control. F1 and F2 open the help page.
    ''' </summary>
    Private Sub FrmLog1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Loonaangifte.htm")
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    Public Sub LeesScript(ScrNr As Integer)
        Fase = 0
        ErBnaam = ""
        Try
            Fase = 2
            ' Lines are stored from index 1, so ScriTab(0) is never used and j ends equal to the
            ' number of lines read.
            Dim j As Integer = 0 'aantal regels in script-tekstbestand
            ' Standaard waarden vast stellen.
            Dim ScriTab(500) As String 'declareren buffer
            Fase = 4
            ' ErBnaam doubles as the path actually opened here.
            ErBnaam = Pad & "SCRIPT" & ScrNr.ToString & ".KOP"
            Using sr As New StreamReader(ErBnaam)
                Do While Not sr.EndOfStream
                    j = j + 1
                    Oude = sr.ReadLine
                    ScriTab(j) = AanhalingstekensWeg(Oude)
                Loop
            End Using
            Fase = 8
            ' Only Scri(1) survives as the script title. It must be copied into ScriptKop before
            ' the next loop, because that loop writes employer codes into Scri starting at index 1
            ' again. Entries above ScriLa are not cleared, so with fewer than four codes, part of
            ' Scri(2..4) still holds header text. Callers read only 1..ScriLa.
            For i As Integer = 1 To 4
                Scri(i) = ScriTab(i)
                ScriTab(i) = ""
            Next
            ScriptKop(ScrNr) = Scri(1)
            'script ophalen en in ScripArray laden
            Fase = 12
            ScriLa = 0
            ' A code is kept only if it equals the first three characters of some WGdex entry.
            ' Unknown codes drop out silently, and repeated codes are kept each time. Example:
            ' lines "012", "999", "034" with 012 and 034 in WGdex give Scri(1)="012",
            ' Scri(2)="034", ScriLa=2. A file of four lines or fewer leaves ScriLa at 0.
            For i As Integer = 5 To j
                For X As Integer = 1 To WgDExlaatste
                    If Strings.Left(WGdex(X), 3) = ScriTab(i) Then
                        'kopieren naar scri(ten) achter 4
                        ScriLa = ScriLa + 1
                        Scri(ScriLa) = ScriTab(i)
                        Exit For
                    End If
                Next
                ScriTab(i) = ""
            Next i
            Fase = 16
            ' This clears the buffer. A file longer than 500 lines runs past ScriTab's bounds and
            ' ends in the catch block.
            For i As Integer = j To 500
                ScriTab(i) = ""
            Next i
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - LeesScript" & ScrNr.ToString
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the open-module record for this user's LoonAangifte module with False before quitting
    ''' the application.
    ''' </summary>
    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) Handles cmdEinde.Click
        Try
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdEinde"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies every log row to the clipboard as text, rows separated by vbCr, with one extra vbCr
    ''' at the end.
    ''' </summary>
    Private Sub cmdKlembord_Click(sender As Object, e As EventArgs) Handles cmdKlembord.Click
        Try
            Fase = 123
            Clipboard.Clear()
            Oude = ""
            Fase = 127
            ' LL.Text gives only the selected row, so each row is selected in turn. The selection
            ' is left on the last row.
            For i As Integer = 1 To LL.Items.Count
                Fase = i
                LL.SelectedIndex = i - 1
                Oude = Oude & LL.Text & vbCr
            Next
            Fase = 129
            Oude = Oude & vbCr
            Clipboard.SetText(Oude)
            Oude = ""
            Fase = 456
            MessKop = "LogiSal SerieLA"
            MessBody = "Het log is naar het clipboard gekopieerd. U kunt dit plakken in Excel of in kladblok."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdKlembord"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the batch. It works out the period code and payment deadline from the chosen period,
    ''' then takes each employer in Scri through the return steps. It copies the XML, logs the
    ''' payment data and finally writes the mail list in one go.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Dim lijstMailGegevens As List(Of objMailGegevens) = New List(Of objMailGegevens)
            Dim wgCod As String
            Dim mailLijstBestand As String
            Dim doelMap As String
            Dim TvNaam As String
            Dim uitersteBetaaldatum As String
            Dim tijdvakNr As Integer
            Dim datum As Date
            Fase = 3
            doelMap = DoelPad
            TvNaam = ""
            uitersteBetaaldatum = ""
            Dim DlgRes As System.Windows.Forms.DialogResult
            Dim temp As String
            Dim foutDeadline As Boolean = False
            ' Example: 10 employers give a Maximum of 13. Value starts at 1, rises by one per
            ' employer to 11, and is set to Maximum at the end.
            PB1.Maximum = ScriLa + 3
            PB1.Visible = True
            Fase = 7
            Fase = 9
            ' Index 0 is the "Niets gekozen" entry that DoeKalder always puts first. The progress
            ' bar is already visible when this exit happens.
            If lstTV.SelectedIndex = 0 Then
                MessKop = "SerieLA"
                MessBody = "Kies eerst een tijdvak"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' When multiUser equals that value, the mail list file is per login name;
                ' otherwise one shared file is used. If it exists, answering No leaves the run
                ' before anything has changed.
                If instellingen.multiUser = "199959" Then
                    mailLijstBestand = Pad & "LogiMailLa" & gebruiker.loginNaam & ".tmp"
                Else
                    mailLijstBestand = Pad & "LogiMailLa.tmp"
                End If
                If System.IO.File.Exists(mailLijstBestand) Then
                    temp = "Er bestaat al een maillijst-bestand (van de vorige keer)." & System.Environment.NewLine
                    temp = temp + "Bestand " & mailLijstBestand & System.Environment.NewLine
                    temp = temp + "Als u doorgaat wordt deze overschreven." & System.Environment.NewLine
                    temp = temp + "Wilt u doorgaan?"
                    DlgRes = MessageBox.Show(temp, "Loonaangifte in serie", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If DlgRes = System.Windows.Forms.DialogResult.No Then Exit Sub
                End If
            End If
            Fase = 10
            doelMap = lblOpslag.Text
            ' The buttons are re-enabled at the normal end of the Try, and in the catch block
            ' after an exception.
            cmdOK.Enabled = False
            cmdScrippie.Enabled = False
            cmdTerug.Enabled = False
            cmdEinde.Enabled = False
            PB1.Value = 1
            AlleVarLeeg()
            LaSerie = True
            Fase = 11
            If chkMaillijst.Checked Then TvNaam = lstTV.Text
            Fase = 13
            Dim tijdvakCode As String
            Dim tijdvakSoort As Integer
            ' For months, the selected index is the month number. Index 3 gives Oude and tijdvakCode "03",
            ' tijdvakSoort 0, and a deadline text of DagenFix(45) plus "/" and Jaar.
            If OptKalder0.Checked Then
                Oude = IntegerToString(lstTV.SelectedIndex)
                If Len(Oude) = 1 Then Oude = "0" & Oude
                tijdvakCode = Oude
                tijdvakSoort = 0
                uitersteBetaaldatum = DagenFix(39 + ConvertToInt32(Oude) * 2) & "/" & Jaar
            ElseIf OptKalder1.Checked Then     'referte tijdvak notatie 41 t/m 52
                tijdvakNr = lstTV.SelectedIndex
                Oude = IntegerToString(tijdvakNr)
                tijdvakSoort = 1
                uitersteBetaaldatum = DagenFix(69 + tijdvakNr * 2) & "/" & Jaar
                tijdvakNr = tijdvakNr + 40
                tijdvakCode = IntegerToString(tijdvakNr)
            ElseIf OptKalder2.Checked Then
                tijdvakNr = lstTV.SelectedIndex
                If tijdvakNr = 1 Then : Oude = "91" : uitersteBetaaldatum = "30-06-" & Jaar
                ElseIf tijdvakNr = 2 Then : Oude = "92" : uitersteBetaaldatum = "31-12-" & Jaar
                End If
                tijdvakSoort = 2
                tijdvakCode = Oude
            Else    '90
                Oude = "90" : uitersteBetaaldatum = "31-12-" & Jaar
                tijdvakSoort = 3
                tijdvakCode = Oude
            End If
            ' Chth2 turns the period code into a 1-based number, and AangifteTijdvak below takes
            ' one off. So March ("03") gives 2, the second half year gives 1, and the year gives
            ' 0.
            Dim Chth2 As String = Oude
            If Oude = "90" Then : Chth2 = "1"
            ElseIf Oude = "91" Then : Chth2 = "1"
            ElseIf Oude = "92" Then : Chth2 = "2"
            End If
            Fase = 19
            LL.Items.Add("Gekozen tijdvak = " & lstTV.Text & " " & uitersteBetaaldatum)
            Me.Refresh()
            Fase = 20
            ' For four-week periods the deadline is one month after the date text. For the others
            ' it is the last day of the following month: 15 January plus two months is 15 March,
            ' and going back 15 days lands on the last day of February. If the text is not a valid
            ' date, datum keeps its default Date value and the mail list gets that.
            If IsDatum(uitersteBetaaldatum) Then
                Fase = 812
                If tijdvakSoort = 1 Then
                    datum = DateAdd("m", 1, uitersteBetaaldatum)
                Else
                    datum = CDatum(uitersteBetaaldatum, "00/00/0000")
                    datum = datum.AddMonths(2)
                    datum = datum.AddDays(-datum.Day)
                End If
                LL.Items.Add("Uiterste betaaldatum " & datum.ToShortDateString())
            End If
            Fase = 22
            Dim cke As Integer
            Fase = 23
            Dim mailgeg As objMailGegevens

            ' Scri(1..ScriLa) holds the script last loaded by DoeBulkKeuze, which matches the
            ' selected script button.
            For lst As Integer = 1 To ScriLa
                ' A new entry is made for every employer and added at Klaar even when the employer
                ' is skipped. Skipped entries then carry only the period fields.
                mailgeg = New objMailGegevens
                If chkMaillijst.Checked = True Then
                    mailgeg.MailVerzonden = False
                    mailgeg.NaamTijdvak = TvNaam
                    mailgeg.OntvangstBetalingUiterlijk = FormatDateTime(datum, DateFormat.LongDate)
                End If
                LasTler = lst
                Fase = 101
                ' The shared state is reset for each employer, and the period values are assigned
                ' after that reset on every pass.
                AlleVarLeeg()
                Fase = 103
                PB1.Value = PB1.Value + 1
                Fase = 105
                AangifteTijdvak = ConvertToInt32(Chth2) - 1
                XmlAangTijdvak = tijdvakCode
                Fase = 109
                ' The calls that follow take no arguments and work from WgNr, so it must be set
                ' first. The employer data in WG is read before the display name is built from it.
                WgNr = Scri(LasTler)
                Fase = 110
                LeesWgStam()
                ReserveSRcodeVaststellen()
                Fase = 112
                LeesLoonKode(WgNr)
                Fase = 113
                VulTijdvakken()
                Fase = 112
                ' The display name is WG(1), unless the trimmed WG(35) is longer than two
                ' characters. It is prefixed with the employer number, for example "012 Name", and
                ' used in the log and the mail list.
                wgCod = WG(1).Trim
                If WG(35).Trim.Length > 2 Then : wgCod = WG(35).Trim()
                End If
                wgCod = WgNr & " " & wgCod
                LL.Items.Add(vbCrLf)
                LL.Items.Add("Begin " & wgCod)
                Fase = 114
                ' The first character of WG(21) must equal tijdvakSoort: 0 for month, 1 for four weeks, 2
                ' for half year, 3 for year. Val of an empty string is 0, so a blank value passes
                ' only a monthly run.
                If tijdvakSoort <> Val(Strings.Left(WG(21), 1)) Then
                    LL.Items.Add("VERKEERD AANGIFTETIJDVAK. OVERGESLAGEN. ")
                    foutDeadline = True
                    GoTo Klaar
                End If
                Fase = 115
                'Tijdvak 1
                Indexeer()
                ' The return is built in a fixed order: Frm1Tijdvak, Log1, Log2, Afzender, Log3.
                ' After each step the fatal flags are checked. A failure logs a line, sets
                ' foutDeadline and jumps to Klaar.
                Frm1Tijdvak.KnopOkClick()
                Fase = 117
                If L1Fataal = True Then
                    LL.Items.Add(LTe)
                    foutDeadline = True
                    GoTo Klaar
                End If
                Fase = 121
                'Log 1
                ErBnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
                Frm2Log1.Log1Actief()
                Fase = 125
                If FataalFout = True Then
                    LL.Items.Add("FATALE FOUT. LOONAANGIFTE NIET GEMAAKT. ")
                    foutDeadline = True
                    Me.Refresh()
                    GoTo Klaar
                ElseIf L1Fataal = True Then
                    LL.Items.Add("FATALE FOUT l1. LOONAANGIFTE NIET GEMAAKT. ")
                    foutDeadline = True
                    Me.Refresh()
                    GoTo Klaar
                End If
                Fase = 131
                'Log 2
                Frm3Log2.Log2Actief()
                If FataalFout = True Then
                    LL.Items.Add("FATALE FOUT. LOONAANGIFTE NIET GEMAAKT. ")
                    Me.Refresh()
                    foutDeadline = True
                    GoTo Klaar
                End If
                Fase = 143
                ' Periods with a value above 0 in TeKorrigerenTV are only listed in the log; they
                ' do not stop the return.
                For j As Integer = 0 To 12
                    If TeKorrigerenTV(j) > 0 Then
                        LTe = "Correctie tijdvak " & LaTV(j, 0) & " tm " & LaTV(j, 1)
                        LL.Items.Add(LTe)
                    End If
                Next
                Fase = 147
                ' Character 22 of WG(40) being "W" means the employer's own contact WG(7) and
                ' phone WG(8) are used. Otherwise the user's profile is used when multiUser has
                ' that value, and the licence data when it does not. With licence data, a filled
                ' LicGeg(11) not starting with "0000" adds a "KC-" prefix. The office name is
                ' padded or cut to 10 characters, so "ABC" becomes "ABC" plus seven spaces.
                If Mid(WG(40), 22, 1) = "W" Then
                    xContPers = Trim(WG(7))
                    xTelnr = TelNrTien(WG(8))
                    XKantoornaam = ""
                    Fout = 0
                Else
                    'lees de contactpersoon uit loopeindedatum en naamgegevens
                    Fase = 149
                    If instellingen.multiUser = "199959" Then
                        xContPers = Trim(gebruiker.naamInLoonAangifte)
                        xTelnr = TelNrTien(gebruiker.telInLoonAangifte)
                        XKantoornaam = ""
                    Else
                        xContPers = Trim(LicGeg(3))
                        xTelnr = TelNrTien(LicGeg(4))
                        XKantoornaam = Strings.Left(Trim(LicGeg(30)) & "          ", 10)
                        If Trim(LicGeg(11)) <> "" And Strings.Left(LicGeg(11) & "    ", 4) <> "0000" Then
                            xContPers = "KC-" & PuntenWeg(LicGeg(11)) & Trim(LicGeg(3))
                        End If
                    End If
                End If
                Fase = 153
                ' The contact fields are settled before BeginXml and Log3Actief run. A missing
                ' contact person is logged; the default phone number is filled in without a log
                ' line.
                If Trim(xContPers) = "" Then
                    xContPers = "CP Onbekend"
                    LL.Items.Add("Contactpersoon onbekend")
                End If
                If Trim(xTelnr) = "" Then xTelnr = "1234567890"
                Fase = 155
                'naam/telefoon   
                'Frm4Afzender
                Fase = 157
                Frm4Afzender.BeginXml()
                Fase = 161
                'bereken loonheffing
                Frm5Log3.Log3Actief()
                Fase = 165
                If FataalFout = True Then
                    LL.Items.Add("FATALE FOUT. LOONAANGIFTE NIET GEMAAKT. ")
                    Me.Refresh()
                    foutDeadline = True
                    GoTo Klaar
                End If
                Fase = 171
                ' The XML goes to the chosen folder as XKenmerk plus ".XML", and an existing file
                ' of that name is overwritten. A second copy with ".XLH" stays in the employer's
                ' folder under Pad, after a two-unit Pause.
                XMLopslag = doelMap + "\" + XKenmerk + ".XML"
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & XMLopslag
                FileCopy(Pad & WgNr & "\tempxml.tmp", XMLopslag)
                LL.Items.Add(XMLopslag)
                Fase = 175
                GeneralFunctions.Pause(2)
                Fase = 181
                XMLopslag = Pad & WgNr & "\" & XKenmerk + ".XLH"
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & XMLopslag
                FileCopy(Pad & WgNr & "\tempxml.tmp", XMLopslag)
                Betaalkenmerk()
                LL.Items.Add("Betaalkenmerk " & BetKenmerk)
                LL.Items.Add("Bedrag " & GeneralFunctions.DoubleToString(TotGen))
                LL.Items.Add("Email " & Trim(WG(10)))
                If chkMaillijst.Checked Then
                    ' A zero or negative total skips the mail data when ChkNulEuri is checked.
                    ' Unlike the fatal cases, this does not set foutDeadline.
                    If TotGen <= 0 And ChkNulEuri.Checked Then
                        GoTo Klaar
                    End If
                    ' The address passes if it contains an "@" and a "." anywhere. "a@b" fails,
                    ' while "a.b@c" passes. Only an address that passes fills the employer,
                    ' reference, amount and e-mail fields.
                    cke = InStr(WG(10), "@")
                    'nogmaals controleren op goed email adres
                    Fout = 0
                    If cke > 0 Then
                        cke = InStr(WG(10), ".")
                        If cke > 0 Then
                            'mailadres toevoegen aan lijst
                            mailgeg.WerkgeverNummer = wgCod
                            mailgeg.BetaalKenmerk = BetKenmerk
                            mailgeg.Bedrag = GeneralFunctions.DoubleToString(TotGen)
                            mailgeg.Email = WG(10)
                        Else
                            Fout = 1
                        End If
                    Else
                        Fout = 1
                    End If
                    If Fout = 1 Then LL.Items.Add("GEEN EMAILADRES. WORDT NIET GEMAILD.")
                End If
' Skipped and finished employers both reach this point, so the log scrolls to the newest row and
' the entry is added to the list either way.
Klaar:
                LL.TopIndex = LL.Items.Count - 1
                lijstMailGegevens.Add(mailgeg)
            Next lst
            ' All entries, skipped ones included, are written in one call using the alsBuffer
            ' option and the login name.
            If chkMaillijst.Checked = True Then
                'in één keer bestand vol schrijven
                Dim objMaillijst As New objMailGegevens
                objMaillijst.WriteFile(lijstMailGegevens, objMailGegevens.eOptie.alsBuffer, gebruiker.loginNaam)
            End If
            PB1.Value = PB1.Maximum
            LL.Items.Add("Klaar")
            ' Only a wrong period type or a fatal failure sets foutDeadline. A missing e-mail
            ' address or a zero amount does not.
            If foutDeadline = True Then
                Oude = "Klaar. Er zijn BIJZONDERHEDEN. Zie het log."
                Oude = Oude & vbNewLine
                Oude = Oude & vbNewLine
                Oude = Oude & "Als u een fatale fout ziet dan maakt u de loonaangifte"
                Oude = Oude & vbNewLine
                Oude = Oude & "van dat bedrijf apart en ziet u de reden."
                MessKop = "Loonaangifte in serie"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                System.Windows.Forms.MessageBox.Show("Klaar. Er zijn geen bijzonderheden.")
            End If
            ' The copy-log button appears only after the first finished run.
            cmdKlembord.Visible = True
            cmdOK.Enabled = True
            cmdScrippie.Enabled = True
            cmdTerug.Enabled = True
            cmdEinde.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdOk_click"
            cmdOK.Enabled = True
            cmdScrippie.Enabled = True
            cmdTerug.Enabled = True
            cmdEinde.Enabled = True
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog keeps the previous folder. OK updates both DoelPad and the label that
    ''' cmdOK_Click reads.
    ''' </summary>
    Private Sub CmdOpslagMap_Click(sender As Object, e As EventArgs) Handles CmdOpslagMap.Click
        Try
            If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                DoelPad = FolderBrowserDialog1.SelectedPath
                lblOpslag.Text = DoelPad
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdOpslagMap_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' After the modal script editor closes, all five scripts are re-read and the button captions
    ''' refreshed. DoeBulkKeuze then reloads the selected script, so Scri and ScriLa match the
    ''' selection rather than script 5.
    ''' </summary>
    Private Sub cmdScrippie_Click(sender As Object, e As EventArgs) Handles cmdScrippie.Click
        Try
            Fase = 0
            ErBnaam = ""
            Using ScriptVenster As New frmScript()
                ScriptVenster.lgs_Scripts.Pad = Pad
                ScriptVenster.ShowDialog()
            End Using
            Fase = 12
            For i As Integer = 1 To 5
                LeesScript(i)
            Next
            Fase = 14
            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - cmdScrippie_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared state and shows the employer-selection form before this form closes.
    ''' </summary>
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            AlleVarLeeg()
            Frm0WgKies.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdTerug_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button is checked and when it is unchecked. Switching
    ''' scripts therefore runs DoeBulkKeuze for both the old and the new button.
    ''' </summary>
    Private Sub OptBulkKeuze1_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkKeuze1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptBulkKeuze = 1
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze2_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkKeuze2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptBulkKeuze = 2
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze3_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkkeuze3.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptBulkKeuze = 3
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze4_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkkeuze4.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptBulkKeuze = 4
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze4_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze5_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkKeuze5.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptBulkKeuze = 5
            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze5_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Scri is cleared up to 500 so no header text or codes from earlier reads remain. The selected
    ''' script is then loaded, and the log list, emptied first, shows the full WGdex line of each
    ''' chosen employer as a preview.
    ''' </summary>
    Public Sub DoeBulkKeuze()
        Try
            Dim BulkKeuze(500) As String
            Fase = 5
            BuT = 0
            BuY = 0
            'teller voor gekozen regels
            Fase = 7
            For sc As Integer = 1 To 500
                BulkKeuze(sc) = ""    'script
                Scri(sc) = ""
            Next
            Fase = 11
            If OptBulkKeuze <> 0 Then
                Fase = 21
                LL.Items.Clear()
                BuT = 0
                LeesScript(OptBulkKeuze)
                For i As Integer = 1 To ScriLa
                    For x As Integer = 1 To WgDExlaatste
                        ' LeesScript has already dropped unknown codes; this match only finds the
                        ' WGdex line to display.
                        If Strings.Left(WGdex(x), 3) = Scri(i) Then
                            LL.Items.Add(WGdex(x))
                            Exit For
                        End If
                    Next
                Next
            End If
            Fase = 100
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - DoeBulkKeuze"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' As with the script buttons, this runs on both check and uncheck, so the list may be rebuilt
    ''' twice per switch.
    ''' </summary>
    Private Sub OptKalder0_CheckedChanged(sender As Object, e As EventArgs) Handles OptKalder0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            DoeKalder(0)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder0_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder1_CheckedChanged(sender As Object, e As EventArgs) Handles OptKalder1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            DoeKalder(1)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder2_CheckedChanged(sender As Object, e As EventArgs) Handles OptKalder2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            DoeKalder(2)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder3_CheckedChanged(sender As Object, e As EventArgs) Handles OptKalder3.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            DoeKalder(3)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' "Niets gekozen" always comes first, so for months, four-week periods and half years the
    ''' selected index equals the period number that cmdOK_Click relies on. Type 1 adds the 13
    ''' labels from vla, type 2 the two half years, and type 3 only Jaar.
    ''' </summary>
    Public Sub DoeKalder(index As Integer)
        Try
            Dim ix As Integer = 0
            Fase = 3
            lstTV.Items.Clear()
            lstTV.Items.Add("Niets gekozen")
            Fase = 5
            If index = 0 Then  'tijdvakken 1 t/m 12
                Fase = 7
                Oude = tijdVak(1)
                For ix = 1 To 12
                    lstTV.Items.Add(tijdVak(ix))
                Next
            ElseIf index = 1 Then
                Fase = 9
                Oude = vla(0)
                For ix = 0 To 12
                    Fase = 100 + ix
                    lstTV.Items.Add(vla(ix))
                Next
            ElseIf index = 2 Then
                Fase = 15
                lstTV.Items.Add(HJ(1))
                lstTV.Items.Add(HJ(2))
            ElseIf index = 3 Then
                Fase = 19
                lstTV.Items.Add(Jaar)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - DoeKalder"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' ChkNulEuri matters only while a mail list is made, since cmdOK_Click reads it only inside
    ''' that branch, so it is shown only then.
    ''' </summary>
    Private Sub chkMaillijst_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaillijst.CheckedChanged
        Try
            If chkMaillijst.Checked = True Then
                ChkNulEuri.Visible = True
            Else
                ChkNulEuri.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - chkMaillijst_CheckedChanged"
            ErPres()
        End Try
    End Sub
End Class
