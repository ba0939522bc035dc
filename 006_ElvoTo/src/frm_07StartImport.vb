Imports System.IO
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Wizard step that runs the import on the first click of its main button and finalises on the
''' second. Almost all work goes through shared module-level state: importGegevens holds the
''' employer record as 1-based lines, Emp the current employee record, lvp6 the fund table, sl the
''' current payslip booking and Pad the target folder. The methods here read and rewrite that state
''' in place, so they must run in the order ImportActions calls them.
''' </summary>
Public Class frm_07StartImport
    ''' <summary>
    ''' Assigned through SetData before Start is clicked. ImportActions walks it in list order and
    ''' sizes the progress bar from its Count. A list left as Nothing makes ImportActions throw into
    ''' its own Catch.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Write-only, so the form never hands the list back. Assigning stores the caller's List
    ''' reference, so changes the caller makes later are seen here too.
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True by DoeWHKinvoegen once a matching fund entry has been written into a slot.
    ''' Nothing in this class sets it back to False.
    ''' </summary>
    Private WHKingevoegd As Boolean
    ''' <summary>
    ''' KeyPreview is on in the designer, so this handler sees keys before the focused control does.
    ''' Enter is turned into a Tab so Enter moves to the next control. F1 and F2 both open the fixed
    ''' import help page through the shell.
    ''' </summary>
    Private Sub frm_07StartImport_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every handler starts by setting Fase to its own step number and clearing ErBnaam.
            ' That way, when ErPres runs after ErModule has been set in the Catch, these markers
            ' do not still hold values from an earlier step.
            Fase = 795
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If

            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Process.Start("http://www.helpdesk.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - frm_07StartImport_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the two-stage button. Its caption becomes "Start" here, and cmd_Volgende_Click
    ''' branches on that caption, so changing this text changes which branch runs. The window title
    ''' shows the year being imported from.
    ''' </summary>
    Private Sub frm_07StartImport_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 796
            ErBnaam = ""
            lblWg.Text = ""
            LblEmp.Text = ""
            cmd_Volgende.Text = "Start"
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Klik op START om het importeren van de administratie(s) te beginnen."
            ' Refresh paints the new captions before the fund file read below, which may take a
            ' while.
            Me.Refresh()
            ' LeesFondsen2006 is only called when fondsen.fix exists in the target folder Pad. A
            ' missing file is skipped without a log line.
            If File.Exists(Pad & "fondsen.fix") Then
                LeesFondsen2006(True, Pad & "fondsen.fix")
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - frm_07StartImport_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Redrawn on every paint, so the separator above the button row follows the form size: 85
    ''' pixels above the bottom edge, from x = 10 to Width − 20.
    ''' </summary>
    Private Sub frm_07StartImport_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            Fase = 797
            ErBnaam = ""
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - frm_07StartImport_Paint"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Closes without writing any settings. After an import, ImportActions disables this button, so
    ''' cancelling is no longer offered from here.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 798
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - frm_07StartImport_Paint"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Application.OpenForms looks the form up by name. This only works while frm_06Confirm is
    ''' still open, perhaps hidden; otherwise the lookup gives Nothing and the Catch reports the
    ''' error. The button is invisible by designer default and is disabled after the import.
    ''' </summary>
    Private Sub cmd_Vorige_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 799
            ErBnaam = ""
            Application.OpenForms("frm_06Confirm").Visible = True
            Me.Close()
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the whole import. The optional settings transfer comes first. Each selected
    ''' administration is then handled in list order, and the shared master and layout files follow
    ''' after the loop. Every exception is caught here, so cmd_Volgende_Click always goes on to
    ''' switch the button to Voltooien, whatever happened.
    ''' </summary>
    Private Sub ImportActions()
        Try
            Fase = 3
            ErBnaam = ""
            ' Refresh plus DoEvents lets the "Een moment" title set by the caller appear before
            ' the long synchronous work blocks the UI thread.
            Me.Refresh()
            Application.DoEvents()
            Fase = 5
            ' The bar is shown only for two or more administrations. With one, it stays hidden,
            ' but PB1.Value is still incremented below; that stays within the ProgressBar's
            ' default Maximum of 100.
            If listAdministraties.Count > 1 Then
                PB1.Minimum = 0
                PB1.Maximum = listAdministraties.Count
                PB1.Value = 0
                PB1.Visible = True
                Me.Refresh()
            End If

            Fase = 6
            ' Source and target folders are logged first, so every later log line can be read
            ' against them.
            lst_Log.Items.Add("Bron = " & importSettings.bron)
            lst_Log.Items.Add("Doel = " & Pad)

            Fase = 7
            ' Password, printer and mail settings are copied only when that option was chosen. It
            ' happens once, before any administration, because it rewrites the shared settings
            ' file.
            If importSettings.importWachtwoord Then
                Fase = 9
                ZetInstellingenOver()
            End If

            For Each administratie As objAdministratie In listAdministraties
                Fase = 101
                ' Incremented for every administration, selected or not, so after the loop the
                ' value equals Maximum.
                PB1.Value = PB1.Value + 1
                If administratie.userSelected() Then
                    Fase = 103
                    Application.DoEvents()
                    Me.Refresh()
                    lst_Log.Items.Add(" ")
                    lst_Log.Items.Add("Importeren van administratie " & administratie.nummer)
                    lblWg.Text = administratie.nummer
                    ' New or renumbered administrations get the full employer conversion plus the
                    ' work-cost scheme copy. Existing ones skip all employer-level rewriting: only
                    ' their wage codes and employer master are read again, and SectorID is saved
                    ' in Oude, before the employee step that runs for both kinds.
                    If administratie.nieuw Or administratie.nieuwNummer <> Nothing Then
                        WerkGeverImportActions(administratie)


                    Else
                        LeesLoonCodeForImport(administratie)
                        LeesWgStam()
                        Oude = SectorID

                    End If
                    ' ErBnaam brackets the employee step, so a failure marker shows whether it
                    ' happened inside WerkNemerImportActions. That method ends the application
                    ' from its own Catch instead of returning.
                    ErBnaam = "werknemerimportactions"
                    WerkNemerImportActions(administratie)
                    ErBnaam = "uit werknemerimportactions"
                    If administratie.nieuw Or administratie.nieuwNummer <> Nothing Then WkrImportActions(administratie)

                End If
            Next
            ' Master and layout files are shared by all administrations. They are handled once
            ' after the loop, and skipped entirely when only a single employee is being added.
            If importSettings.importEenWerknemerBij = False Then
                ImportMasterGegevens()
                If importSettings.importLayOut = True Then importLayOutGegevens()
            End If
            ' Reached only when no exception escaped the steps above. From here on, cancel and
            ' back are disabled, leaving Voltooien as the next action.
            lbl_FormTitle.Text = "Klaar. Bekijk vooral de hoofdletters in het logboek." & Environment.NewLine & "Klik op Voltooien om te starten met het reorganiseren van de bestanden."
            cmd_Einde.Enabled = False
            cmd_Vorige.Enabled = False
        Catch ex As Exception
            ' The wait cursor set by cmd_Volgende_Click is restored before the error report,
            ' because the remaining lines are skipped.
            Me.Cursor = Cursors.Default
            ErModule = "ElvoTo - frm_07StartImport - ImportActions"
            ErPres()

        End Try
    End Sub

    Private Sub ZetInstellingenOver()
        Try

            Fase = 831
            ' ErBnaam doubles as the path being read, so an error report names this file.
            ErBnaam = importSettings.bron + "instel.kop"
            If Not File.Exists(ErBnaam) Then
                lst_Log.Items.Add("Instel.kop niet gevonden en niet gekopieerd")
                Exit Sub
            End If
            Dim WachtWoord As String
            Using sR As New StreamReader(ErBnaam)
                For RegelNummer As Integer = 1 To 23
                    WachtWoord = sR.ReadLine()
                    If RegelNummer = 20 Then
                        instellingen.wachtWoord = WachtWoord.Replace("""", "")
                    ElseIf RegelNummer = 23 Then
                        instellingen.printerNaam = WachtWoord.Replace("""", "")
                    ElseIf RegelNummer = 11 Then
                        instellingen.smtpMail = WachtWoord.Replace("""", "")
                    End If
                Next
            End Using
            instellingen.WriteFile(gebruiker)
            lst_Log.Items.Add("Printen/Wachtwoord/Smtp overgezet")
            ' Overwrites any MAIL.FIX already in the target. A missing source throws into the
            ' Catch after the settings have already been saved.
            File.Copy(importSettings.bron & "mail.fix", Pad & "mail.fix", True)
            lst_Log.Items.Add("Mail gegevens overgezet")
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - ZetInstellingenOver"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Two-stage handler keyed on the caption. "Start" runs the import and renames the button to
    ''' Voltooien. Any other caption finalises: it makes sure conversieID holds the current year and
    ''' the flag letters, saves the settings, starts instell.exe from Pad with the user's login name
    ''' as argument, and closes every wizard form.
    ''' </summary>
    Private Sub cmd_Volgende_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Volgende.Click
        Dim Positie As Integer
        Try
            Fase = 832
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' ToUpper makes the test case-insensitive against the "Start" caption set in Load.
            If cmd_Volgende.Text.ToUpper = "START" Then
                lbl_FormTitle.Text = "Het importeren van de administratie(s) wordt nu uitgevoerd.." & Environment.NewLine & "Een moment a.u.b"
                Me.Refresh()
                Application.DoEvents()
                ImportActions()
                cmd_Volgende.Text = "Voltooien"
                lblWg.Visible = False
                LblEmp.Visible = False
                Me.Refresh()
            Else
                instellingen.keuzeMenu = "VanJaarX"
                ' InStr is 1-based and returns 0 when the text is absent, hence the "< 1" tests. A
                ' missing year replaces the whole ID, dropping any earlier letters, and each
                ' letter is then appended only when absent. Example: "2017G" with ditJaar 2018
                ' becomes "2018", then "2018M", then "2018MW" and "2018MWL". With licence data
                ' imported, G is added after M, giving "2018MGWL".
                Positie = InStr(instellingen.conversieID, ditJaar.ToString)
                If Positie < 1 Then instellingen.conversieID = ditJaar.ToString
                Positie = InStr(instellingen.conversieID, "M")
                If Positie < 1 Then instellingen.conversieID += "M"

                If importSettings.importLicentieGegevens Then
                    Positie = InStr(instellingen.conversieID, "G")
                    If Positie < 1 Then instellingen.conversieID += "G"
                End If

                Positie = InStr(instellingen.conversieID, "W")
                If Positie < 1 Then instellingen.conversieID += "W"
                Positie = InStr(instellingen.conversieID, "L")
                If Positie < 1 Then instellingen.conversieID += "L"
                ' Saved before Process.Start, so the file on disk already holds the updated
                ' conversieID when the external program starts.
                instellingen.WriteFile(gebruiker)
                Application.DoEvents()
                ErBnaam = Pad & "instell.exe"
                Process.Start(ErBnaam, gebruiker.loginNaam)
                ' Each My.Forms access creates the default instance if none exists, so every Close
                ' call succeeds whether or not that step was ever shown. This form is closed last.
                My.Forms.frm_01Start.Close()
                My.Forms.frm_02WerkGevers.Close()
                My.Forms.frm_03KiesWerkGever.Close()
                My.Forms.frm_041EenWerkGever.Close()
                My.Forms.frm_042ControleWerkNemers.Close()
                My.Forms.frm_04ControleEenWerkGever.Close()
                My.Forms.frm_04ControleWerkGevers.Close()
                My.Forms.frm_05ImportOptions.Close()
                My.Forms.frm_06Confirm.Close()
                Me.Close()
            End If
            ' Restores the cursor on normal completion; the Catch does the same on failure.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErModule = "ElvoTo - frm_07StartImport - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Converts one employer record held in importGegevens and writes out the employer files. The
    ''' order matters. The record is read first and the sector taken from it. Fields are then
    ''' corrected and the year rules applied. Reservations and wage codes are read, and the target
    ''' folder is created. Conversies runs when the year differs. Only then are the reservation,
    ''' employer, wage-code and ledger files written and the optional files copied.
    ''' </summary>
    Private Sub WerkGeverImportActions(administratie As objAdministratie)

        Dim nieuwWerkNemerNummer As Integer
        Try
            Fase = 833
            ErBnaam = ""
            Fase = 2
            ' Every later step in this method edits the shared array loaded here in place.
            LeesWgForImport(administratie)
            Fase = 3
            ' SectorID must be set before the year rules below, which test it for "035" and "009",
            ' and before WerkNemerImportActions tests it for "009".
            BepaalSector()
            Fase = 4
            ' Passing "nvt" as fallback means an unknown employer code is never swapped for
            ' another code, only for the fixed 9999 text.
            importGegevens(25) = CheckCaoCode(importGegevens(25), "nvt")
            Fase = 5
            ' Checks the five characters at zero-based index 16 of field 21. On a leap-year match
            ' it passes position 17 to VervangDeelString to switch between 28/02 and 29/02. A
            ' field shorter than 21 characters throws into the Catch. When Conversies runs later,
            ' it rebuilds field 21 entirely.
            If VorigJaarSchrikkeljaar = True Then
                If importGegevens(21).Substring(16, 5) = "29/02" Then importGegevens(21) = VervangDeelString(importGegevens(21), 17, "28/02")
            End If
            If DitJaarSchrikkeljaar = True Then
                If importGegevens(21).Substring(16, 5) = "28/02" Then importGegevens(21) = VervangDeelString(importGegevens(21), 17, "29/02")
            End If

            Oude = importGegevens(21)
            Fase = 6
            ' Pads field 40 on the right with "0" to 50 characters. Later positional writes, such
            ' as position 36 in the 2018 rule, then find a character to replace.
            While importGegevens(40).Length < 50
                importGegevens(40) += "0"
            End While
            Fase = 7

            ' The next free employee number is one above the highest existing number. It only ever
            ' raises the counter in field 29, never lowers it. Example: highest employee 0042
            ' gives 43, and (10000 + 43).ToString = "10043" with Substring(1, 4) = "0043". This
            ' keeps four digits with leading zeros for numbers below 10000. An empty employee list
            ' gives 1.
            nieuwWerkNemerNummer = 0
            For Each aWerknemer As objWerknemer In administratie.listWerknemers
                If ConvertToInt32(aWerknemer.nummer) > nieuwWerkNemerNummer Then
                    nieuwWerkNemerNummer = ConvertToInt32(aWerknemer.nummer)
                End If
            Next
            nieuwWerkNemerNummer = nieuwWerkNemerNummer + 1
            Fase = 8
            If nieuwWerkNemerNummer > ConvertToInt32(importGegevens(29)) Then importGegevens(29) = (10000 + nieuwWerkNemerNummer).ToString.Substring(1, 4)
            Fase = 41
            ' Rule for 2017. It walks the slots at bases 50, 80, …, 350 (eleven slots, since the
            ' loop stops once Yplek reaches 380). For the listed fund numbers at base+23, it
            ' overwrites base+2 with one of two fixed identifiers. For sector "035", an empty or
            ' zero field 33 becomes six zeros, since Val gives 0 for empty text.
            If ditJaar = 2017 Then
                Dim Yplek As Integer
                Dim LkvNummer As Integer
                Yplek = 50
                Do
                    LkvNummer = ConvertToInt32(importGegevens(Yplek + 23))
                    If LkvNummer = 228 Or LkvNummer = 103 Or LkvNummer = 226 Or LkvNummer = 297 Or LkvNummer = 399 _
                        Or LkvNummer = 402 Or LkvNummer = 404 Then
                        importGegevens(Yplek + 2) = "UPAZW-U0536-1001"
                    ElseIf LkvNummer = 230 Or LkvNummer = 104 Or LkvNummer = 298 Or LkvNummer = 400 Or LkvNummer = 403 Or LkvNummer = 405 Then
                        importGegevens(Yplek + 2) = "UPAZW-U0536-1002"
                    End If
                    Yplek = Yplek + 30
                Loop Until Yplek > 350
                If SectorID = "035" Then
                    If Val(importGegevens(33)) = 0 Then importGegevens(33) = "000000"
                End If
            End If
            Dim yInstr As Integer
            Fase = 43
            ' Sets position 36 of field 40 to "1" when the upper-cased office name contains any of
            ' the listed names. Each test runs only while yInstr is still 0, meaning no earlier
            ' name matched.
            If ditJaar = 2018 Then
                yInstr = 0
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "RALNENO")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "EQUUS")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "SALARISZAKEN")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "KOMPANEN")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "GOOR ACCOUNTANCY")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "BRILETEC ADMINISTRATIE & ADVIES")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "KOBRA")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "il Caffè BV".ToUpper)
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "RENVOFEN")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "CHECK-SALARISSEN")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "ACTIVE ANTS BV")
                If yInstr <= 0 Then yInstr = InStr(UCase(instellingen.naamKantoor), "PIET VOORBEELD")
                If yInstr > 0 Then importGegevens(40) = VervangDeelString(importGegevens(40), 36, "1")
            End If

            Fase = 5
            Fase = 5
            ' Rule for 2018. Unless WG(621) is "J", slot 20 of the contribution table
            ' (importGegevens 620 to 649, base 620) is overwritten with a fixed 30-entry
            ' definition, entry n going to index 619 + n. Entries 27 and 28 land on base+26 and
            ' base+27. They carry the same default string that Conversies writes into those two
            ' fields.
            If ditJaar = 2018 Then
                If WG(621) = "J" Then
                    lst_Log.Items.Add("SpaWW NIET opgenomen in deze administratie. ")
                Else
                    ' Indexed 1 to 30, leaving element 0 unused, so the loop index maps straight
                    ' onto the target offset.
                    Dim SpaWwDef(30) As String
                    SpaWwDef(1) = "PAWW-regeling"
                    SpaWwDef(2) = "N"
                    SpaWwDef(3) = "SPAWW"
                    SpaWwDef(4) = "NN00000000000000000000"
                    SpaWwDef(5) = "JJ00000537010005370100"
                    SpaWwDef(6) = "0"
                    SpaWwDef(7) = "0.2"
                    SpaWwDef(8) = "P"
                    SpaWwDef(9) = "22"
                    SpaWwDef(10) = "50"
                    SpaWwDef(11) = "72"
                    SpaWwDef(12) = "0"
                    SpaWwDef(13) = "C"
                    SpaWwDef(14) = "0099"
                    SpaWwDef(15) = ""
                    SpaWwDef(16) = "NAAN"
                    SpaWwDef(17) = "JJ00000000000000000000"
                    SpaWwDef(18) = "1"
                    SpaWwDef(19) = "0000000000"
                    SpaWwDef(20) = "0000101001"
                    SpaWwDef(21) = "0"
                    SpaWwDef(22) = "1"
                    SpaWwDef(23) = "0"
                    SpaWwDef(24) = "11"
                    SpaWwDef(25) = " "
                    SpaWwDef(26) = " "
                    SpaWwDef(27) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    SpaWwDef(28) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    SpaWwDef(29) = ""
                    SpaWwDef(30) = "0"
                    For loop1 As Integer = 1 To 30
                        importGegevens(619 + loop1) = SpaWwDef(loop1)
                    Next
                    lst_Log.Items.Add("SpaWW opgenomen in deze administratie bij Wg/Inh/Werknemersverzekeringen. ")
                End If
            End If

            ' Sector "009" in 2018. The first slot among bases 350 to 650 whose base+23 holds
            ' either listed code becomes an active "Sectorpremie" slot with SRCODE=00903, and its
            ' base is kept in GrafischEerste. The other code is remembered in SectorWeg. A later
            ' slot holding it is emptied, and its base is kept in GrafischTweede.
            ' WerkNemerImportActions turns both bases into positions in Emp(94).
            If ditJaar = 2018 Then
                If SectorID = "009" Then
                    GrafischEerste = 0
                    GrafischTweede = 0
                    Dim loop1 As Integer
                    Dim SectorWeg As String = ""
                    ' Steps 350, 380, …, 650, which is eleven slots. Clearing only starts once
                    ' SectorWeg is set, so a slot that comes before the first match is never
                    ' cleared.
                    For loop1 = 350 To 650 Step 30
                        If SectorWeg = "" Then
                            If importGegevens(loop1 + 23).Trim = "84" Or importGegevens(loop1 + 23).Trim = "319" Then
                                GrafischEerste = loop1
                                importGegevens(loop1) = "Sectorpremie"
                                importGegevens(loop1 + 28) = "SRCODE=00903"
                                importGegevens(loop1 + 1) = "J"
                                lst_Log.Items.Add("Grafisch risicogroep 003 ingebouwd")
                                If importGegevens(loop1 + 23).Trim = "84" Then SectorWeg = "319" Else SectorWeg = "84"
                            End If
                        Else
                            If importGegevens(loop1 + 23).Trim = SectorWeg Then
                                GrafischTweede = loop1
                                importGegevens(loop1) = "WnvVrij"
                                importGegevens(loop1 + 1) = "N"
                                importGegevens(loop1 + 2) = ""
                                importGegevens(loop1 + 5) = "0"
                                importGegevens(loop1 + 28) = ""
                                importGegevens(loop1 + 23) = ""
                                lst_Log.Items.Add("Grafisch 2e risicogroep verwijderd")
                            End If
                        End If
                    Next
                End If
            End If
            ' Rule for 2018. Employer agreement codes starting with any of the listed three- or
            ' four-character prefixes are replaced by one fixed code. The length guards keep
            ' Substring from throwing on short values. WerkNemerImportActions applies the same
            ' mapping to each employee's Emp(45).
            If ditJaar = 2018 Then
                If importGegevens(25).Length >= 3 Then
                    If importGegevens(25).Substring(0, 3) = "609" Or importGegevens(25).Substring(0, 3) = "838" Or importGegevens(25).Substring(0, 3) = "945" Then
                        importGegevens(25) = "727 - FASHION  SPORT & LIFESTYLE (VH MODE- EN SPORT DETAILHANDEL)"
                    End If
                End If
                If importGegevens(25).Length >= 4 Then
                    If importGegevens(25).Substring(0, 4) = "1461" Or importGegevens(25).Substring(0, 4) = "1464" Then
                        importGegevens(25) = "727 - FASHION  SPORT & LIFESTYLE (VH MODE- EN SPORT DETAILHANDEL)"
                    End If
                End If

            End If

            Fase = 30
            LeesReserveringenForImport(administratie)
            Fase = 32
            ' Wage codes are read after the employer fields are corrected and are written back by
            ' SchrijfLoonCodesForImport further down.
            LeesLoonCodeForImport(administratie)
            Fase = 6
            ' This method runs only for new or renumbered administrations, so the Else branch is
            ' the renumbered case with its folder named by nieuwNummer. Directory.CreateDirectory
            ' does nothing when the folder already exists.
            If administratie.nieuw Then
                lst_Log.Items.Add("Maak pad " & Pad & administratie.nummer)
                Directory.CreateDirectory(Pad & administratie.nummer)
            Else
                lst_Log.Items.Add("Maak pad " & Pad & administratie.nieuwNummer)
                Directory.CreateDirectory(Pad & administratie.nieuwNummer)
            End If
            ' Runs only when the import year differs from the settings' book year. It rewrites
            ' field 21 and the contribution slots, so it must come before the writes below.
            If importSettings.importJaar.ToString <> instellingen.boekJaar Then Conversies()
            ' Only the first ten lines are trimmed. The other fields keep their padding, since
            ' many are read by fixed character position.
            For i As Integer = 1 To 10
                importGegevens(i) = importGegevens(i).Trim
            Next
            ' Val yields 0 for non-numeric text, so a bad hours field becomes 0 rather than
            ' throwing.
            wgUrenWk = Val(importGegevens(18))
            ' The write steps come last, so they see the final state of importGegevens and the
            ' data read above.
            SchrijfReserveringenForImport(administratie)
            SchrijfWerkGeverForImport(administratie)
            Fase = 773
            SchrijfLoonCodesForImport(administratie)
            Fase = 801
            SchrijfGrootboekForImport(administratie)

            ' Each optional file goes through SchrijfBestandForImport, which skips a missing
            ' source. The subsidy and end files are copied only when importing within the same
            ' year.
            SchrijfBestandForImport(administratie, administratie.directory + "\" + administratie.nummer + "grt2.dat", "grt2.dat")
            SchrijfBestandForImport(administratie, administratie.directory + "\" + administratie.nummer + "afd.dat", "afd.dat")
            SchrijfBestandForImport(administratie, administratie.directory + "\" + administratie.nummer + "grsl.dat", "grsl.dat")
            SchrijfBestandForImport(administratie, administratie.directory + "\" + administratie.nummer + "te.dat", "TE.dat")
            If importSettings.huidigJaar = importSettings.importJaar Then
                SchrijfBestandForImport(administratie, administratie.directory + "\" + administratie.nummer + "subs.dat", "subs.dat")
                SchrijfBestandForImport(administratie, administratie.directory + "\" + administratie.nummer + "eindh.dat", "eindh.dat")
            End If
            SchrijfLogosForImport(administratie)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - WerkGeverImportActions"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the source employer file into importGegevens from index 1, one line per element with
    ''' double quotes removed, and records the last used index in importGegevensLaatste. A line
    ''' beyond the array's upper bound throws into the Catch. wkrWit and wkrGroen are zeroed here
    ''' because GetJaarloonVakantieGeldSnipperdagen adds every employee's amounts to them.
    ''' </summary>
    Private Sub LeesWgForImport(administratie As objAdministratie)
        Dim loop1 As Integer = 1
        Try
            Fase = 834
            ErBnaam = administratie.directory + "\" + administratie.nummer + "wg.dat"
            Using sR As New StreamReader(ErBnaam)
                ' Fase stays at 1 for the whole read; it does not advance per line.
                Fase = loop1
                While Not sR.EndOfStream
                    importGegevens(loop1) = sR.ReadLine.Replace("""", "")
                    loop1 += 1
                End While
            End Using
            importGegevensLaatste = loop1 - 1
            wkrWit = 0
            wkrGroen = 0
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - LeesWgForImport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the 30 contribution slots of importGegevens from the fund table lvp6. Slot Yplek
    ''' has base Yplek*30 + 20, so slot 1 covers 50 to 79 and slot 30 covers 920 to 949, matching
    ''' the Conversies loop. The fund number sits at base+23, and 0 there leaves the slot untouched.
    ''' Rate fields become 22-character strings: a two-letter code, then two zero-padded
    ''' ten-character parts. Any exception ends the loop for all remaining slots.
    ''' </summary>
    Private Sub KoppelLvpAlles()
        Dim LvpNummer As Integer
        Dim ZvwWg As String = ""
        Dim ZvwBv As String = ""
        Dim Pv As String = ""
        Try
            Fase = 835
            ErBnaam = ""
            Fase = 1
            For Yplek = 1 To 30
                LvpNummer = ConvertToInt32(importGegevens(Yplek * 30 + 43))
                ErBnaam = "Inh " & Yplek & " Kopp " & LvpNummer
                If LvpNummer <> 0 Then
                    ' Fund numbers 1 and 5 also rename the slot (base+0).
                    If LvpNummer = 1 Then importGegevens(Yplek * 30 + 20) = "Zvw wg-heffing"
                    If LvpNummer = 5 Then importGegevens(Yplek * 30 + 20) = "Zvw bijdrage"
                    Fase = 3
                    ' Employer letters come from fund field 9. One character is doubled, two are
                    ' used as they are, and anything longer, or an empty field, gives "NN". "MM"
                    ' is then turned into "TT".
                    If lvp6(LvpNummer, 9) <> Nothing Then
                        If lvp6(LvpNummer, 9).ToString.Length = 1 Then
                            ZvwWg = lvp6(LvpNummer, 9) + lvp6(LvpNummer, 9)
                        ElseIf lvp6(LvpNummer, 9).ToString.Length = 2 Then
                            ZvwWg = lvp6(LvpNummer, 9)
                        Else
                            ZvwWg = "NN"
                        End If
                    Else
                        ZvwWg = "NN"
                    End If
                    If ZvwWg = "MM" Then ZvwWg = "TT"
                    Fase = 31
                    ' Example: letters "JJ", field 5 "250" and field 21 "1.5" give "JJ", then
                    ' "250" padded with zeros to ten characters, then 1.5 × 100 = "150" padded to
                    ' ten. The result goes to base+3. A zero or missing field 5 gives the letters
                    ' and twenty zeros instead, and "*" in field 21 gives an amount of 0.
                    If Val(lvp6(LvpNummer, 5)) <= 0 Then
                        ZvwWg = ZvwWg & "00000000000000000000"
                    Else
                        ZvwWg = ZvwWg & AddCharToString(lvp6(LvpNummer, 5), "0", 10, GeneralFunctions.StartPosition.Behind, 0)
                        Dim hoeveel As String
                        If lvp6(LvpNummer, 21) = "*" Then
                            hoeveel = "0"
                        Else
                            hoeveel = (Val(lvp6(LvpNummer, 21)) * 100).ToString
                        End If
                        hoeveel = AddCharToString(hoeveel, "0", 10, GeneralFunctions.StartPosition.Behind, 0)
                        ZvwWg = ZvwWg & hoeveel
                    End If
                    importGegevens(Yplek * 30 + 23) = ZvwWg
                    Fase = 4
                    importGegevens(Yplek * 30 + 36) = ""
                    Fase = 4
                    ' Same layout for base+4, using fields 6, 20 and 22. A field 20 of "8", or of
                    ' three or more characters, gives "DD", and "MM" becomes "TT". "*" in field 22
                    ' gives an amount of 0. A zero field 6 gives the 22-character "NN" default.
                    If Val(lvp6(LvpNummer, 6)) <= 0 Then
                        ZvwBv = "NN00000000000000000000"
                    Else
                        If lvp6(LvpNummer, 20) = "8" Then
                            ZvwBv = "DD"
                        ElseIf lvp6(LvpNummer, 20).ToString.Length = 1 Then
                            ZvwBv = lvp6(LvpNummer, 20) + lvp6(LvpNummer, 20)
                        ElseIf Len(lvp6(LvpNummer, 20)) = 2 Then
                            ZvwBv = lvp6(LvpNummer, 20)
                        Else
                            ZvwBv = "DD"
                        End If
                        If ZvwBv = "MM" Then ZvwBv = "TT"
                        ZvwBv = ZvwBv & AddCharToString(lvp6(LvpNummer, 6), "0", 10, GeneralFunctions.StartPosition.Behind, 0)
                        Dim hoeveel As String
                        If lvp6(LvpNummer, 22) = "*" Then
                            hoeveel = "0"
                        Else
                            hoeveel = (Val(lvp6(LvpNummer, 22)) * 100).ToString
                        End If
                        hoeveel = AddCharToString(hoeveel, "0", 10, GeneralFunctions.StartPosition.Behind, 0)
                        ZvwBv = ZvwBv & hoeveel
                    End If
                    importGegevens(Yplek * 30 + 24) = ZvwBv
                    Fase = 51
                    ' The third string, at base+16, has only one ten-character part after the
                    ' letters (from field 23), so it is 12 characters long. "*" in field 24 gives
                    ' "DD", and a zero field 23 gives the 22-character "NN" default.
                    If Val(lvp6(LvpNummer, 23)) <= 0 Then
                        Pv = "NN00000000000000000000"
                    Else
                        If lvp6(LvpNummer, 24) = "*" Then
                            Pv = "DD"
                        ElseIf Len(lvp6(LvpNummer, 24)) = 1 Then
                            Pv = lvp6(LvpNummer, 24) + lvp6(LvpNummer, 24)
                        ElseIf Len(lvp6(LvpNummer, 24)) = 2 Then
                            Pv = lvp6(LvpNummer, 24)
                        Else
                            Pv = "NN"
                        End If
                        Dim hoeveel As String
                        hoeveel = AddCharToString(lvp6(LvpNummer, 23), "0", 10, GeneralFunctions.StartPosition.Behind, 0)
                        Pv = Pv & hoeveel
                    End If
                    importGegevens(Yplek * 30 + 36) = Pv
                    Fase = 6
                    ' Fields 7 and 8 go to base+5 and base+6, the same two places Conversies fills
                    ' from the dated rate strings. These fund values therefore replace those.
                    importGegevens(Yplek * 30 + 25) = lvp6(LvpNummer, 7)
                    Fase = 7
                    importGegevens(Yplek * 30 + 26) = lvp6(LvpNummer, 8)
                    Fase = 8
                    ' The five listed codes in field 10 go to base+7, any other value goes to
                    ' base+17, and "*" leaves both untouched.
                    If lvp6(LvpNummer, 10) <> "*" Then
                        If lvp6(LvpNummer, 10) = "BD" Then
                            importGegevens(Yplek * 30 + 27) = lvp6(LvpNummer, 10)
                        ElseIf lvp6(LvpNummer, 10) = "BU1" Then
                            importGegevens(Yplek * 30 + 27) = lvp6(LvpNummer, 10)
                        ElseIf lvp6(LvpNummer, 10) = "BU2" Then
                            importGegevens(Yplek * 30 + 27) = lvp6(LvpNummer, 10)
                        ElseIf lvp6(LvpNummer, 10) = "BK" Then
                            importGegevens(Yplek * 30 + 27) = lvp6(LvpNummer, 10)
                        ElseIf lvp6(LvpNummer, 10) = "BJ" Then
                            importGegevens(Yplek * 30 + 27) = lvp6(LvpNummer, 10)
                        Else
                            importGegevens(Yplek * 30 + 37) = lvp6(LvpNummer, 10)
                        End If
                    End If
                    Fase = 9
                    ' Field 11 is split into its first and last ten characters, at base+18 and
                    ' base+19. A value shorter than ten characters throws and stops the remaining
                    ' slots.
                    If lvp6(LvpNummer, 11) <> Nothing Then
                        If lvp6(LvpNummer, 11) <> "*" Then
                            importGegevens(Yplek * 30 + 38) = lvp6(LvpNummer, 11).ToString.Substring(0, 10)
                            importGegevens(Yplek * 30 + 39) = lvp6(LvpNummer, 11).ToString.Substring(lvp6(LvpNummer, 11).ToString.Length - 10)
                        End If
                    End If

                    Fase = 10
                    If lvp6(LvpNummer, 12) <> Nothing Then
                        If lvp6(LvpNummer, 12) <> "*" Then
                            importGegevens(Yplek * 30 + 33) = lvp6(LvpNummer, 12)
                        End If
                    End If
                    If lvp6(LvpNummer, 19) <> Nothing Then
                        If lvp6(LvpNummer, 19) <> "*" Then
                            importGegevens(Yplek * 30 + 34) = lvp6(LvpNummer, 19)
                        End If
                    End If
                    Fase = 11
                    ' The fourth character (index 3) of field 13 sets the letter at base+12: "C"
                    ' and "V" give "C", "D" and "P" give "P", and "M" stays "M". Any other letter
                    ' leaves base+12 as it was.
                    importGegevens(Yplek * 30 + 35) = lvp6(LvpNummer, 13)
                    If lvp6(LvpNummer, 13).Substring(3, 1) = "C" Or lvp6(LvpNummer, 13).Substring(3, 1) = "V" Then
                        importGegevens(Yplek * 30 + 32) = "C"
                    ElseIf lvp6(LvpNummer, 13).Substring(3, 1) = "D" Then
                        importGegevens(Yplek * 30 + 32) = "P"
                    ElseIf lvp6(LvpNummer, 13).Substring(3, 1) = "P" Then
                        importGegevens(Yplek * 30 + 32) = "P"
                    ElseIf lvp6(LvpNummer, 13).Substring(3, 1) = "M" Then
                        importGegevens(Yplek * 30 + 32) = "M"
                    End If
                    Fase = 12
                    importGegevens(Yplek * 30 + 31) = lvp6(LvpNummer, 14)
                    Fase = 13
                    importGegevens(Yplek * 30 + 22) = lvp6(LvpNummer, 4)
                    Fase = 14
                    ' The dated strings go to base+26 and base+27 only when their first five
                    ' characters, plus "/" and the import year, parse as a date; for example
                    ' "01/07" is tested as "01/07/" followed by importJaar. Values shorter than 20
                    ' characters get the default string instead. A failed date test leaves the
                    ' value Conversies wrote.
                    If lvp6(LvpNummer, 17) <> Nothing Then
                        If lvp6(LvpNummer, 17).ToString.Length >= 20 Then
                            If IsDate(lvp6(LvpNummer, 17).ToString.Substring(0, 5) & "/" & importSettings.importJaar) Then
                                importGegevens(Yplek * 30 + 46) = lvp6(LvpNummer, 17)
                            End If
                        Else
                            importGegevens(Yplek * 30 + 46) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                        End If

                    End If
                    Fase = 15
                    Fase = 1555
                    If lvp6(LvpNummer, 18) <> Nothing Then
                        If Len(lvp6(LvpNummer, 18)) >= 20 Then
                            Fase = 1556
                            If IsDate(lvp6(LvpNummer, 18).ToString.Substring(0, 5) & "/" & importSettings.importJaar) Then
                                importGegevens(Yplek * 30 + 47) = lvp6(LvpNummer, 18)
                            End If
                        Else
                            importGegevens(Yplek * 30 + 47) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                        End If
                    End If

                    Fase = 16
                    ' Marker codes swap the two rate strings at base+3 and base+4 for pairs from
                    ' AP. All markers are tested in the code field at base+2. The WNSWAO* and
                    ' WNSWAODIFF* markers take AP(120) and AP(125), WNSWE* takes AP(100) and
                    ' AP(105), and both ZVW markers take AP(110) and AP(115). Each value goes
                    ' through AddCharToString to ten characters and is trimmed before comparing.
                    If AddCharToString(importGegevens(Yplek * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Left, 0).Trim = "WNSWA*" Then
                        importGegevens(Yplek * 30 + 23) = AP(90).ToString
                        importGegevens(Yplek * 30 + 24) = AP(95).ToString
                    ElseIf AddCharToString(importGegevens(Yplek * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Left, 0).Trim = "WNSWAO*" Then
                        importGegevens(Yplek * 30 + 23) = AP(120).ToString
                        importGegevens(Yplek * 30 + 24) = AP(125).ToString
                    ElseIf AddCharToString(importGegevens(Yplek * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Left, 0).Trim = "WNSWAODIFF*" Then
                        importGegevens(Yplek * 30 + 23) = AP(120).ToString
                        importGegevens(Yplek * 30 + 24) = AP(125).ToString
                    ElseIf AddCharToString(importGegevens(Yplek * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Left, 0).Trim = "WNSWE*" Then
                        importGegevens(Yplek * 30 + 23) = AP(100).ToString
                        importGegevens(Yplek * 30 + 24) = AP(105).ToString
                    ElseIf AddCharToString(importGegevens(Yplek * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Left, 0).Trim = "WNSZVW*" Then
                        importGegevens(Yplek * 30 + 23) = AP(110).ToString
                        importGegevens(Yplek * 30 + 24) = AP(115).ToString
                    ElseIf AddCharToString(importGegevens(Yplek * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Left, 0).Trim = "WNSZVWV*" Then
                        importGegevens(Yplek * 30 + 23) = AP(110).ToString
                        importGegevens(Yplek * 30 + 24) = AP(115).ToString
                    End If

                    Fase = 17

                    If lvp6(LvpNummer, 15) <> Nothing Then
                        Dim yinstr1 As Integer = 0
                        ' IndexOf is zero-based and Mid is one-based, hence +4 to skip "SR=".
                        ' Example: "SR=00903" gives index 0, and Mid from position 4 for five
                        ' characters returns "00903". That is stored as "SRCODE=00903", the form
                        ' BepaalSector parses. The search ignores case, but Mid copies the
                        ' original text.
                        yinstr1 = lvp6(LvpNummer, 15).ToString.ToUpper.IndexOf("SR=")
                        If yinstr1 <> -1 Then
                            importGegevens(Yplek * 30 + 48) = "SRCODE=" & Mid(lvp6(LvpNummer, 15), yinstr1 + 4, 5)
                        End If

                    End If

                    Fase = 18

                    ' The first character of field 16 sets base+21 and the second sets base+20,
                    ' "J" becoming "1" and "N" becoming "0". Any other character leaves the target
                    ' unchanged.
                    If Strings.Left(lvp6(LvpNummer, 16), 1) = "J" Then
                        importGegevens(Yplek * 30 + 41) = "1"

                    ElseIf Strings.Left(lvp6(LvpNummer, 16), 1) = "N" Then
                        importGegevens(Yplek * 30 + 41) = "0"
                    End If
                    If Mid(lvp6(LvpNummer, 16), 2, 1) = "J" Then
                        importGegevens(Yplek * 30 + 40) = "1"
                    ElseIf Mid(lvp6(LvpNummer, 16), 2, 1) = "N" Then
                        importGegevens(Yplek * 30 + 40) = "0"
                    End If


                End If

            Next
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - KoppelLvpAlles"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Handles every selected employee of one administration. It reads the source record into Emp
    ''' and rejects failing employees. For the others it copies their LK and TE files, normalises
    ''' Emp, and writes it with SchrijfWerkNemerForImport. It also uses employer state left in
    ''' shared variables: importGegevens(25), SectorID, GrafischEerste and GrafischTweede.
    ''' </summary>
    Private Sub WerkNemerImportActions(administratie As objAdministratie)
        Dim nieuwWerkNemerNummer As Integer
        Try
            Fase = 4
            ErBnaam = ""
            nieuwWerkNemerNummer = 0

            ' Reservations are read again here, so this also happens for existing administrations
            ' that skip WerkGeverImportActions.
            LeesReserveringenForImport(administratie)

            For Each werkNemer As objWerknemer In administratie.listWerknemers

                ' Unselected employees are neither copied nor logged.
                If werkNemer.userSelected Then
                    werkNemer.counter = nieuwWerkNemerNummer
                    Fase = 102

                    lst_Log.Items.Add("Werknemer " & werkNemer.nummer & " " & werkNemer.naam)
                    LblEmp.Text = werkNemer.nummer & " " & werkNemer.naam
                    ' WgNr and EmpNr are set just before LeesEmpStam. Pad is pointed at the source
                    ' folder only for that call, then restored from Oude, so every later read and
                    ' write in this loop uses the target folder again.
                    WgNr = administratie.nummer
                    EmpNr = werkNemer.nummer
                    Oude = Pad
                    Pad = importSettings.bron
                    LeesEmpStam()
                    Pad = Oude
                    ' Only employees that pass the checks get their files copied and their record
                    ' written. Rejected ones are logged by WerkNemerChecks and left out of the
                    ' target.
                    If WerkNemerChecks(werkNemer) = True Then
                        Fase = 105
                        SchrijfWerknemerBestand(administratie, werkNemer, "LK")
                        SchrijfWerknemerBestand(administratie, werkNemer, "TE")

                        Fase = 115
                        ErBnaam = "emp93 " & Emp(93)
                        ' Trims, then removes only the first remaining space. Example: " AB 12 34
                        ' " becomes "AB 12 34", then Left 2 plus Right 5 gives "AB12 34".
                        Emp(93) = Emp(93).Trim
                        Dim Positie As Integer = InStr(Emp(93), " ")
                        If Positie > 0 Then
                            Emp(93) = Strings.Left(Emp(93), Positie - 1) & Strings.Right(Emp(93), Len(Emp(93)) - Positie)
                        End If
                        Emp(57) = "0"

                        Fase = 120
                        ' Rule for 2018. It clears a fixed set of Emp fields and maps the
                        ' one-letter end reason to a digit: O→1, A→2, W→3, V→6. Any other value,
                        ' including one that is already a digit, becomes 0.
                        If ditJaar = 2018 Then
                            Fase = 125
                            Emp(31) = ""
                            Emp(32) = ""
                            Emp(33) = ""
                            Emp(34) = ""
                            Emp(35) = ""
                            Emp(36) = ""
                            Emp(38) = ""
                            Emp(46) = ""
                            Emp(47) = ""
                            Emp(52) = ""
                            Emp(53) = ""
                            Emp(54) = ""
                            Emp(55) = ""
                            Emp(69) = ""
                            Emp(81) = ""
                            Emp(82) = ""
                            Emp(85) = ""
                            Emp(87) = ""
                            Emp(106) = ""
                            If olpInformatie.redenEindeIkvCode = "O" Then
                                olpInformatie.redenEindeIkvCode = "1"
                            ElseIf olpInformatie.redenEindeIkvCode = "A" Then
                                olpInformatie.redenEindeIkvCode = "2"
                            ElseIf olpInformatie.redenEindeIkvCode = "W" Then
                                olpInformatie.redenEindeIkvCode = "3"
                            ElseIf olpInformatie.redenEindeIkvCode = "V" Then
                                olpInformatie.redenEindeIkvCode = "6"
                            Else
                                olpInformatie.redenEindeIkvCode = "0"
                            End If

                        End If
                        Fase = 130
                        ' Rule for 2018, mirroring the employer rule on the trimmed Emp(45). A
                        ' value of exactly three characters is compared whole. Values of zero to
                        ' two characters take the employer code from field 25. CheckCaoCode then
                        ' runs with the employer code as fallback, so an unknown employee code
                        ' falls back to it when it has at least four characters.
                        If ditJaar = 2018 Then
                            Dim CaoInkomend = Emp(45).Trim
                            If CaoInkomend.Length >= 4 Then
                                If CaoInkomend.Substring(0, 4) = "1461" Or CaoInkomend.Substring(0, 4) = "1464" Then
                                    Emp(45) = "727 - FASHION  SPORT & LIFESTYLE (VH MODE- EN SPORT DETAILHANDEL)"
                                End If
                                If CaoInkomend.Substring(0, 3) = "609" Or CaoInkomend.Substring(0, 3) = "838" Or CaoInkomend.Substring(0, 3) = "945" Then
                                    Emp(45) = "727 - FASHION  SPORT & LIFESTYLE (VH MODE- EN SPORT DETAILHANDEL)"
                                End If
                            ElseIf CaoInkomend.Length = 3 Then
                                If CaoInkomend = "609" Or CaoInkomend = "838" Or CaoInkomend = "945" Then
                                    Emp(45) = "727 - FASHION  SPORT & LIFESTYLE (VH MODE- EN SPORT DETAILHANDEL)"
                                End If
                            ElseIf CaoInkomend.Length < 5 Then
                                Emp(45) = importGegevens(25)
                            End If
                        End If
                        Fase = 135
                        ErBnaam = "emp45 " & Emp(45)
                        Emp(45) = CheckCaoCode(Emp(45), importGegevens(25))
                        Fase = 140
                        ErBnaam = "getcumulatieven"
                        ' Must run before GetJaarloonVakantieGeldSnipperdagen. It seeds
                        ' reserveringenCum and the two subsidy counters, which that method then
                        ' adds to.
                        GetCumulatieven()
                        Fase = 145
                        ErBnaam = "GetJaarloonVakantieGeldSnipperdagen"
                        GetJaarloonVakantieGeldSnipperdagen(administratie, werkNemer)
                        ErBnaam = "emp165 " & Emp(165)
                        ' The subsidy counters, seeded from these same fields and increased per
                        ' booking, are written back.
                        Emp(165) = SubsidieLwMx.ToString
                        ErBnaam = "emp166 " & Emp(166)
                        Emp(166) = SubsidieOnMx.ToString

                        Fase = 150
                        ErBnaam = "Settariefgroep"
                        ' SetTariefGroep and BankRegelcontrole both rewrite Emp in place before
                        ' the record is written.
                        SetTariefGroep()
                        Fase = 155
                        Fase = 165
                        ' A bank line of the wrong length is blanked, but the employee is still
                        ' imported; only a log line is added.
                        If BankRegelcontrole() = False Then
                            lst_Log.Items.Add("Werknemer " & EmpNr & " Bankrecord klopt niet. Aangepast en nu leeg.")
                        End If
                        Fase = 175
                        ' Turns the slot bases found in WerkGeverImportActions into one-based
                        ' positions in Emp(94) using (base − 50) / 30 + 1. Example: GrafischEerste
                        ' 380 gives 12, so position 12 becomes "1". The emptied slot's position
                        ' becomes "0". Without a slot found there (another year, an existing
                        ' administration) Emp(94) stays as it is.
                        If SectorID = "009" And GrafischEerste > 0 Then
                            Emp(94) = VervangDeelString(Emp(94), ConvertToInt32((GrafischEerste - 50) / 30 + 1), "1")
                            If GrafischTweede > 0 Then Emp(94) = VervangDeelString(Emp(94), ConvertToInt32((GrafischTweede - 50) / 30 + 1), "0")
                        End If
                        Fase = 200
                        ' Emp(80) is rebuilt as four flag characters, all "0" first. Emp(84) is 18
                        ' characters; a second character of "1" triggers the check, and characters
                        ' 11 to 18 hold a ddmmyyyy date. Example: "15032016" is tested as
                        ' 15/03/2016, and three years later (15/03/2019) is past the fixed cut-off
                        ' date, so position 1 is set. An unparseable date sets it anyway, with a
                        ' log line saying the term was not checked.
                        Emp(80) = "0000"
                        If Emp(84).Length = 18 Then
                            If Emp(84).Substring(1, 1) = "1" Then
                                If IsDatum(Emp(84).Substring(10, 2) & "/" & Emp(84).Substring(12, 2) & "/" & Emp(84).Substring(14, 4)) Then
                                    Dim TestDate As Date
                                    ConvertToDate(Emp(84).Substring(10, 2) & "/" & Emp(84).Substring(12, 2) & "/" & Emp(84).Substring(14, 4), TestDate, "00/00/0000", False, "")
                                    TestDate = TestDate.AddYears(3)
                                    Dim DatumVanaf As Date
                                    DatumVanaf = #1/4/2018#
                                    If TestDate > DatumVanaf Then
                                        Emp(80) = VervangDeelString(Emp(80), 1, "1")
                                        lst_Log.Items.Add("Werknemer " & EmpNr & " LKV ouderen aan")
                                    End If
                                Else
                                    Emp(80) = VervangDeelString(Emp(80), 1, "1")
                                    lst_Log.Items.Add("Werknemer " & EmpNr & " LKV ouderen aan ZONDER LOOPTIJDCONTROLE")
                                End If
                            End If
                        End If
                        ' Four cases keyed on gehandicaptenKorting, all using the ten-character
                        ' date in Emp(83). Cases 1 and 2 add three years, cases 3 and 4 one year,
                        ' compared with the same cut-off. Cases 1, 2 and 3 set positions 2, 3 and
                        ' 4 of Emp(80), and case 4 sets position 3. A missing or invalid date sets
                        ' the flag anyway and logs "ZONDER LOOPTIJDCONTROLE". A valid date past
                        ' its term leaves the flag off, with no log line.
                        If sociaalInformatie.gehandicaptenKorting = 1 Then
                            Dim GeldigPasHandicap As Boolean
                            GeldigPasHandicap = False
                            If Emp(83).Length = 10 Then
                                If IsDatum(Emp(83)) Then
                                    GeldigPasHandicap = True
                                    Dim TestDate As Date
                                    ConvertToDate(Emp(83), TestDate, "00/00/0000", False, "")
                                    TestDate = TestDate.AddYears(3)
                                    Dim DatumVanaf As Date
                                    DatumVanaf = #1/4/2018#
                                    If TestDate > DatumVanaf Then
                                        Emp(80) = VervangDeelString(Emp(80), 2, "1")
                                        lst_Log.Items.Add("Werknemer " & EmpNr & " LKV arbeidsgehandicapt aan")
                                    End If
                                End If
                            End If
                            If GeldigPasHandicap = False Then
                                Emp(80) = VervangDeelString(Emp(80), 2, "1")
                                lst_Log.Items.Add("Werknemer " & EmpNr & " LKV arbeidsgehandicapt aan ZONDER LOOPTIJDCONTROLE")
                            End If
                        End If
                        If sociaalInformatie.gehandicaptenKorting = 2 Then
                            Dim GeldigPasHandicap As Boolean
                            GeldigPasHandicap = False
                            If Emp(83).Length = 10 Then
                                If IsDatum(Emp(83)) Then
                                    GeldigPasHandicap = True
                                    Dim TestDate As Date
                                    ConvertToDate(Emp(83), TestDate, "00/00/0000", False, "")
                                    TestDate = TestDate.AddYears(3)
                                    Dim DatumVanaf As Date
                                    DatumVanaf = #1/4/2018#
                                    If TestDate > DatumVanaf Then
                                        Emp(80) = VervangDeelString(Emp(80), 3, "1")
                                        lst_Log.Items.Add("Werknemer " & EmpNr & " LKV arbeidsgehandicapt aan")
                                    End If
                                End If
                            End If
                            If GeldigPasHandicap = False Then
                                Emp(80) = VervangDeelString(Emp(80), 3, "1")
                                lst_Log.Items.Add("Werknemer " & EmpNr & " LKV arbeidsgehandicapt aan ZONDER LOOPTIJDCONTROLE")
                            End If
                        End If

                        ' One-year term instead of three; the flag goes to position 4.
                        If sociaalInformatie.gehandicaptenKorting = 3 Then
                            Dim GeldigPasHandicap As Boolean
                            GeldigPasHandicap = False
                            If Emp(83).Length = 10 Then
                                If IsDatum(Emp(83)) Then
                                    GeldigPasHandicap = True
                                    Dim TestDate As Date
                                    ConvertToDate(Emp(83), TestDate, "00/00/0000", False, "")
                                    TestDate = TestDate.AddYears(1)
                                    Dim DatumVanaf As Date
                                    DatumVanaf = #1/4/2018#
                                    If TestDate > DatumVanaf Then
                                        Emp(80) = VervangDeelString(Emp(80), 4, "1")
                                        lst_Log.Items.Add("Werknemer " & EmpNr & " LKV arbeidsgehandicapt herplaatst aan")
                                    End If
                                End If
                            End If
                            If GeldigPasHandicap = False Then
                                Emp(80) = VervangDeelString(Emp(80), 4, "1")
                                lst_Log.Items.Add("Werknemer " & EmpNr & " LKV arbeidsgehandicapt herplaatst aan ZONDER LOOPTIJDCONTROLE")
                            End If
                        End If
                        ' One-year term, flag at position 3, with its own log text.
                        If sociaalInformatie.gehandicaptenKorting = 4 Then
                            Dim GeldigPasHandicap As Boolean
                            GeldigPasHandicap = False
                            If Emp(83).Length = 10 Then
                                If IsDatum(Emp(83)) Then
                                    GeldigPasHandicap = True
                                    Dim TestDate As Date
                                    ConvertToDate(Emp(83), TestDate, "00/00/0000", False, "")
                                    TestDate = TestDate.AddYears(1)
                                    Dim DatumVanaf As Date
                                    DatumVanaf = #1/4/2018#
                                    If TestDate > DatumVanaf Then
                                        Emp(80) = VervangDeelString(Emp(80), 3, "1")
                                        lst_Log.Items.Add("Werknemer " & EmpNr & " LKV banenafspraak herplaatst aan")
                                    End If
                                End If
                            End If
                            If GeldigPasHandicap = False Then
                                Emp(80) = VervangDeelString(Emp(80), 3, "1")
                                lst_Log.Items.Add("Werknemer " & EmpNr & " LKV banenafspraak herplaatst aan ZONDER LOOPTIJDCONTROLE")
                            End If
                        End If

                        ' Both source fields are reset after the flags are derived, so the written
                        ' record keeps the result only in Emp(80).
                        Emp(83) = "  /  /"
                        Emp(84) = "000000000000000000"
                        Fase = 170
                        'schrijf wnstam
                        SchrijfWerkNemerForImport(administratie, werkNemer)

                    End If

                End If
            Next

            Fase = 9876
        Catch ex As Exception
            ' After ErPres, the End statement stops the whole application. One failing employee
            ' therefore aborts the remaining employees, administrations and the master-file step.
            ErModule = "ElvoTo - frm_07StartImport - WerkNemerImportActions"
            ErPres()
            End
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a birth date is present and, if the out-of-service option is on, the
    ''' employee is still employed. Both checks run before the decision, so both problems can be
    ''' logged for one employee. The results are also stored on werkNemer, and an exception counts
    ''' as failure.
    ''' </summary>
    Private Function WerkNemerChecks(werkNemer As objWerknemer) As Boolean
        WerkNemerChecks = False
        Dim isError As Boolean = False
        Try
            Fase = 719
            ErBnaam = ""
            Fase = 9
            werkNemer.geenGeboorteDatum = Not CheckGeboorteDatum()
            If werkNemer.geenGeboorteDatum = True Then
                lst_Log.Items.Add("Er is geen geboortedatum gevuld. gegevens worden niet geïmporteerd.")
                isError = True
            End If
            If importSettings.importOntslag = True Then
                werkNemer.ontslagen = CheckIfWerknemerUitDienst()
                If werkNemer.ontslagen = True Then
                    lst_Log.Items.Add("Werknemer is uit dienst. gegevens worden niet geïmporteerd.")
                    isError = True
                End If
            End If
            If isError Then Exit Function
            WerkNemerChecks = True
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - WerkNemerChecks"
            ErPres()
            WerkNemerChecks = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the incoming code when it starts with "9999", or when its number part matches the
    ''' start of some Cao(1..CaoLaatste) entry. The number part is the text before the first hyphen,
    ''' which must come after index 1. Otherwise it returns CaoWg if that is not "nvt" and has at
    ''' least four characters, else the fixed 9999 text. Example: "727 - …" has its hyphen at index
    ''' 4, so "727 " with its trailing space is compared. Values under four characters always fall
    ''' through to the fallback.
    ''' </summary>
    Private Function CheckCaoCode(CaoInkomend As String, CaoWg As String) As String
        Dim Correct As Boolean
        Try
            Fase = 771
            ErBnaam = ""
            Correct = False
            Fase = 409
            ErBnaam = CaoInkomend
            Correct = False
            If Len(CaoInkomend) >= 4 Then
                If CaoInkomend.Substring(0, 4) <> "9999" Then
                    If CaoInkomend.IndexOf("-") > 1 Then
                        ErBnaam = CaoInkomend & " >> " & CaoInkomend.IndexOf("-").ToString
                        Dim caoNummer As String = CaoInkomend.Substring(0, CaoInkomend.IndexOf("-"))
                        For loop1 As Integer = 1 To CaoLaatste
                            ' A Cao entry shorter than caoNummer throws here, and the Catch
                            ' returns the 9999 text.
                            If Cao(loop1).Substring(0, Len(caoNummer)) = caoNummer Then
                                Correct = True
                                Exit For
                            End If
                        Next
                    End If
                Else
                    Correct = True
                End If
            End If
            If Correct = True Then
                CheckCaoCode = CaoInkomend
                Exit Function
            End If
            If CaoWg <> "nvt" And Len(CaoWg) >= 4 Then
                CheckCaoCode = CaoWg
            Else
                CheckCaoCode = "9999 - GEEN REGULIERE CAO VAN TOEPASSING"
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - CheckCaoCode"
            CheckCaoCode = "9999 - GEEN REGULIERE CAO VAN TOEPASSING"
            ErPres()
        End Try

    End Function
    ''' <summary>
    ''' Loads the nine reservation balances from Emp(111) to Emp(119). The last seven characters are
    ''' an amount in cents, and a trailing "-" marks it negative; Val stops at the sign. Example:
    ''' "…0012345" gives 123.45 and "…012345-" gives −123.45. Fields shorter than 24 characters are
    ''' skipped, so their balance starts from 0.
    ''' </summary>
    Private Sub GetCumulatieven()
        Dim loop1 As Integer
        Try
            Fase = 773
            ErBnaam = ""
            Fase = 50
            ErBnaam = "cum begin jaar"
            For loop1 = 1 To 9
                reserveringenCum(loop1) = 0
                If Emp(110 + loop1).Length >= 24 Then

                    If Emp(110 + loop1).Substring(Emp(110 + loop1).Length - 1) = "-" Then
                        reserveringenCum(loop1) = (Val(Emp(110 + loop1).Substring(Emp(110 + loop1).Length - 7)) / 100) * -1
                    Else
                        reserveringenCum(loop1) = (Val(Emp(110 + loop1).Substring(Emp(110 + loop1).Length - 7)) / 100)
                        If loop1 = 1 Then getal = Val(Emp(111))
                    End If
                End If
            Next

            Fase = 52
            ' The subsidy counters start from the stored month counts;
            ' GetJaarloonVakantieGeldSnipperdagen adds one per qualifying booking.
            SubsidieLwMx = ConvertToInt32(Emp(165))
            SubsidieOnMx = ConvertToInt32(Emp(166))

        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - GetCumulatieven"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Walks the employee's payslip bookings one at a time. It totals holiday pay, the work-cost
    ''' amounts, subsidy months and salary, adjusts the reservation balances, and writes the results
    ''' back into Emp. All of it sits behind the jaarloon or vakantiegeld option; with neither
    ''' chosen, Emp is left as it is.
    ''' </summary>
    Private Sub GetJaarloonVakantieGeldSnipperdagen(administratie As objAdministratie, werkNemer As objWerknemer)
        Dim Vakantiegeld As Double = 0
        Dim Teller As Long
        Dim Progressie As String = ""
        Dim ProgressieInteger As Integer
        Dim cumulatieveSalaris As Double = 0
        Dim ReserveringCodeCount As Integer
        Dim loop1 As Integer
        Dim loop2 As Integer
        Dim ReserveringNummer As Double
        Dim loop2c As Integer
        Try
            Fase = 719
            ErBnaam = "getjl"

            Fase = 114
            If importSettings.importJaarloon Or importSettings.importVakantieGeld Then
                ' Starts from the two holiday-pay amounts already in the record. They also count
                ' toward wkrWit, the total shared across the administration.
                Vakantiegeld = Val(Emp(125)) + Val(Emp(175))
                wkrWit = wkrWit + Vakantiegeld

                Fase = 1141
                ErBnaam = "1141"
                LeesSlipFileForImport(administratie, werkNemer)
                Fase = 1145
                ProgressieInteger = 0
                ' BoeknEind is shared state, reset here and set only by the "LEEG" test below.
                BoeknEind = False

                ' Booking numbers count up from 1. The walk ends at the first booking whose
                ' sl(1,1) is "LEEG".
                While Not BoeknEind
                    ProgressieInteger += 1
                    Fase = 1147
                    ErBnaam = "1147"
                    LeesBoeking(ProgressieInteger)


                    If sl(1, 1) = "LEEG" Then
                        BoeknEind = True
                    Else
                        ErBnaam = "leesboeking"
                        Fase = 1148
                        LeesBoeking(ProgressieInteger)
                        'Lees de posten van het slipbestand
                        Fase = 1149
                        ' Rows 6 and 8 of column 5 add to the holiday-pay total and to one of the
                        ' two work-cost totals.
                        Vakantiegeld = Vakantiegeld + Val(sl(8, 5)) + Val(sl(6, 5))
                        ErBnaam = sl(2, 1)
                        ' A fourth character of "2" in sl(2,1) sends the amounts to wkrGroen.
                        ' Anything else, including a value shorter than four characters, goes to
                        ' wkrWit.
                        If sl(2, 1).Length >= 4 Then
                            If sl(2, 1).Substring(3, 1) = "2" Then
                                wkrGroen = wkrGroen + Val(sl(8, 5)) + Val(sl(6, 5))
                            Else
                                wkrWit = wkrWit + Val(sl(8, 5)) + Val(sl(6, 5))
                            End If
                        Else
                            wkrWit = wkrWit + Val(sl(8, 5)) + Val(sl(6, 5))
                        End If

                        ' This flag is only ever set to True in this class.
                        If sl(14, 3) = "Waokorting 55+" Then
                            wAOkorting55 = True
                        End If
                        Fase = 21
                        ' A positive value in row 11 or row 12 (column 5) adds one month to the
                        ' matching subsidy counter.
                        If Val(sl(11, 5)) > 0 Then SubsidieLwMx += 1
                        If Val(sl(12, 5)) > 0 Then SubsidieOnMx += 1

                        Fase = 22

                        cumulatieveSalaris = cumulatieveSalaris + Val(sl(14, 5))
                        Fase = 41

                        ' First pass. For every active reservation ("J" in column 1) whose type in
                        ' column 9 is outside 16 to 19, matching slip lines are tagged. These are
                        ' rows 20 to SlLaatste whose code equals the reservation's wage code
                        ' (column 15). The tag "95" plus the reservation index goes after the
                        ' first ten characters of column 5. Example: reservation 3 tags its lines
                        ' "953", which the second pass reads back. Lines already tagged with "95"
                        ' are left alone.
                        For loop1 = 1 To 9
                            If resStam(loop1, 1) = "J" Then
                                If Val(resStam(loop1, 9)) < 16 Or Val(resStam(loop1, 9)) > 19 Then
                                    ReserveringNummer = Val(resStam(loop1, 15))
                                    For loop2c = 20 To SlLaatste
                                        If sl(loop2c, 5).Length >= 3 Then
                                            Dim bcString As String = Strings.Right(sl(loop2c, 5), 3)
                                            bcString = bcString.Substring(0, 3)

                                            If Val(sl(loop2c, 1)) = ReserveringNummer And bcString.Substring(0, 2) <> "95" Then
                                                sl(loop2c, 5) = sl(loop2c, 5).Substring(0, 10) & "95" & loop1.ToString
                                                Oude = sl(loop2c, 1)
                                                Fase = 42
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        Fase = 52

                        ' Declaring the array inside the loop gives a fresh all-False array for
                        ' every booking. Flags set below therefore only affect later lines of the
                        ' same booking. It is indexed by period sl(1,2) and reservation 0 to 9.
                        Dim IngevoerdeReservering(99, 9) As Boolean
                        For loop1 = 1 To 99
                            For loop2 = 1 To 9
                                IngevoerdeReservering(loop1, loop2) = False
                            Next
                        Next
                        Fase = 62
                        ErBnaam = "importvakgeld"
                        If importSettings.importVakantieGeld Then
                            Fase = 221

                            For loop1 = 20 To SlLaatste
                                ErBnaam = sl(loop1, 1) & "-" & sl(loop1, 2) & "-" & sl(loop1, 3) & "-" & sl(loop1, 4) & "-" & sl(loop1, 5)
                                Fase = 222
                                ' Second pass. Codes 950 to 959 add to reservation (code − 950):
                                ' types 16 to 19 take columns 2 + 3 − 4, other types column 3
                                ' only. Example: code 953 with 10, 5 and 2 in columns 2 to 4 adds
                                ' 13 for types 16 to 19, otherwise 5. Codes 100 to 199 carrying a
                                ' 95x tag subtract column 3 from a type-below-16 reservation.
                                If Val(sl(loop1, 1)) >= 950 And Val(sl(loop1, 1)) <= 959 Then
                                    Fase = 223
                                    ReserveringCodeCount = ConvertToInt32(sl(loop1, 1)) - 950
                                    If IngevoerdeReservering(ConvertToInt32(sl(1, 2)), ConvertToInt32(ReserveringCodeCount)) = False Then
                                        Fase = 224
                                        ReserveringCodeCount = ConvertToInt32(sl(loop1, 1)) - 950
                                        If Val(resStam(ReserveringCodeCount, 9)) >= 16 And Val(resStam(ReserveringCodeCount, 9)) <= 19 Then
                                            reserveringenCum(ReserveringCodeCount) = reserveringenCum(ReserveringCodeCount) + Val(sl(loop1, 2)) + Val(sl(loop1, 3)) - Val(sl(loop1, 4))
                                        Else
                                            reserveringenCum(ReserveringCodeCount) = reserveringenCum(ReserveringCodeCount) + Val(sl(loop1, 3))
                                        End If
                                    End If
                                Else
                                    If Val(sl(loop1, 1)) >= 100 And Val(sl(loop1, 1)) < 200 Then
                                        Fase = 226
                                        If sl(loop1, 5).Length >= 3 Then
                                            Fase = 2261
                                            Oude = sl(loop1, 5).Substring(sl(loop1, 5).Length - 3)
                                            ' A "%" as third tag character excludes the line. Val
                                            ' then confirms the tag lies between 950 and 959.
                                            If Oude.Substring(0, 2) = "95" And Oude.Substring(2) <> "%" Then
                                                If Val(sl(loop1, 5).Substring(sl(loop1, 5).Length - 3)) >= 950 And Val(sl(loop1, 5).Substring(sl(loop1, 5).Length - 3)) < 960 Then
                                                    Fase = 227
                                                    ReserveringCodeCount = ConvertToInt32(sl(loop1, 5).Substring(sl(loop1, 5).Length - 3)) - 950
                                                    If Val(resStam(ReserveringCodeCount, 9)) < 16 Then
                                                        Fase = 228

                                                        If ReserveringCodeCount >= 0 Then reserveringenCum(ReserveringCodeCount) -= Val(sl(loop1, 3))

                                                        ' A reservation marked "V" in column 6 is reset to
                                                        ' 0. Further 950–959 additions to it within the same
                                                        ' booking are then blocked.
                                                        If resStam(ReserveringCodeCount, 6) = "V" Then
                                                            reserveringenCum(ReserveringCodeCount) = 0
                                                            IngevoerdeReservering(ConvertToInt32(sl(1, 2)), ReserveringCodeCount) = True
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Else

                            ' Without the holiday-pay option, each reservation keeps its first 17
                            ' characters, a shorter or empty one padded with spaces, and its amount
                            ' becomes "0000000". This repeats for every booking with the same result.
                            For loop1 = 111 To 119
                                Emp(loop1) = Emp(loop1).PadRight(17).Substring(0, 17) & "0000000"
                            Next
                        End If
                    End If
                End While
                Fase = 46
                ' Commas are replaced by points, so the stored amount uses a decimal point under
                ' any culture.
                Vakantiegeld = Math.Round(Vakantiegeld, 2)
                Emp(108) = (Vakantiegeld.ToString).Replace(",", ".")

                Fase = 261
                ' The salary is added whether or not the holiday base has cents.
                If importSettings.importJaarloon Then
                    Emp(161) = (ConvertToInt32(Emp(161)) + cumulatieveSalaris).ToString
                End If
                Fase = 262
                Dim Negatif As Boolean = False
                If importSettings.importVakantieGeld Then
                    Fase = 264
                    ' Writes the balances back in the format GetCumulatieven reads. The value is
                    ' rounded to cents, and its absolute value is zero-padded to seven digits;
                    ' negatives keep the last six digits plus "-". Example: −123.45 gives 12345,
                    ' then "0012345", then "012345-". Values over seven digits keep their first
                    ' seven, and a zero balance becomes "0000000". A field shorter than 17
                    ' characters, such as an empty one, is padded with spaces first.
                    For loop1 = 111 To 119
                        If reserveringenCum(loop1 - 110) = 0 Then

                            Progressie = "0000000"
                        Else
                            Teller = CLng((Math.Round((reserveringenCum(loop1 - 110) * 100), 0)))
                            If Teller < 0 Then
                                Negatif = True
                            Else
                                Negatif = False
                            End If
                            Teller = Math.Abs(Teller)
                            Progressie = Teller.ToString
                            While Len(Progressie) < 7
                                Progressie = "0" & Progressie
                            End While
                            If Progressie.Length > 7 Then
                                Progressie = Progressie.Substring(0, 7)
                            End If
                            If Negatif Then
                                Progressie = Strings.Right(Progressie, 6) & "-"
                            End If
                        End If
                        Emp(loop1) = Emp(loop1).PadRight(17).Substring(0, 17) & Progressie
                    Next
                    Oude = Emp(111)
                End If
                Fase = 28

                ' Year totals are zeroed, but holiday pay in Emp(108), the reservation fields and
                ' Emp(161) set above lie outside these ranges and keep their values.
                If importSettings.importCumulatieven Then
                    Emp(101) = "0"
                    Emp(102) = "0"
                    Emp(103) = "0"
                    Emp(107) = "0"
                    Emp(109) = "0"
                    Emp(110) = "0"
                    For loop1 = 120 To 160
                        Emp(loop1) = "0"
                    Next
                    For loop1 = 171 To 210
                        Emp(loop1) = "0"
                    Next
                End If
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - GetJaarloonVakantieGeldSnipperdagen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns False if any of Emp 12, 16, 21, 27, 29 or 50 is not exactly 122 characters long.
    ''' Each such field is replaced by the fixed blank template. The loop visits 12 to 50 but acts
    ''' only on these six.
    ''' </summary>
    Private Function BankRegelcontrole() As Boolean
        BankRegelcontrole = True
        Try
            Fase = 716
            ErBnaam = ""
            For loop1 As Integer = 12 To 50
                If loop1 = 12 Or loop1 = 16 Or loop1 = 21 Or loop1 = 27 Or loop1 = 29 Or loop1 = 50 Then
                    If Len(Emp(loop1)) <> 122 Then
                        Emp(loop1) = "                                                                            0                                          000"
                        BankRegelcontrole = False
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - Bankregelcontrole"
            ErPres()
        End Try
    End Function
    ''' <summary>
    ''' Collapses up to three dated tariff entries into one. The value paired with the latest valid
    ''' start date wins: Emp(64) if Emp(65) parses in the import year, else Emp(62) if Emp(63) does,
    ''' else Emp(60). It is stored in Emp(60) from "01/01", and the other two slots are blanked. A
    ''' date in Emp(14) after 1 January of the current year replaces "01/01" with its first five
    ''' characters; for example, "15/03/2018" in 2018 gives "15/03".
    ''' </summary>
    Private Sub SetTariefGroep()
        Try
            Fase = 721
            ErBnaam = ""
            Fase = 29

            Dim TGeffectiefVanDatum As String
            If IsDate(Emp(65) & "/" & importSettings.importJaar) Then
                TGeffectiefVanDatum = Emp(64)
            Else
                If IsDate(Emp(63) & "/" & importSettings.importJaar) Then
                    TGeffectiefVanDatum = Emp(62)
                Else
                    TGeffectiefVanDatum = Emp(60)
                End If
            End If

            ' A zero or non-numeric value is normalised to "0".
            If Val(Emp(59)) = 0 Then
                Emp(59) = "0"
            End If
            Emp(60) = TGeffectiefVanDatum
            Emp(61) = "01/01"
            Emp(62) = ""
            Emp(63) = "__/__"
            Emp(64) = ""
            Emp(65) = "__/__"

            ' IsDate guards CDate, which would throw on text that does not parse.
            If IsDate(Emp(14)) Then
                Dim DatumMeld = CDate(Emp(14))
                If DatumMeld > CDate("01/01/" & ditJaar.ToString) Then
                    Emp(61) = Emp(14).Substring(0, 5)
                End If
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - SetTariefGroep"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for new or renumbered administrations. It logs the step and leaves the work-cost
    ''' scheme to LeesSchrijfWerkkostenRegelingForImport.
    ''' </summary>
    Private Sub WkrImportActions(administratie As objAdministratie)
        Try
            Fase = 775
            ErBnaam = ""
            Fase = 876
            lst_Log.Items.Add("Werkkostenregeling doen")
            LeesSchrijfWerkkostenRegelingForImport(administratie)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - WkrImportActions"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' With the master-file option, it copies the fixed and user files and MAIL.FIX over the
    ''' target. Without it, conversieID is reset to the current year when missing or shorter than
    ''' four characters. LICGEG.KOP is then copied only if conversieID has no "G" yet; a successful
    ''' copy appends "G" so a later run skips it.
    ''' </summary>
    Private Sub ImportMasterGegevens()
        Try
            Fase = 781
            ErBnaam = ""
            Fase = 3

            If importSettings.importMasterBestanden Then
                Fase = 32
                ImportKopFiles()

                Fase = 51


                ' Unlike in ZetInstellingenOver, this copy is not guarded, so a missing MAIL.FIX
                ' throws into this method's Catch.
                File.Copy(importSettings.bron & "mail.fix", Pad & "mail.fix", True)


            Else
                Fase = 711
                If instellingen.conversieID Is Nothing Then
                    instellingen.conversieID = ditJaar.ToString
                ElseIf instellingen.conversieID.Length < 4 Then
                    instellingen.conversieID = ditJaar.ToString
                End If
                Dim Positie As Integer
                Fase = 71
                Positie = InStr(instellingen.conversieID, "G")
                If Positie < 1 Then
                    ' The nested Try keeps a missing licence file away from the outer handler;
                    ' only a log line is written.
                    Try
                        File.Copy(importSettings.bron & "LICGEG.KOP", Pad & "LICGEG.KOP", True)
                        instellingen.conversieID += "G"
                        lst_Log.Items.Add("LICGEG.KOP gekopieerd")
                    Catch ex As Exception
                        lst_Log.Items.Add("Bestand LICGEG.KOP niet gevonden.")
                    End Try

                End If
            End If
            Fase = 99
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - ImportMasterGegevens"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies nine fixed master files plus every "user*" file in the source folder into Pad,
    ''' overwriting existing copies. Indexes go up to 30, so at most 21 user files fit; more throw.
    ''' Any error, including a missing fixed file, stops the remaining copies and is only logged
    ''' with the current Fase.
    ''' </summary>
    Private Sub ImportKopFiles()
        Try
            Dim KopFiles(30) As String
            Fase = 44
            KopFiles(1) = "masgrt.fix"
            KopFiles(2) = "masgrt2.fix"
            KopFiles(3) = "LICGEG.KOP"
            KopFiles(4) = "maslk.fix"
            KopFiles(5) = "SCRIPT1.KOP"
            KopFiles(6) = "SCRIPT2.KOP"
            KopFiles(7) = "SCRIPT3.KOP"
            KopFiles(8) = "SCRIPT4.KOP"
            KopFiles(9) = "SCRIPT5.KOP"
            Dim gebrLoop1 As Integer = 9
            Fase = 46
            Dim di = New System.IO.DirectoryInfo(importSettings.bron)
            ' Windows file matching ignores case, so names starting with "USER" match as well.
            Dim somFiles = di.GetFiles("user*")
            Fase = 48
            For Each kop As System.IO.FileInfo In somFiles
                gebrLoop1 += 1
                KopFiles(gebrLoop1) = kop.Name
            Next
            Fase = 81

            For zap = 1 To gebrLoop1
                lst_Log.Items.Add("Kopiëren " & importSettings.bron & KopFiles(zap) & " naar " & Pad)
                File.Copy(importSettings.bron & KopFiles(zap), Pad & KopFiles(zap), True)
            Next

        Catch ex As Exception
            ' Because the error is only logged here, ImportMasterGegevens continues with the
            ' MAIL.FIX copy.
            lst_Log.Items.Add("Fout tijdens overzetten KOP files fase " & Fase.ToString)
        End Try
    End Sub
    Private Sub ImportMailFix()
        Try
            ErBnaam = importSettings.bron & "mail.fix"
            Dim aantal As Integer = 0
            Dim Tekst(18) As String
            Fase = 52
            Using REader As New StreamReader(ErBnaam)
                While Not REader.EndOfStream
                    aantal += 1
                    Tekst(aantal) = REader.ReadLine.Replace("""", "")
                End While

                REader.Close()
            End Using
            Fase = 53
            If Len(Tekst(6)) < 1 Then Tekst(6) = "2"
            If Len(Tekst(7)) < 3 Then Tekst(7) = "2"
            If Tekst(8) <> "VEILIG" And Tekst(8) <> "ONVEILIG" Then Tekst(8) = "VEILIG"

            Dim cpmFileName As String = importSettings.bron & "instel.kop"
            Dim installinfo = File.ReadAllLines(cpmFileName).ToList
            ' Index 10 is the eleventh line, the same line ZetInstellingenOver uses for SMTP, but
            ' quotes are not removed here.
            instellingen.smtpMail = installinfo(10)
            instellingen.WriteFile(gebruiker)

            Fase = 54

            ErBnaam = Pad & "MAIL.FIX"
            Using SWriter As New StreamWriter(Pad & "MAIL.FIX")
                For loop1 As Integer = 1 To 8
                    SWriter.WriteLine(Tekst(loop1))
                Next
                SWriter.Flush()
                SWriter.Close()
            End Using
        Catch ex As Exception
            lst_Log.Items.Add("Fout tijdens overzetten Mail.fix")
        End Try


    End Sub
    Private Sub importLayOutGegevens()
        Dim strLine As String = ""
        Dim RegelNummer As Integer = 0
        Try
            Fase = 782
            ErBnaam = ""
            ErBnaam = importSettings.bron & "layout.kop"
            Fase = 100
            If ditJaar <> 2015 Then
                File.Copy(ErBnaam, Pad & "layout.kop", True)
            End If

            Fase = 655
            RegelNummer = 0

            Dim WTekst(6000) As String
            Dim loop2 As Integer = 0
            ErBnaam = importSettings.bron & "layout.kop"
            Fase = 657
            'load Config directly into string array (from text)
            Using REader As New StreamReader(ErBnaam)
                While Not REader.EndOfStream
                    RegelNummer = RegelNummer + 1
                    loop2 += 1
                    WTekst(RegelNummer) = REader.ReadLine.Replace("""", "")
                    strLine = WTekst(RegelNummer)
                    If loop2 = 193 Then
                        If strLine.Length > 4 Then
                            If File.Exists(importSettings.bron & strLine) Then
                                File.Copy(importSettings.bron & strLine, Pad & strLine, True)
                                lst_Log.Items.Add("Kopieren logo " & strLine)
                            End If
                        End If
                    End If
                    If loop2 = 200 Then
                        loop2 = 0
                    End If
                End While
                REader.Close()
            End Using

            Fase = 741
            ErBnaam = Pad & "layout.kop"
            ' On the case-insensitive Windows file system this is the same file copied above. It
            ' is rewritten with exactly 6000 quoted lines, and entries past the end of the source
            ' become empty quoted lines.
            Using SWriter As New StreamWriter(ErBnaam)
                Fase = 743
                For RegelNummer = 1 To 6000
                    SWriter.WriteLine("""" & WTekst(RegelNummer) & """")
                Next
                Fase = 747
                SWriter.Flush()
                SWriter.Close()
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - importLayOutGegevens"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The topic comes from localHelp, while F1 in KeyDown opens a fixed topic.
    ''' </summary>
    Private Sub cmd_Help_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 785
            ErBnaam = ""
            Help.ShowHelp(Me, "http://www.helpdesk.example/html/helpdesk/" & localHelp)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - cmd_Help_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Brings the employer record from an earlier book year to the current one. It rebuilds field
    ''' 21 from its first character, sets field 27 and derives field 28, pads field 43, and checks
    ''' the agreement code in field 25. It then folds dated rate changes of all 30 slots into their
    ''' rates and, with importVpDoen, refreshes every slot from the fund table.
    ''' </summary>
    Private Sub Conversies()
        Dim CaoInkomend As String
        Dim correct As Boolean
        Try
            Fase = 788
            ErBnaam = ""

            Dim Yplek As Integer
            Fase = 8
            ' Prefixes "3" and "2" get fixed strings of five-character dd/mm dates after the
            ' prefix. "1" is rebuilt from DagenFix(10) to DagenFix(35). Any other prefix is
            ' rebuilt from DagenFix(40) to DagenFix(63) plus a closing "00/0000/00".
            If importGegevens(21).Substring(0, 1) = "3" Then
                importGegevens(21) = "301/0131/1200/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/00"
            Else
                If importGegevens(21).Substring(0, 1) = "2" Then
                    importGegevens(21) = "201/0130/0601/0731/1200/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/00"
                ElseIf importGegevens(21).Substring(0, 1) = "1" Then
                    importGegevens(21) = "1"
                    For Yplek = 10 To 35
                        importGegevens(21) = importGegevens(21) + DagenFix(Yplek)
                    Next
                Else
                    importGegevens(21) = "0"
                    For Yplek = 40 To 63
                        importGegevens(21) = importGegevens(21) + DagenFix(Yplek)
                    Next
                    importGegevens(21) = importGegevens(21) + "00/0000/00"
                End If
            End If
            Fase = 9
            importGegevens(27) = "01"
            Fase = 879
            ' For long values, the five characters at index 6 (the second date) become field 28,
            ' with huidigJaar appended. Example: the "3" string gives "31/12" and the "2" string
            ' "30/06".
            If Len(importGegevens(21)) > 100 Then
                Dim datvolgende As String = importGegevens(21).Substring(6, 5)
                importGegevens(28) = datvolgende & "/" & importSettings.huidigJaar
            End If
            Fase = 12
            ' Pads on the right with "0" to at least 20 characters.
            While Len(importGegevens(43)) < 20
                importGegevens(43) &= "0"
            End While
            Fase = 72
            ErBnaam = importGegevens(25)
            correct = False
            ' Same test as CheckCaoCode, which already ran on field 25, but with a log line. Codes
            ' containing "9999" anywhere, or with no hyphen after index 1, are left as they are.
            If importGegevens(25).IndexOf("9999") = -1 Then
                If importGegevens(25).IndexOf("-") > 1 Then
                    CaoInkomend = importGegevens(25).Substring(0, importGegevens(25).IndexOf("-"))
                    For loop1 = 1 To CaoLaatste
                        If Cao(loop1).Substring(0, CaoInkomend.Length) = CaoInkomend Then
                            correct = True
                            Exit For
                        End If
                    Next
                    If correct = False Then
                        lst_Log.Items.Add("Cao Code bestaat niet meer. Aangepast naar 9999 (onbekend).")
                        importGegevens(25) = "9999 - GEEN REGULIERE CAO VAN TOEPASSING"
                    End If
                End If
            End If


            Fase = 620

            ' For each of the 30 slots (bases 50 to 920), the dated strings at base+26 and base+27
            ' carry two rates, at zero-based indexes 8 and 18, seven characters each. When a
            ' string's date part is not "00/00", its rates replace base+5 and base+6, and base+27
            ' is applied last so it wins. Example: "01/07=WG01.2500=EM00.5000=…" gives "01.2500"
            ' and "00.5000". Both strings are then reset to the default.
            For Yplek = 50 To 920 Step 30

                ErBnaam = importGegevens(Yplek + 26)
                Fase = Yplek
                If importGegevens(Yplek + 26).Length >= 15 Then
                    If importGegevens(Yplek + 26).Substring(0, 5) <> "00/00" Then
                        importGegevens(Yplek + 5) = importGegevens(Yplek + 26).Substring(8, 7)
                    End If
                End If
                ErBnaam = importGegevens(Yplek + 27)
                Fase = Yplek
                If importGegevens(Yplek + 27).Length >= 5 Then
                    If importGegevens(Yplek + 27).Substring(0, 5) <> "00/00" Then
                        importGegevens(Yplek + 5) = importGegevens(Yplek + 27).Substring(8, 7)
                    End If
                End If
                ErBnaam = importGegevens(Yplek + 26)
                Fase = Yplek
                If importGegevens(Yplek + 26).Length >= 25 Then
                    If importGegevens(Yplek + 26).Substring(0, 5) <> "00/00" Then
                        importGegevens(Yplek + 6) = importGegevens(Yplek + 26).Substring(18, 7)
                    End If
                End If
                ErBnaam = importGegevens(Yplek + 27)
                Fase = Yplek
                If importGegevens(Yplek + 27).Length >= 25 Then
                    If importGegevens(Yplek + 27).Substring(0, 5) <> "00/00" Then
                        importGegevens(Yplek + 6) = importGegevens(Yplek + 27).Substring(18, 7)
                    End If
                End If
                Fase = 623
                importGegevens(Yplek + 26) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                importGegevens(Yplek + 27) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"


            Next
            Fase = 625

            ' KoppelLvpAlles runs after the loop, so its fund values for base+5, base+6, base+26
            ' and base+27 replace what the loop produced.
            If importSettings.importVpDoen Then
                KoppelLvpAlles()
                lst_Log.Items.Add("Inhoudingen aangepast aan %% fondsen nieuwe jaar.")
            End If


            Fase = 66
            Fase = 77

        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - Conversies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies one optional administration file into the target folder, named with the target
    ''' administration number: nieuwNummer when set, otherwise the existing number. Example: "0012"
    ''' renumbered to "0040" writes Pad &amp; "0040\0040GRT2.dat". A missing source is skipped
    ''' silently.
    ''' </summary>
    Private Sub SchrijfBestandForImport(administratie As objAdministratie, importBestand As String, filePart As String)
        Try
            Fase = 789
            ErBnaam = ""
            If File.Exists(importBestand) Then
                If administratie.nieuw Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & filePart
                ElseIf administratie.nieuwNummer = Nothing Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & filePart
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & filePart
                End If
                FileCopy(importBestand, ErBnaam)
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - SchrijfBestandForImport"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same target-folder rule and copies every .xlh file of the source folder under its
    ''' own name, overwriting existing copies.
    ''' </summary>
    Private Sub SchrijfXlhFiles(administratie As objAdministratie)
        Try
            Fase = 790
            ErBnaam = ""
            Dim destinationFolder As String
            If administratie.nieuw Then
                destinationFolder = Pad & administratie.nummer
            ElseIf administratie.nieuwNummer <> Nothing Then
                destinationFolder = Pad & administratie.nieuwNummer
            Else
                destinationFolder = Pad & administratie.nummer
            End If
            Dim di = New System.IO.DirectoryInfo(administratie.directory)
            Dim somFiles = di.GetFiles("*.xlh")

            For Each FinalFile As System.IO.FileInfo In somFiles
                FinalFile.CopyTo(destinationFolder & "\" & FinalFile.Name, True)
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - SchrijfXlhFiles"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same folder rule and overwrite behaviour, for .log files.
    ''' </summary>
    Private Sub SchrijfLogFiles(administratie As objAdministratie)
        Try
            Fase = 791
            ErBnaam = ""
            Dim destinationFolder As String
            If administratie.nieuw Then
                destinationFolder = Pad & administratie.nummer
            ElseIf administratie.nieuwNummer <> Nothing Then
                destinationFolder = Pad & administratie.nieuwNummer
            Else
                destinationFolder = Pad & administratie.nummer
            End If
            Dim di = New System.IO.DirectoryInfo(administratie.directory)
            Dim somFiles = di.GetFiles("*.log")

            For Each FinalFile As System.IO.FileInfo In somFiles
                FinalFile.CopyTo(destinationFolder & "\" & FinalFile.Name, True)
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - SchrijfLogFiles"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same folder rule and overwrite behaviour, for .jrn files.
    ''' </summary>
    Private Sub SchrijfJournaalPosten(administratie As objAdministratie)
        Try
            Fase = 792
            ErBnaam = ""
            Dim destinationFolder As String
            If administratie.nieuw Then
                destinationFolder = Pad & administratie.nummer
            ElseIf administratie.nieuwNummer <> Nothing Then
                destinationFolder = Pad & administratie.nieuwNummer
            Else
                destinationFolder = Pad & administratie.nummer
            End If
            Dim di = New System.IO.DirectoryInfo(administratie.directory)
            Dim somFiles = di.GetFiles("*.jrn")

            For Each FinalFile As System.IO.FileInfo In somFiles
                FinalFile.CopyTo(destinationFolder & "\" & FinalFile.Name, True)
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - SchrijfJournaalPosten"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies one employee file, named administration number + file part + employee number +
    ''' ".dat", when it exists; for example "0012LK0005.dat". New administrations keep both numbers.
    ''' Renumbered ones take the new administration number and keep the employee number. In existing
    ''' administrations, the employee keeps their number only when werkNemer.nieuw is set, and
    ''' otherwise takes nieuwNummer.
    ''' </summary>
    Private Sub SchrijfWerknemerBestand(administratie As objAdministratie, werkNemer As objWerknemer, filePart As String)
        Try
            ErBnaam = ""
            Fase = 501
            Dim orginName As String = administratie.directory & "\" & administratie.nummer & filePart & werkNemer.nummer & ".dat"
            If File.Exists(orginName) Then
                Fase = 503
                Dim destinationName As String
                If administratie.nieuw Then
                    Fase = 505
                    destinationName = Pad & administratie.nummer & "\" & administratie.nummer & filePart & werkNemer.nummer & ".dat"
                ElseIf administratie.nieuwNummer <> Nothing Then
                    Fase = 507
                    destinationName = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & filePart & werkNemer.nummer & ".dat"
                Else
                    Fase = 509
                    If werkNemer.nieuw Then
                        Fase = 511
                        destinationName = Pad & administratie.nummer & "\" & administratie.nummer & filePart & werkNemer.nummer & ".dat"
                    Else
                        Fase = 513
                        destinationName = Pad & administratie.nummer & "\" & administratie.nummer & filePart & werkNemer.nieuwNummer & ".dat"
                    End If
                End If
                Fase = 578
                ErBnaam = orginName & "  " & destinationName
                File.Copy(orginName, destinationName, True)
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - SchrijfWerknemerBestand"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets SectorID to the three characters after the first "SRCODE=" line of at least ten
    ''' characters among importGegevens(1) to importGegevens(900). Example: "SRCODE=00903" gives
    ''' "009". SectorID stays empty when nothing matches.
    ''' </summary>
    Private Sub BepaalSector()
        Dim SectorRegel As Integer = 0
        Dim SectorGevonden As Boolean = False
        Dim SectorNummer As String = ""
        Try
            SectorID = ""
            While SectorRegel < 900
                SectorRegel += 1
                If Len(importGegevens(SectorRegel)) >= 10 Then
                    If Strings.Left(importGegevens(SectorRegel), 7) = "SRCODE=" Then
                        SectorID = Mid(importGegevens(SectorRegel), 8, 3)
                        Exit Sub
                    End If
                End If
            End While
        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - Bepaalsector"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Searches lvp6 from 1 to lvpLaatste for the first entry whose field 15 is exactly "HK=" plus
    ''' the sector. The slot with base Yplek then becomes an active "WHK" slot, with that entry's
    ''' field 1 at base+23. Without a match nothing changes.
    ''' </summary>
    Private Sub DoeWHKinvoegen(SectorNummer As String, Yplek As Integer)
        Dim WHK As String
        Try
            WHK = "HK=" & SectorNummer
            Dim LvpNummer As Integer
            For LvpNummer = 1 To lvpLaatste
                If lvp6(LvpNummer, 15) = WHK Then
                    importGegevens(Yplek + 23) = lvp6(LvpNummer, 1)
                    importGegevens(Yplek) = "WHK"
                    importGegevens(Yplek + 1) = "J"
                    WHKingevoegd = True
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ErModule = "ElvoTo - frm_07StartImport - DoeWhkInvoegen"
            ErPres()
        End Try
    End Sub

End Class
