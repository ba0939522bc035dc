Imports LogiSal.GeneralFunctions

''' <summary>
''' Re-reads the wage tax return XML files already filed for the year, rebuilds each employee's
''' declared amounts per period, and compares the period totals with the current payroll totals to
''' decide, per period, whether a correction must go into the new return and for which reason. Shown
''' runs Log2Actief once. Log2Actief first scans the files of the period now being declared, then
''' walks a de-duplicated list of all files, and hands each employment element to Histtellen and
''' each withdrawal to IntrekRubs or IntrekTellen. These methods share state that is not local to
''' them: the loaded lines in Ber, the search bounds Z1, Z2 and Z3, the value bounds P1 and P2 used
''' after each ZoekInX call, and the current EmpX and PerX, so callers must set these before each
''' call. The results are left in TeKorrigerenTV, the withdrawal lists and the cumulative totals,
''' and Volgende passes on to Frm4Afzender or, in cumulative mode, to Frm6PrLA.
''' </summary>
Public Class Frm3Log2
    ''' <summary>
    ''' Set on the first Shown event so that the long scan in Log2Actief runs only once for this
    ''' form instance, even if the Shown handler is reached again.
    ''' </summary>
    Dim Act2Gedaan As Boolean
    ''' <summary>
    ''' Line number of the PersNr element found between the start of an initial employment element
    ''' and its SofiNr line; used only while matching an employee by both SofiNr and personnel
    ''' number.
    ''' </summary>
    Dim z6 As Integer
    ''' <summary>
    ''' Per period (index 0 to 12), the sum of up to three PrWgf values from the collective part of
    ''' the last return or correction read for that period. It is reset before each sum, so a later
    ''' file replaces rather than adds, and after the scan it is used to top up the declared fund
    ''' premium sectors.
    ''' </summary>
    Dim CollWgfTotaal(13) As Double
    Private Sub FrmLog2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub
    ''' <summary>
    ''' Runs on every way out of the form, whether through Volgende, Terug or the close box, so the
    ''' shared markers are always cleared here.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""

            ' Undoes the increment made in Load under JaarCorr, so the shared AangifteTijdvak is
            ' back at its earlier value for whichever form runs next; the two must stay paired.
            If JaarCorr = True Then AangifteTijdvak -= 1
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_FormClosed"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The form receives these keys before the focused control because KeyPreview is set on the
    ''' form.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""

        Try
            ' Enter is turned into Tab so that it moves focus to the next control instead of
            ' pressing a button; SuppressKeyPress keeps the Enter itself from also reaching the
            ' control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' F1 and F2 both open the same help page for this module.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then Help.ShowHelp(Me, "https://www.payroll-help.example/html/helpdesk/Loonaangifte.htm")

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Only prepares the caption and explanation; the scan itself is started from Shown, which
    ''' fires after the form is first displayed, so the user sees the window and log while it runs.
    ''' </summary>
    Private Sub FrmLog2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Try
                ' Failures in BringToFront and in showing the progress bar are swallowed by their
                ' own handlers, so they cannot stop the caption and explanation from being set.
                Me.BringToFront()
            Catch ex As Exception
            End Try

            Try
                PB1.Visible = True
            Catch ex As Exception
            End Try

            ' The caption set here is replaced by Log2Actief with the year and employer name. The
            ' explanation is built in the shared string Oude, which later code reuses for
            ' unrelated purposes.
            If CumulatiefLA = True Then
                Me.Text = "Cumulatieve loonaangiften " & WgNr
                Oude = "Alle loonaangiften worden ingelezen en geteld."
                Oude += vbCr
                Oude += "Als dit klaar is klikt u op Volgende."
            Else
                Oude = "Nu wordt de data van voorgaande perioden vergeleken met de gedane aangiften."
                Oude += vbCr
                Oude += "Als hier verschillen in aangetroffen worden dan is de administratie van het"
                Oude += vbCr
                Oude += "betreffende tijdvak gewijzigd en zal SelnoDor u voorstellen een correctie mee"
                Oude += vbCr
                Oude += "te nemen in deze aangifte."
                Oude += vbCr
                Oude += "Als dit klaar is kijkt u naar hoofdletters in het logboek en klikt u op Volgende."
            End If
            label3.Text = Oude
            ' Under JaarCorr the period counter is raised by one for the lifetime of this form, so
            ' every "PerX < AangifteTijdvak" test in Log2Actief also admits the period that was
            ' current before; FormClosed lowers it again.
            If JaarCorr = True Then AangifteTijdvak += 1
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_load"
            ErPres()
        End Try
    End Sub
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Try
            ' In cumulative mode the buttons are disabled and the form is repainted before
            ' Frm6PrLA is shown, so they cannot be clicked again while that form is being built;
            ' they are enabled again before this form closes.
            If CumulatiefLA = True Then
                cmdOK.Enabled = False
                cmdOK.Text = "Moment a.u.b."
                CmdTerug.Enabled = False
                cmdX.Enabled = False
                Refresh()
                Frm6PrLA.Show()
                cmdOK.Enabled = True
                cmdOK.Text = "Volgende"
                CmdTerug.Enabled = True
                cmdX.Enabled = True
                Me.Close()
            Else
                ' Under JaarCorr, Oude serves as a yes/no flag that becomes "j" as soon as any of
                ' the thirteen periods has a correction reason above zero.
                If JaarCorr = True Then
                    Oude = "n"
                    For I As Integer = 0 To 12
                        If TeKorrigerenTV(I) > 0 Then Oude = "j"
                    Next
                    If Oude = "n" Then
                        Oude = "Er is niets te corrigeren. Deze module wordt beeindigd."
                        ' With nothing to correct the user is told so, this form is closed and the
                        ' End statement then stops the whole program, so no later form is reached.
                        MessageBox.Show(Oude)
                        Me.Close()
                        End
                    End If
                End If

                ' Otherwise the flow continues with Frm4Afzender; closing this form runs
                ' FormClosed, which restores the period counter.
                Frm4Afzender.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - CmdOK_click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Performs the whole comparison synchronously on the UI thread. It maps each return to a
    ''' period by the start and end dates in the shared LaTV table (rows 0 to 12), writes declared
    ''' amounts to the index-0 side of the shared history arrays, and compares them with the index-1
    ''' side, which the log lines call the current values. Per earlier period the outcome is a
    ''' reason code in TeKorrigerenTV (1, 2, 3, 4, 7 or 8, or 0 for none) and a money difference in
    ''' CorrSaldo; in cumulative mode it produces year totals instead of a comparison.
    ''' </summary>
    Sub Log2Actief()
        Try
            Dim H1 As Integer
            ' LLZ and R hold at most 100 file names (indices 1 to 100), the same bound used when
            ' XLHs is cleared below, so XLHlaatste may not exceed 100.
            Dim LLZ(100) As String
            Dim R(100) As String
            Dim SvRub As Integer
            Dim H2 As Integer
            Dim BerRegel As Integer
            Dim gevonden As Boolean
            ' PSR marks, per period index, whether a file for that period has already been kept
            ' while the list is walked from its last file back to its first.
            Dim PSR(13) As Boolean
            Dim PSami As Integer
            Dim H7 As Integer
            Dim DagVerschil As Integer
            Dim ZoekPos As Integer
            Dim EmpBekend As Integer
            Dim TA3 As Integer
            Dim Z5 As Integer
            Dim COTX As Integer
            Dim p1x As Integer
            Dim p2x As Integer
            Dim T1 As Integer
            Dim SomGrWgf As Double
            Dim SrMax As Integer
            Dim C1 As Integer

            ' Fase is a shared step marker moved forward before each stage, so its value at the
            ' moment an exception reaches the catch at the end identifies the stage reached.
            Fase = 1
            If CumulatiefLA = True Then
                Me.Text = "Cumulatieve loonaangiften " & Jaar & "  " & WgNaam
            Else
                Me.Text = "Vorige aangiften loonaangifte " & Jaar & "  " & WgNaam
            End If

            Fase = 2
            Dim BestandNr As Integer
            'Als dit een los bestand betreft dan horen we het aantal werknemers niet te weten van de klant
            If LaSerie = False Then
                ' The log line is only written when not in LaSerie mode; the same LaSerie test
                ' guards nearly every log line below.
                LTe = "Inlezen gedane aangiften"
                LL.Items.Add(LTe)
                Refresh()
            End If
            PB1.Minimum = 0
            ' One step is taken per kept file, one after the scan, one in cumulative mode, and up
            ' to one per earlier period in each of three later loops. Example: 5 files with
            ' AangifteTijdvak 4 give a maximum of 5 + 3 * 3 + 6 = 20. Each step is guarded so the
            ' value never passes the maximum, and the bar is set full at the end.
            PB1.Maximum = XLHlaatste + (3 * (AangifteTijdvak - 1)) + 6
            PB1.Value = 1
            Fase = 1000
            ' First pass: only files whose period equals XmlAangTijdvak, that is returns already
            ' filed for the period now being declared, are read here, to find corrections already
            ' made in them and personnel numbers that no longer exist.
            For H2 = 1 To XLHlaatste
                Fase = 1009
                '*******************************************************************************************************************************
                'Voor iedere teruggevonden XML ophalen
                H1 = 0
                ' The period comes from characters 21 and 22 of the file name: below 13 the number
                ' is used as is, below 60 it is reduced by 40, and otherwise H1 stays 0. Example:
                ' "05" gives 5 and "45" also gives 5.
                If Val(Mid(XLHs(H2), 21, 2)) < 13 Then H1 = ConvertToInt32(Mid(XLHs(H2), 21, 2)) Else If Val(Mid(XLHs(H2), 21, 2)) < 60 Then H1 = (ConvertToInt32(Mid(XLHs(H2), 21, 2))) - 40
                Fase = 1011
                If H1 = ConvertToInt32(XmlAangTijdvak) Then
                    Bnaam = Pad & WgNr & "\" & XLHs(H2)
                    ErBnaam = Bnaam
                    ' LeesXML fills the shared line array Ber up to BerLaatste; each ZoekInX call
                    ' below searches that array between two line numbers and yields the line
                    ' found, or 0 when there is none.
                    LeesXML(Bnaam, False)
                    TA2 = 1
                    BerRegel = 0
                    Fase = 1014
                    ' Walks every TijdvakCorrectie element of this return; TA2 moves one line past
                    ' each hit so the next search starts after it, and the loop ends when no
                    ' further element is found.
                    Do
                        BerRegel = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                        If BerRegel > 0 Then
                            Fase = 40
                            ' Both dates must lie within five lines after the element. If either
                            ' is missing, Exit For leaves the loop over files, so the remaining
                            ' files of this first pass are not read.
                            Z1 = ZoekInX("<DatAanvTv>", BerRegel, BerRegel + 5)
                            If Z1 = 0 Then
                                Exit For
                            Else
                                Z2 = ZoekInX("<DatEindTv>", BerRegel, BerRegel + 5)
                                If Z2 = 0 Then
                                    Exit For
                                End If
                            End If
                            Fase = 1017
                            PerX = 99
                            ' A period matches when its start date in LaTV is on or before the
                            ' correction's start and its end date is on or after the correction's
                            ' end, so the correction must lie wholly inside one period. The first
                            ' matching row wins; PerX stays 99 when none matches. Example: a
                            ' correction with exactly the third row's dates gives PerX 2, logged
                            ' as period 3.
                            For C1 = 0 To 12
                                If IsDatum(LaTV(C1, 0)) = True And IsDatum(LaTV(C1, 1)) = True Then
                                    DagVerschil = ConvertToInt32(DateDiff("d", CDatum(LaTV(C1, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                    If DateDiff("d", CDatum(LaTV(C1, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                        DagVerschil = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(C1, 1), "00/00/0000")))
                                        If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(C1, 1), "00/00/0000")) >= 0 Then
                                            PerX = C1
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            Fase = 1021
                            If PerX >= 0 And PerX < 99 Then
                                LTe = "Reeds eerder (in dit tijdvak) gecorrigeerd periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                                If LaSerie = False And CumulatiefLA = False Then LL.Items.Add(LTe)
                                ' The period gets reason 1 before any amount is compared; the
                                ' comparisons and the difference rules later in this routine can
                                ' still change or clear it.
                                TeKorrigerenTV(PerX) = 1
                            End If
                        End If

                        TA2 = BerRegel + 1
                        Fase = 1027
                    Loop While BerRegel > 0

                    '******************************************************************************************************************************
                    Fase = 2001
                    gevonden = False
                    TA2 = 1
                    ' The personnel-number check below runs only for returns whose GebrSwPakket
                    ' value begins with the eight characters compared here; for any other return
                    ' it is skipped.
                    BerRegel = ZoekInX("<GebrSwPakket>", TA2, BerLaatste)
                    If BerRegel > 0 Then
                        Dim SwPakket As String = Mid(Ber(BerRegel), P1, P2 - P1)
                        If Strings.Left(SwPakket, 8) = "SWO00222" Then gevonden = True
                    End If
                    If gevonden = True Then
                        TA2 = 1

                        Do
                            BerRegel = ZoekInX("<PersNr>", TA2, BerLaatste)
                            If BerRegel > 0 Then
                                Fase = 2011
                                Dim PersNrTekst As String = Mid(Ber(BerRegel), P1, P2 - P1)
                                Dim PersNrKort As String = PersNrTekst
                                ' Only the last four characters of the personnel number are
                                ' compared with EmpDex. Example: a nine-character number ending in
                                ' "0012" is looked up as "0012".
                                If PersNrKort.Length > 4 Then PersNrKort = Strings.Right(PersNrKort, 4)
                                Fase = 2021
                                gevonden = False
                                For EmpNr As Integer = 1 To EmpLaatste
                                    If EmpDex(EmpNr) = PersNrKort Then
                                        gevonden = True
                                        Exit For
                                    End If
                                Next
                                ' A number not found in EmpDex becomes a new withdrawal entry in
                                ' the list of the period being declared
                                ' (IntrekTeller(AangifteTijdvak)), keeping the full personnel
                                ' number in IntrekP and taking NumIV and SofiNr from within five
                                ' lines around the PersNr line.
                                If gevonden = False Then
                                    Fase = 2031
                                    IntrekTeller(AangifteTijdvak) += 1
                                    PerX = AangifteTijdvak
                                    IntrekN(PerX, IntrekTeller(PerX)) = ""
                                    IntrekS(PerX, IntrekTeller(PerX)) = ""
                                    IntrekP(PerX, IntrekTeller(PerX)) = PersNrTekst
                                    ZoekPos = ZoekInX("NumIV", BerRegel - 5, BerRegel + 5)
                                    If ZoekPos > 0 Then IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(ZoekPos), P1, P2 - P1)
                                    ZoekPos = ZoekInX("SofiNr", BerRegel - 5, BerRegel + 5)
                                    If ZoekPos > 0 Then IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(ZoekPos), P1, P2 - P1)
                                End If
                            End If
                            TA2 = BerRegel + 1
                        Loop While BerRegel > 0
                    End If
                End If
            Next

            Fase = 1029
            '******************************************************************************************************************************
            Z1 = 0
            ' TA2 and Ct are cleared before the second pass, which sets its own search positions.
            TA2 = 0
            Ct = 0

            'De volgorde van de xml's moet omgedraaid worden
            Fase = 21
            ' R keeps the full file list while XLHs is cleared and refilled with a reduced list;
            ' after the scan the full list is copied back, so code outside this routine sees all
            ' files again.
            For R1 = 1 To XLHlaatste
                R(R1) = XLHs(R1)
            Next
            Fase = 23
            For R1 = 1 To 100
                XLHs(R1) = ""
            Next

            '03-03
            ' Een van opzet geen backup
            Fase = 25
            ' The reduced list keeps, per period, only the last file in list order. Files are
            ' taken from the last one backwards: a file is kept when its name code maps to -1, or
            ' when no later file for the same period was kept. The name code is mapped as in the
            ' first pass, with 90 and 91 also mapped to period 0, 92 to period 1, and anything
            ' else from 60 up to -1.
            If XLHlaatste > 0 Then
                PSami = 1
                Fase = 27
                ' The last file of the list is always kept and marks its period, unless its code
                ' maps to -1.
                LLZ(PSami) = R(XLHlaatste)
                If Val(Mid(R(XLHlaatste), 21, 2)) < 13 Then
                    SvRub = ConvertToInt32(Mid(R(XLHlaatste), 21, 2))
                Else
                    If Val(Mid(R(XLHlaatste), 21, 2)) < 60 Then
                        SvRub = ConvertToInt32(Mid(R(XLHlaatste), 21, 2)) - 40
                    Else
                        If Val(Mid(R(XLHlaatste), 21, 2)) = 90 Then
                            SvRub = 0
                        Else
                            If Val(Mid(R(XLHlaatste), 21, 2)) = 91 Then
                                SvRub = 0
                            Else
                                If Val(Mid(R(XLHlaatste), 21, 2)) = 92 Then
                                    SvRub = 1
                                Else
                                    SvRub = -1
                                End If
                            End If
                        End If
                    End If
                End If
                If SvRub <> -1 Then PSR(SvRub) = True
                If XLHlaatste > 1 Then
                    Fase = 29
                    For BestandNr = XLHlaatste - 1 To 1 Step -1
                        Xnr = BestandNr
                        If Val(Mid(R(Xnr), 21, 2)) < 13 Then
                            SvRub = ConvertToInt32(Mid(R(Xnr), 21, 2))
                        Else
                            If Val(Mid(R(Xnr), 21, 2)) < 60 Then
                                SvRub = ConvertToInt32(Mid(R(Xnr), 21, 2)) - 40
                            Else
                                If Val(Mid(R(Xnr), 21, 2)) = 90 Then
                                    SvRub = 0
                                Else
                                    If Val(Mid(R(Xnr), 21, 2)) = 91 Then
                                        SvRub = 0
                                    Else
                                        If Val(Mid(R(Xnr), 21, 2)) = 92 Then
                                            SvRub = 1
                                        Else
                                            SvRub = -1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Files whose code maps to -1 cannot be compared by period, so every one
                        ' of them is kept.
                        If SvRub = -1 Then
                            Fase = 2912
                            PSami += 1
                            LLZ(PSami) = R(Xnr)
                        Else
                            If PSR(SvRub) = False Then
                                Fase = 291
                                PSami += 1
                                LLZ(PSami) = R(Xnr)
                                PSR(SvRub) = True
                            End If
                        End If
                    Next
                End If
                ' H7 is the number of kept files and the bound of the main loop below.
                H7 = PSami
            Else
                H7 = 0
            End If
            Fase = 293

            PSami = 0
            ' Reversing LLZ puts the kept files back in list order. Example: R holds a (code 01),
            ' b (02) and c (41). Walking back keeps c (period 1) and b (period 2) and drops a
            ' (period 1 again), so LLZ is c, b and XLHs becomes b, c with H7 = 2.
            For H1 = H7 To 1 Step -1
                PSami += 1
                XLHs(PSami) = LLZ(H1)
            Next
            Fase = 295

            '********************************************************************************************************************************************************
            '**************** TIJDVAK *******************************************************************************************************************************
            '********************************************************************************************************************************************************
            Fase = 4
            ' Main loop over the kept files. Because Histtellen assigns values rather than adding
            ' them, a later file for the same employee and period replaces what an earlier file
            ' gave.
            For Xnr = 1 To H7
                ' zet ook Z1 bij .. Histtellen
                FN = FreeFile()

                ErBnaam = Pad & WgNr & "\" & XLHs(Xnr)
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                ' Each LeesXML call replaces the lines in Ber, so all search positions from the
                ' previous file are meaningless from here on.
                LeesXML(ErBnaam, False)

                '*******************************************************************************************************************************
                Fase = 5
                '09-06
                'Jaarloonopgaaf wordt overgeslagen
                ' loonaangifte moet als aangifte herkend worden
                gevonden = False
                ' "Jaarloonopgaaf" in the first two lines marks an annual statement, which is
                ' logged and skipped below.
                PSami = ZoekInX("Jaarloonopgaaf", 1, 2)
                If PSami > 0 Then
                    gevonden = True
                End If
                Dim Loonaangifte As Boolean = False
                ' The flag named Loonaangifte is set when that word is missing from the first
                ' three lines; such a file is then logged as containing no return and skipped.
                PSami = ZoekInX("Loonaangifte", 1, 3)
                If PSami = 0 Then
                    Loonaangifte = True
                End If
                Fase = 6
                ' A file without an LhNr element ends the whole loop over files, not only this
                ' file.
                PSami = ZoekInX("<LhNr>", 1, BerLaatste)
                If PSami = 0 Then
                    Exit For
                Else
                    Oude = Mid(Ber(PSami), P1, P2 - P1)
                    'Keur loonheffingsnr af
                    If Oude <> PuntenWeg(WG(12)) Then
                        If LaSerie = False Then
                            LTe = "ONJUIST LBNR. " & Ber(PSami) & " WORDT OVERGESLAGEN."
                            LL.Items.Add(LTe)
                        End If
                    Else
                        If gevonden = True Then
                            If LaSerie = False Then
                                LTe = "Jaarloonopgaaf WORDT OVERGESLAGEN."
                                LL.Items.Add(LTe)
                            End If
                        Else
                            If Loonaangifte = True Then
                                If LaSerie = False Then
                                    LTe = "Ramp: Geen loonaangifte in xml bestand."
                                    LL.Items.Add(LTe)
                                End If
                            Else
                                ' TA1 and TA2 bound the TijdvakAangifte element; all searches for
                                ' the return's own period data stay within them.
                                TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                                TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)

                                If TA1 = 0 Or TA2 = 0 Then
                                    If LaSerie = False And CumulatiefLA = False Then
                                        LTe = "GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN."
                                        LL.Items.Add(LTe)
                                    End If
                                Else
                                    Fase = 8
                                    '----- Welke periode betreft het
                                    Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                                    If Z1 = 0 Then
                                        Exit For
                                    Else
                                        Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                                        If Z2 = 0 Then
                                            Exit For
                                        Else
                                            '-----------------------------------------------------------------------------------------------------
                                            '-- TE WELK TIJDVAK BEHOORT DIT (xml) _BESTAND?
                                            '-----------------------------------------------------------------------------------------------------
                                            PerX = 99
                                            Fase = 9
                                            ' Same containment test as in the first pass; PerX 99
                                            ' means no row of LaTV contains the return's dates.
                                            For C1 = 0 To 12
                                                Fase = 901
                                                If IsDatum(LaTV(C1, 0)) = True And IsDatum(LaTV(C1, 1)) = True Then
                                                    DagVerschil = ConvertToInt32(DateDiff("d", CDatum(LaTV(C1, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                                    Fase = 902
                                                    If DateDiff("d", CDatum(LaTV(C1, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                                        'Ber(Z1)-LaTV(C1,0)>=0
                                                        Fase = 903
                                                        DagVerschil = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(C1, 1), "00/00/0000")))
                                                        Fase = 904
                                                        If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(C1, 1), "00/00/0000")) >= 0 Then
                                                            Fase = 905
                                                            PerX = C1
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            Fase = 97
                                            ' An unmatched period sets FataalFout, is logged and
                                            ' ends the loop over files; Shown then disables
                                            ' Volgende and shows an error.
                                            If PerX = 99 Then
                                                LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                                                If LaSerie = False Then LL.Items.Add(LTe)
                                                FataalFout = True
                                                Exit For
                                            End If

                                            Fase = 99
                                            ' Periods are shown one-based: PerX 0 is logged as
                                            ' "Periode 1".
                                            LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                                            If LaSerie = False Then LL.Items.Add(LTe)
                                            '-----------------------------------------------------------------------------------------------------
                                            '-- TELLING DOEN
                                            '-----------------------------------------------------------------------------------------------------
                                            Fase = 10
                                            '--------------------------------------------------------------------------------------------------------------
                                            '-- eerst correctie bedrag ophalen = bedrag op top op collectieve aangifte) --------------------------------
                                            '--------------------------------------------------------------------------------------------------------------
                                            If PerX < AangifteTijdvak Then
                                                ' Only periods before the one being declared are
                                                ' counted; a return for the current or a later
                                                ' period only yields its log line. The collective
                                                ' part is searched after the DatEindTv line up to
                                                ' the end of TijdvakAangifte.
                                                Z1 = ZoekInX("<CollectieveAangifte>", Z2, TA2)
                                                If Z1 > 0 Then
                                                    ' opzoeken
                                                    Z2 = ZoekInX("</CollectieveAangifte>", Z1, TA2)
                                                    If Z2 > 0 Then
                                                        ' Up to three PrWgf values are added; a fourth would
                                                        ' be ignored. Example: values 120.50 and 30 with no
                                                        ' third give CollWgfTotaal 150.5 for that period.
                                                        CollWgfTotaal(PerX) = 0
                                                        Fase = 11
                                                        Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                            Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                                            If Z3 > 0 Then
                                                                CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                                                If Z3 > 0 Then
                                                                    CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                End If
                                                            End If
                                                        End If
                                                        Fase = 12
                                                        ' EindhTellen is given the bounds of the collective
                                                        ' part and the period. Z2, the end of the collective
                                                        ' part, stays unchanged through the cumulative block
                                                        ' below and is where the employment search starts.
                                                        EindhTellen(Z1, Z2, PerX)
                                                        'xmlboom Totalen. Haal Tot-griep niet op maar zet op totaal gevonden
                                                        If CumulatiefLA = True Then
                                                            '07-11: Toegevoegd
                                                            Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
                                                            ' In cumulative mode TotTeBet and TotGen of every
                                                            ' return read are added to the per-period sums;
                                                            ' TotTeBet also goes into the diagonal cell
                                                            ' BetaaldPP(PerX, PerX).
                                                            If Z3 <> 0 Then
                                                                ATotTeBet(PerX) = ATotTeBet(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                BetaaldPP(PerX, PerX) = BetaaldPP(PerX, PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                                            End If
                                                            Z3 = ZoekInX("<TotGen>", Z1, Z2)
                                                            If Z3 <> 0 Then
                                                                ATotGen(PerX) = ATotGen(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                                            End If

                                                            Co2 = Z1
                                                            ' Each SaldoCorrectiesVoorgaandTijdvak block inside
                                                            ' the collective part adds its Saldo to Acorr(PerX)
                                                            ' and to BetaaldPP(PerX, COTX), where COTX is the
                                                            ' period that the block's own dates fall in; the
                                                            ' next block is searched from the end tag of the
                                                            ' previous one, and the loop stops when either tag
                                                            ' is missing.
                                                            Do
                                                                Co1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", Co2, Z2)
                                                                Co2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", Co1, Z2)
                                                                If Co1 <> 0 And Co2 <> 0 Then
                                                                    Z3 = ZoekInX("<Saldo>", Co1, Co2)
                                                                    If Z3 <> 0 Then
                                                                        Acorr(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                        ' P1 and P2 are saved because the two date searches
                                                                        ' below replace them; the Saldo is cut again from
                                                                        ' its line with the saved bounds.
                                                                        p1x = P1
                                                                        p2x = P2
                                                                        Fase = 228
                                                                        TA3 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                                                        Z5 = ZoekInX("<DatEindTv>", Co1, Co2)
                                                                        'COTX = PerX is Nu
                                                                        'Z2=uiteinde
                                                                        COTX = 99
                                                                        Fase = 229
                                                                        ' Same containment rule as for the return itself:
                                                                        ' the block's start on or after the row's start and
                                                                        ' its end on or before the row's end; COTX stays 99
                                                                        ' when no row matches.
                                                                        For C1 = 0 To 12
                                                                            Fase = 901
                                                                            If IsDate(LaTV(C1, 0)) = True And IsDate(LaTV(C1, 1)) = True Then
                                                                                Fase = 902

                                                                                If DateDiff("d", LaTV(C1, 0), Mid(Ber(TA3), P1, P2 - P1)) >= 0 Then
                                                                                    Fase = 903
                                                                                    Fase = 904
                                                                                    If DateDiff("d", Mid(Ber(Z5), P1, P2 - P1), LaTV(C1, 1)) >= 0 Then
                                                                                        Fase = 905
                                                                                        COTX = C1
                                                                                        Exit For
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        Next
                                                                        BetaaldPP(PerX, COTX) += Val(Mid(Ber(Z3), p1x, p2x - p1x))
                                                                    End If
                                                                End If
                                                            Loop While Co1 <> 0 And Co2 <> 0
                                                        End If
                                                    End If
                                                End If

                                                '******************************************************************************************************************************
                                                '********************* HISTORIE DOORTELLEN ************************************************************************************
                                                '******************************************************************************************************************************
                                                Fase = 20
                                                ' Each InkomstenverhoudingInitieel element after the
                                                ' collective part, within TijdvakAangifte, is an
                                                ' employment declared in this return. Each search
                                                ' starts from the previous end tag Z2, so the loop
                                                ' advances element by element and stops when none is
                                                ' left.
                                                Do
                                                    Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                                                    If Z1 > 0 Then
                                                        Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                                                        If Z2 > 0 Then
                                                            Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                Fase = 2001
                                                                ' With LbTab "940" the employment is identified by
                                                                ' the last four digits of its PersNr alone, without
                                                                ' a SofiNr lookup.
                                                                If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                    If Z3 > 0 Then
                                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                        Oude = Strings.Right(Oude, 4)
                                                                        ' Histtellen runs before the EmpDex check, so the
                                                                        ' amounts are counted under EmpX even when that
                                                                        ' employee turns out to be unknown and the element
                                                                        ' is also listed as a withdrawal.
                                                                        EmpX = ConvertToInt32(Oude)
                                                                        EmpsDone(EmpX) = True
                                                                        Histtellen()
                                                                        Fase = 321
                                                                        EmpBekend = 0
                                                                        For H1 = 1 To EmpLaatste
                                                                            If Val(EmpDex(H1)) = EmpX Then EmpBekend = 1
                                                                        Next
                                                                        If EmpBekend = 0 Then
                                                                            IntrekTeller(PerX) += 1
                                                                            IntrekRubs()
                                                                        End If
                                                                    Else
                                                                        ' Without a PersNr the amounts are counted under
                                                                        ' employee slot 9998, as the log line says, and the
                                                                        ' element also counts as a withdrawal.
                                                                        EmpX = 9998
                                                                        Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                                        Histtellen()
                                                                        Fase = 323
                                                                        IntrekTeller(PerX) += 1
                                                                        IntrekRubs()
                                                                    End If
                                                                Else
                                                                    Fase = 2011
                                                                    Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                                    ' ZoekSofi holds the whole found line, not only the
                                                                    ' number, and is used only in log text.
                                                                    ZoekSofi = Ber(Z3)
                                                                    If Z3 > 0 Then
                                                                        EmpX = 0
                                                                        EmpY = 0
                                                                        EmpZ = 0
                                                                        ' First lookup: an employee whose SofiDex, padded to
                                                                        ' nine characters, equals the SofiNr and whose
                                                                        ' number equals the last four digits of the PersNr
                                                                        ' found between the start of the element and the
                                                                        ' SofiNr line. Example: a SofiNr shared by employees
                                                                        ' 12 and 40 with a PersNr ending "0040" stops the
                                                                        ' loop at X = 40.
                                                                        For X = 1 To 9999
                                                                            'Huidige werknemer gevonden
                                                                            If Strings.Left(SofiDex(X) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                                z6 = ZoekInX("<PersNr>", Z1, Z3)
                                                                                Oude = Mid(Ber(z6), P1, P2 - P1)
                                                                                If Val(Strings.Right(Oude, 4)) = Val(X) Then
                                                                                    EmpX = X
                                                                                    LL.Items.Add("Gevonden Sofi en PersNr: " & SofiDex(X))
                                                                                    Exit For
                                                                                End If
                                                                            End If
                                                                        Next
                                                                        ' Fallback when no employee matched both numbers:
                                                                        ' the first three employees with this SofiNr are
                                                                        ' kept in EmpX, EmpY and EmpZ, in ascending order.
                                                                        If EmpX = 0 Then
                                                                            For X = 1 To 9999
                                                                                'gewoon de eerste 3 minills
                                                                                If Strings.Left(SofiDex(X) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                                    If EmpX = 0 Then
                                                                                        EmpX = X
                                                                                    Else
                                                                                        If EmpY = 0 Then
                                                                                            EmpY = X
                                                                                        Else
                                                                                            EmpZ = X
                                                                                            Exit For
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next
                                                                        End If
                                                                        ' A SofiNr unknown among current employees counts as
                                                                        ' a withdrawal. If the PersNr has "EM" at characters
                                                                        ' four and five, its last four digits become EmpX,
                                                                        ' otherwise slot 9998 is used; Histtellen counts the
                                                                        ' amounts there and IntrekRubs fills the withdrawal
                                                                        ' entry just added.
                                                                        If EmpX = 0 Then
                                                                            Oude = "Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                                            Oude += " niet gevonden bij huidige werknemers."
                                                                            If LaSerie = False Then LL.Items.Add(Oude)
                                                                            'Intrekkingen mogen niet geteld worden bij de telling deze wordt dubbel geteld in Histtellen.
                                                                            ' In SRT's wordt daar rekening mee gehouden.
                                                                            IntrekTeller(PerX) += 1
                                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                            If Z3 > 0 Then
                                                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                                If Mid(Oude, 4, 2) = "EM" Then
                                                                                    EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                                    Oude = "Gevonden PersNr 4 = " & Oude
                                                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                                                    Histtellen()
                                                                                    Fase = 325
                                                                                Else
                                                                                    EmpX = 9998
                                                                                    Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                                                    Histtellen()
                                                                                    Fase = 363
                                                                                End If
                                                                            End If
                                                                            IntrekRubs()
                                                                        Else
                                                                            Fase = 2015
                                                                            ' When several employees share the SofiNr, one whose
                                                                            ' SofiDex ends in the same four characters as the
                                                                            ' PersNr replaces EmpX; EmpY is tested after EmpZ,
                                                                            ' so it wins when both match.
                                                                            If EmpZ > 0 Then
                                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                If Z3 > 0 Then
                                                                                    If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then EmpX = EmpZ
                                                                                End If
                                                                            End If
                                                                            If EmpY > 0 Then
                                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                If Z3 > 0 Then
                                                                                    If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then EmpX = EmpY
                                                                                End If
                                                                            End If
                                                                            Fase = 2016
                                                                            ' A PersNr with "EM" that points to another employee
                                                                            ' than the one found by SofiNr takes precedence: the
                                                                            ' mismatch is logged, EmpX becomes the PersNr number
                                                                            ' and the element counts as a withdrawal. Example:
                                                                            ' SofiNr gives 12 and the PersNr ends in "0040", so
                                                                            ' EmpX becomes 40.
                                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                            If Z3 > 0 Then
                                                                                If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                                    Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                                    If Val(Oude) <> Val(EmpX) Then
                                                                                        LTe = "Sofinr " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                                        If LaSerie = False Then LL.Items.Add(LTe)
                                                                                        EmpX = ConvertToInt32(Oude)
                                                                                        IntrekTeller(PerX) += 1
                                                                                        IntrekRubs()
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                            ' deze is in geval van Jaarcorrecties verkeerd !!
                                                                            Fase = 2019
                                                                            ' Only in comparison mode: characters 18 to 21 of
                                                                            ' DivCod(1, EmpX, PerX) hold the NumIV recorded for
                                                                            ' this employee and period, as the log line shows.
                                                                            ' Codes shorter than 21 characters are not checked.
                                                                            If CumulatiefLA = False Then
                                                                                Z3 = ZoekInX("<NumIV>", Z1, Z2)

                                                                                If Z3 > 0 Then
                                                                                    Dim NumIVbijFile As String = Mid(Ber(Z3), P1, P2 - P1)
                                                                                    'Als de aangifte niet de eerste is van dit tijdvak.
                                                                                    'Wordt er gewaarschuwd dat er een andere aangifte vervangen wordt met deze aangifte.
                                                                                    'Bij het eerste deel van de && ook testen op Len van string. Zo ja dan maar doorgaan
                                                                                    If DivCod(1, EmpX, PerX) <> Nothing Then
                                                                                        If DivCod(1, EmpX, PerX).Length >= 21 Then
                                                                                            ' A different NumIV in the file marks the period
                                                                                            ' with reason 7, unless it already has reason 4, and
                                                                                            ' counts a withdrawal. Example: a recorded "0002"
                                                                                            ' against a file value "1" compares 2 with 1 and
                                                                                            ' differs.
                                                                                            If Val(NumIVbijFile) <> Val(DivCod(1, EmpX, PerX).Substring(17, 4)) Then
                                                                                                Oude = ""
                                                                                                LTe = "Emp " & EmpX.ToString & " NumIV is " & DivCod(1, EmpX, PerX).Substring(17, 4) & ". Aangegeven is " & NumIVbijFile
                                                                                                If LaSerie = False Then LL.Items.Add(LTe)
                                                                                                If TeKorrigerenTV(PerX) <> 4 Then TeKorrigerenTV(PerX) = 7
                                                                                                IntrekTeller(PerX) += 1
                                                                                                IntrekRubs()
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                            Fase = 2022
                                                                            ' The employee is marked as met; the cumulative end
                                                                            ' totals only add employees with this mark.
                                                                            ' Histtellen then records the amounts under EmpX for
                                                                            ' PerX.
                                                                            EmpsDone(EmpX) = True
                                                                            LTe = ZoekSofi & " = " & SofiDex(EmpX) & " = " & Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                                            Fase = 22
                                                                            Histtellen()
                                                                            Fase = 371

                                                                        End If
                                                                    Else
                                                                        ' No SofiNr: IntrekTeller is raised first and
                                                                        ' lowered again when an "EM" PersNr identifies the
                                                                        ' employee, so only elements that fall back to slot
                                                                        ' 9998 stay counted as withdrawals.
                                                                        IntrekTeller(PerX) += 1
                                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                        If Z3 > 0 Then
                                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                            If Mid(Oude, 4, 2) = "EM" Then
                                                                                EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                                Oude = "Gevonden PersNr 5= " & Oude
                                                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                                                EmpsDone(EmpX) = True
                                                                                IntrekTeller(PerX) -= 1
                                                                                Histtellen()
                                                                                Fase = 376
                                                                            Else
                                                                                EmpX = 9998
                                                                                Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                                                Histtellen()
                                                                                Fase = 381
                                                                                IntrekRubs()
                                                                                Fase = 382
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Loop Until Z1 = 0
                                            End If

                                            LL.SelectedIndex = LL.Items.Count - 1
                                        End If
                                    End If
                                End If

                                '******************************************************************************************************************************
                                '********************* EHN200 HISTORIE DOORTELLEN *****************************************************************************
                                '******************************************************************************************************************************
                                If PerX < AangifteTijdvak Then
                                    Fase = 30
                                    ' Second part, still for an earlier period: the
                                    ' TijdvakCorrectie elements that this file carries. The count
                                    ' loop ends with Z1 = 0, so TA2 ends as 1 and the walk below
                                    ' searches from the first line of the file; CorrX tells how
                                    ' many elements to visit.
                                    CorrX = 0
                                    Fase = 32
                                    '******************************************************************************************************************************
                                    Do
                                        'Als er 1 correctie is dan vervolgens controleren op nummer 2 enz.
                                        Z1 = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                                        If Z1 > 0 Then
                                            CorrX += 1
                                        End If
                                        TA2 = Z1 + 1
                                    Loop While Z1 > 0
                                    Fase = 34
                                    Co2 = TA2
                                    ' Each pass takes the next TijdvakCorrectie element, bounded
                                    ' by Co1 and Co2, searching from the end tag of the previous
                                    ' element.
                                    For Ct = 1 To CorrX
                                        Co1 = ZoekInX("<TijdvakCorrectie>", Co2, BerLaatste)
                                        Co2 = ZoekInX("</TijdvakCorrectie>", Co1, BerLaatste)
                                        If Co1 = 0 Or Co2 = 0 Then
                                            Fase = 36
                                            LTe = "Geen element TijdvakCorrectie gevonden."
                                            If LaSerie = False Then LL.Items.Add(LTe)
                                        Else
                                            Fase = 38
                                            If LaSerie = False And CumulatiefLA = False Then
                                                LTe = "Begin Tijdvakcorrectie op " & IntegerToString(Co1)
                                                LL.Items.Add(LTe)
                                                LTe = "Eind Tijdvakcorrectie op " & IntegerToString(Co2)
                                                LL.Items.Add(LTe)
                                            End If
                                            '-- Welke periode betreft het
                                            Fase = 40
                                            Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                            ' A correction without both dates ends the correction
                                            ' loop for this file; the loop over files continues.
                                            If Z1 = 0 Then
                                                Exit For
                                            Else
                                                Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                                                If Z2 = 0 Then
                                                    Exit For
                                                Else
                                                    '-----------------------------------------------------------------------------------------------------
                                                    '-- TE WELK TIJDVAK BEHOORT DIT (xml) _BESTAND?
                                                    '-----------------------------------------------------------------------------------------------------
                                                    PerX = 99
                                                    Fase = 42
                                                    ' Same containment test as for the return itself,
                                                    ' now for the dates of the corrected period; PerX is
                                                    ' replaced by the corrected period for the rest of
                                                    ' this pass.
                                                    For C1 = 0 To 12
                                                        If IsDatum(LaTV(C1, 0)) = True And IsDatum(LaTV(C1, 1)) = True Then
                                                            DagVerschil = ConvertToInt32(DateDiff("d", CDatum(LaTV(C1, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))
                                                            If DateDiff("d", CDatum(LaTV(C1, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                                                DagVerschil = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(C1, 1), "00/00/0000")))
                                                                If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(C1, 1), "00/00/0000")) >= 0 Then
                                                                    PerX = C1
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    Next

                                                    Fase = 44
                                                    ' An unmatched corrected period sets FataalFout and
                                                    ' skips the remaining corrections of this file.
                                                    If PerX = 99 Then
                                                        LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                                                        If LaSerie = False Then LL.Items.Add(LTe)
                                                        FataalFout = True
                                                        Exit For
                                                    End If

                                                    Fase = 46
                                                    LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                                                    If LaSerie = False And CumulatiefLA = False Then LL.Items.Add(LTe)
                                                    '-----------------------------------------------------------------------------------------------------
                                                    '-- WERKNEMERS VERWERKEN ---------------------------------------------------------------------------------
                                                    '------------------------------------------------------------------------------------------------
                                                    Fase = 48
                                                    ' Visits every element inside the correction whose
                                                    ' tag starts with "<Inkomstenverhouding".
                                                    ' HistTelCorr is raised around each Histtellen call
                                                    ' in this loop, so an element without a sector
                                                    ' clears the employee's fund premium for the
                                                    ' corrected period.
                                                    Do
                                                        Fase = 481
                                                        'werknemer vinden
                                                        Z1 = ZoekInX("<Inkomstenverhouding", Z2, Co2)
                                                        If Z1 > 0 Then
                                                            Fase = 482
                                                            Z2 = ZoekInX("</Inkomstenverhouding", Z1, Co2)
                                                            ' An element whose closing line contains
                                                            ' "intrekking" is passed over here; withdrawals are
                                                            ' handled after the collective part of the
                                                            ' correction.
                                                            If InStr(Ber(Z2), "intrekking") > 0 Then
                                                                Fase = 1234
                                                            Else
                                                                Fase = 483
                                                                If Z2 > 0 Then
                                                                    Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                                                    Fase = 484
                                                                    ' ErBnaam holds the LbTab line number while this
                                                                    ' element is read.
                                                                    ErBnaam = Z3.ToString
                                                                    If Z3 > 0 Then
                                                                        If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                                            Fase = 485
                                                                            '<AANV ASFR="anoniem" TYPE="FI">
                                                                            '  <AONOEM1>
                                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                            If Z3 > 0 Then
                                                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                                ' Characters six to nine of the PersNr are compared
                                                                                ' numerically with EmpDex; for a nine-character
                                                                                ' number these are its last four. Only an employee
                                                                                ' already in EmpDex is counted; otherwise nothing is
                                                                                ' recorded for this element.
                                                                                Oude = Mid(Oude, 6, 4)
                                                                                For H1 = 1 To EmpLaatste
                                                                                    If Val(EmpDex(H1)) = Val(Oude) Then
                                                                                        EmpX = ConvertToInt32(EmpDex(H1))
                                                                                        EmpsDone(EmpX) = True
                                                                                        If LaSerie = False Then
                                                                                            LTe = "Anoniem " & EmpDex(H1)
                                                                                            LL.Items.Add(LTe)
                                                                                        End If
                                                                                        Fase = 22
                                                                                        'Notaberkening In
                                                                                        HistTelCorr = True
                                                                                        Histtellen()
                                                                                        Fase = 319
                                                                                        HistTelCorr = False
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                            Else
                                                                                ' Without a PersNr the amounts go to slot 9998,
                                                                                ' still read as a correction through HistTelCorr.
                                                                                EmpX = 9998
                                                                                Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                                                HistTelCorr = True
                                                                                Histtellen()
                                                                                Fase = 318
                                                                                HistTelCorr = False
                                                                            End If
                                                                        Else
                                                                            ' SofiNr
                                                                            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                                            ZoekSofi = Ber(Z3)
                                                                            Fase = 50
                                                                            If Z3 > 0 Then
                                                                                LTe = IntegerToString(Z3) & " <SofiNr> In correctiedeel "
                                                                                If LaSerie = False And CumulatiefLA = False Then
                                                                                    LL.Items.Add(LTe)
                                                                                    LL.Items.Add(Mid(Ber(Z3), P1, P2 - P1))
                                                                                End If
                                                                                '08-04: STOP de werknemer mag wel 2 * voorkomen, dus volstrekt normaal???????
                                                                                EmpX = 0
                                                                                EmpY = 0
                                                                                EmpZ = 0
                                                                                ' Unlike the initial part, no combined SofiNr and
                                                                                ' PersNr match is tried first; the first three
                                                                                ' employees with this SofiNr are collected directly.
                                                                                For X = 1 To 9999
                                                                                    'Huidige werknemer gevonden
                                                                                    If Strings.Left(SofiDex(X) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                                        If EmpX = 0 Then
                                                                                            EmpX = X
                                                                                        Else
                                                                                            If EmpY = 0 Then
                                                                                                EmpY = X
                                                                                            Else
                                                                                                EmpZ = X
                                                                                                Exit For
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
                                                                                ' An unknown SofiNr counts as a withdrawal and is
                                                                                ' handled as in the initial part, except that
                                                                                ' Histtellen reads it as a correction.
                                                                                If EmpX = 0 Then
                                                                                    Oude = "UIt Correctiedeel: Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                                                    Oude += " niet gevonden bij huidige werknemers."
                                                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                                                    'Intrekkingen mogen niet geteld worden bij de telling deze wordt dubbel geteld in Histtellen.
                                                                                    ' In SRT's wordt daar rekening mee gehouden.
                                                                                    IntrekTeller(PerX) += 1
                                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                    If Z3 > 0 Then
                                                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                                        If Mid(Oude, 4, 2) = "EM" Then
                                                                                            EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                                            Oude = "Gevonden PersNr 1 = " & Oude
                                                                                            If LaSerie = False Then
                                                                                                LL.Items.Add(Oude)
                                                                                            End If
                                                                                            HistTelCorr = True
                                                                                            Histtellen()
                                                                                            Fase = 333
                                                                                            HistTelCorr = False
                                                                                        Else
                                                                                            EmpX = 9998
                                                                                            If LaSerie = False Then
                                                                                                Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                                                LL.Items.Add(Oude)
                                                                                            End If
                                                                                            HistTelCorr = True
                                                                                            Histtellen()
                                                                                            Fase = 334
                                                                                            HistTelCorr = False
                                                                                        End If
                                                                                    End If
                                                                                    IntrekRubs()
                                                                                Else
                                                                                    ' sectie 3 x zelfde werknemer
                                                                                    If EmpZ > 0 Then
                                                                                        ' Disambiguation as in the initial part: an employee
                                                                                        ' whose SofiDex ends in the PersNr's last four
                                                                                        ' characters replaces EmpX, with EmpY tested last.
                                                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                        If Z3 > 0 Then
                                                                                            If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then EmpX = EmpZ
                                                                                        End If
                                                                                    End If
                                                                                    If EmpY > 0 Then
                                                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                        If Z3 > 0 Then
                                                                                            If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then EmpX = EmpY
                                                                                        End If
                                                                                    End If
                                                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                    If Z3 > 0 Then
                                                                                        If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                                            Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                                            ' An "EM" PersNr that differs from the employee
                                                                                            ' found by SofiNr wins here too, and the element
                                                                                            ' counts as a withdrawal in the corrected period.
                                                                                            If Val(Oude) <> EmpX Then
                                                                                                If LaSerie = False And CumulatiefLA = False Then
                                                                                                    LTe = "Sofinr " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                                                    LL.Items.Add(LTe)
                                                                                                End If
                                                                                                '24-07-2014: Sofinr's mogen geen gaten hebben???
                                                                                                ' Cumulatieve lonen worden niet gesnapt!
                                                                                                EmpX = ConvertToInt32(Oude)
                                                                                                IntrekTeller(PerX) += 1
                                                                                                IntrekRubs()

                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                    Fase = 52
                                                                                    If LaSerie = False And CumulatiefLA = False Then
                                                                                        LTe = ZoekSofi & " = " & SofiDex(EmpX) & Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                                                        LL.Items.Add(LTe)
                                                                                    End If
                                                                                    Fase = 54
                                                                                    ' Here EmpsDone is set after Histtellen, in the
                                                                                    ' initial part before it; both happen before the
                                                                                    ' next element is read.
                                                                                    HistTelCorr = True
                                                                                    Histtellen()
                                                                                    Fase = 3231
                                                                                    EmpsDone(EmpX) = True
                                                                                    HistTelCorr = False
                                                                                End If
                                                                            Else
                                                                                ' No SofiNr: the PersNr lookup of the "940" case is
                                                                                ' used, and nothing is counted when no employee
                                                                                ' matches.
                                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                                If Z3 > 0 Then
                                                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                                    Oude = Mid(Oude, 6, 4)
                                                                                    For H1 = 1 To EmpLaatste
                                                                                        If Val(EmpDex(H1)) = Val(Oude) Then
                                                                                            EmpX = ConvertToInt32(EmpDex(H1))
                                                                                            EmpsDone(EmpX) = True
                                                                                            If LaSerie = False Then
                                                                                                LTe = "Anoniem " & EmpDex(H1)
                                                                                                LL.Items.Add(LTe)
                                                                                            End If
                                                                                            Fase = 22
                                                                                            HistTelCorr = True
                                                                                            Histtellen()
                                                                                            Fase = 324
                                                                                            HistTelCorr = False
                                                                                            Exit For
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                        End If

                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                        ' Keeps the newest log line in view after each
                                                        ' element.
                                                        LL.SelectedIndex = LL.Items.Count - 1
                                                    Loop Until Z1 = 0
                                                    '******************************************************************************************************************************
                                                    Fase = 60
                                                    '--------------------------------------------------------------------------------------------------------------
                                                    '-- eerst correctie bedrag ophalen = bedrag op top op collectieve aangifte) --------------------------------
                                                    '--------------------------------------------------------------------------------------------------------------
                                                    Z1 = ZoekInX("<CollectieveAangifte>", Co1, Co2)
                                                    ' The start and end of the collective part are both
                                                    ' searched from Co1 within the correction. Its PrWgf
                                                    ' sum replaces CollWgfTotaal for the corrected
                                                    ' period, so the last correction read overrides the
                                                    ' value from the return itself.
                                                    If Z1 > 0 Then
                                                        ' opzoeken
                                                        Z2 = ZoekInX("</CollectieveAangifte>", Co1, Co2)
                                                        If Z2 > 0 Then
                                                            CollWgfTotaal(PerX) = 0
                                                            Fase = 11
                                                            Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                                                If Z3 > 0 Then
                                                                    CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                    Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                                                    If Z3 > 0 Then
                                                                        CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                                                    End If
                                                                End If
                                                            End If
                                                            Fase = 62
                                                            EindhTellen(Z1, Z2, PerX)
                                                        Else
                                                            ' An opening tag without a closing tag inside the
                                                            ' correction is only logged; the period is still
                                                            ' processed.
                                                            LTe = "NIET AANWEZIG SECTIE /COLLECTIEVE AANGIFTE. BEL RENVOFEN."
                                                            If LaSerie = False Then LL.Items.Add(LTe)

                                                        End If
                                                    End If
                                                    Fase = 704
                                                    ' Withdrawals are only looked for when the
                                                    ' correction has a collective part, because the loop
                                                    ' below runs while Z1, still its start line, is
                                                    ' above zero. Each pass searches from the previous
                                                    ' withdrawal's end tag, starting at Co1, and ends
                                                    ' when no further withdrawal is found.
                                                    Z2 = Co1
                                                    '30-06-2014 Toegevoegd Co2
                                                    Do While Z1 > 0
                                                        ' J1 keeps the search start for this pass; ErBnaam
                                                        ' holds it together with the end of the correction.
                                                        J1 = Z2
                                                        Fase = 706
                                                        ErBnaam = J1.ToString & "    " & Co2.ToString
                                                        Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", J1, Co2)
                                                        If Z1 > 0 Then
                                                            Fase = 708
                                                            ErBnaam = J1.ToString & "    " & Co2.ToString
                                                            Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)
                                                            If Z2 > 0 Then
                                                                Fase = 74
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 <> 0 Then

                                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                    'Kijken of er nog andere opgaaf met PersNr In in dit tijdvak gedaan is
                                                                    Do
                                                                        ' Every entry in the period's withdrawal list with
                                                                        ' exactly this PersNr is removed by shifting later
                                                                        ' entries down one place and lowering the count; the
                                                                        ' outer loop repeats until none is left. Example: a
                                                                        ' list A, B, A with count 3 becomes B, A with count
                                                                        ' 2 and then B with count 1.
                                                                        Fout = 0
                                                                        For A1 = 1 To IntrekTeller(PerX)
                                                                            If Oude = IntrekP(PerX, A1) Then
                                                                                For A2 = A1 To IntrekTeller(PerX)
                                                                                    T1 = A2
                                                                                    IntrekP(PerX, T1) = IntrekP(PerX, T1 + 1)
                                                                                    IntrekS(PerX, T1) = IntrekS(PerX, T1 + 1)
                                                                                    IntrekN(PerX, T1) = IntrekN(PerX, T1 + 1)
                                                                                Next
                                                                                IntrekTeller(PerX) -= 1
                                                                                Fout = 1
                                                                                Exit For
                                                                            End If
                                                                        Next
                                                                    Loop While Fout = 1
                                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                                                                    ' Withdrawals with an "EM" PersNr are checked for
                                                                    ' reuse of the number before the history is cleared;
                                                                    ' other numbers go to slot 9998, whose history is
                                                                    ' cleared at once.
                                                                    If Mid(Oude, 4, 2) = "EM" Then
                                                                        H1 = 0
                                                                        ' H1 is the first line between the start of the
                                                                        ' correction and this withdrawal that contains the
                                                                        ' last five characters of the PersNr, for example
                                                                        ' "M0012" for a nine-character number ending
                                                                        ' "EM0012". When such a line exists the number
                                                                        ' counts as used again and the history stays;
                                                                        ' otherwise IntrekTellen clears the employee's
                                                                        ' declared amounts.
                                                                        H1 = ZoekInX(Strings.Right(Oude, 5), Co1, Z1)
                                                                        '09-03: Controle op opeenvolgende intrekkingen
                                                                        EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                        Oude = "Gevonden PersNr 2 = " & Oude
                                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                                        ' Is er al een CollectieveAangifte geweest met dit PersNr en nog niet ingetrokken
                                                                        ' Gezocht wordt vanaf opaaf tijdvak (Co1) tot intrekking (z1)
                                                                        If H1 > 0 And H1 <= Z3 Then
                                                                            If LaSerie = False Then LL.Items.Add("Nummer wordt weer gebruikt: Niet intrekken.")
                                                                        Else
                                                                            If LaSerie = False Then LL.Items.Add("Intrekken.")
                                                                            IntrekTellen()
                                                                        End If
                                                                    Else
                                                                        EmpX = 9998
                                                                        Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                                        IntrekTellen()
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Loop
                                                End If
                                            End If
                                        End If
                                    Next
                                    '******************************************************************************************************************************
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' After the last file the log is scrolled to its newest line.
            LL.SelectedIndex = LL.Items.Count - 1

            ' Restores the full file list saved in R, undoing the reduced list used for the scan.
            For H1 = 1 To XLHlaatste
                XLHs(H1) = R(H1)
            Next

            Fase = 709
            ' One progress step for the end of the scan.
            If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
            '******************************************************************************************************************************
            Fase = 72
            '18-06-2014 nieuw
            '******************************************************************************************************************************
            For H1 = 1 To 9999
                ' Adds every employee slot from 1 to 9999, slot 9998 included, into slot 0 for
                ' each of the thirteen periods, giving the declared period totals compared below.
                ' Slot 0 is added to, not reset, here.
                For H3 = 0 To 12
                    LnLbPh(0, 0, H3) += LnLbPh(0, H1, H3)
                    LnSV(0, 0, H3) += LnSV(0, H1, H3)
                    LnTabBB(0, 0, H3) += LnTabBB(0, H1, H3)
                    VakBsl(0, 0, H3) += VakBsl(0, H1, H3)
                    OpgRchtVakbsl(0, 0, H3) += OpgRchtVakbsl(0, H1, H3)
                    ExtrSal(0, 0, H3) += ExtrSal(0, H1, H3)
                    VerstrAanv(0, 0, H3) += VerstrAanv(0, H1, H3)
                    OpgRchtExtrSal(0, 0, H3) += OpgRchtExtrSal(0, H1, H3)
                    LnInGld(0, 0, H3) += LnInGld(0, H1, H3)
                    WrdLn(0, 0, H3) += WrdLn(0, H1, H3)
                    LnOwrk(0, 0, H3) += LnOwrk(0, H1, H3)
                    IngLbPh(0, 0, H3) += IngLbPh(0, H1, H3)
                    PrWAOAof(0, 0, H3) += PrWAOAof(0, H1, H3)
                    PrWgaWhk(0, 0, H3) += PrWgaWhk(0, H1, H3)
                    PrAwf(0, 0, H3) += PrAwf(0, H1, H3)
                    For H7 = 0 To 4
                        ' All five fund premium sectors are summed per period in the same way.
                        PrWgf(0, 0, H3, H7) += PrWgf(0, H1, H3, H7)
                    Next

                    PrUFO(0, 0, H3) += PrUFO(0, H1, H3)
                    BijdrZvw(0, 0, H3) += BijdrZvw(0, H1, H3)
                    WghZvw(0, 0, H3) += WghZvw(0, H1, H3)
                    LvLpReg(0, 0, H3) += LvLpReg(0, H1, H3)
                    LvLpRegToeg(0, 0, H3) += LvLpRegToeg(0, H1, H3)
                    PrGebrAut(0, 0, H3) += PrGebrAut(0, H1, H3)
                    WrknBijdrAut(0, 0, H3) += WrknBijdrAut(0, H1, H3)
                    Reisk(0, 0, H3) += Reisk(0, H1, H3)
                    VerrArbKrt(0, 0, H3) += VerrArbKrt(0, H1, H3)
                    AantVerlU(0, 0, H3) += AantVerlU(0, H1, H3)
                    CtrctLn(0, 0, H3) += CtrctLn(0, H1, H3)
                    AantCtrctUrenPWk(0, 0, H3) += AantCtrctUrenPWk(0, H1, H3)
                    BedrRntKstvPersl(0, 0, H3) += BedrRntKstvPersl(0, H1, H3)
                Next
            Next
            Fase = 76
            ' Int truncates toward negative infinity, so 1234.99 becomes 1234 and -3.5 becomes -4;
            ' the comparisons below therefore work with whole units.
            For H3 = 0 To 12
                LnLbPh(0, 0, H3) = Int(LnLbPh(0, 0, H3))
                LnSV(0, 0, H3) = Int(LnSV(0, 0, H3))
                LnTabBB(0, 0, H3) = Int(LnTabBB(0, 0, H3))
                VakBsl(0, 0, H3) = Int(VakBsl(0, 0, H3))
                OpgRchtVakbsl(0, 0, H3) = Int(OpgRchtVakbsl(0, 0, H3))
                VerstrAanv(0, 0, H3) = Int(VerstrAanv(0, 0, H3))
                ExtrSal(0, 0, H3) = Int(ExtrSal(0, 0, H3))
                OpgRchtExtrSal(0, 0, H3) = Int(OpgRchtExtrSal(0, 0, H3))
                LnInGld(0, 0, H3) = Int(LnInGld(0, 0, H3))
                WrdLn(0, 0, H3) = Int(WrdLn(0, 0, H3))
                LnOwrk(0, 0, H3) = Int(LnOwrk(0, 0, H3))
                IngLbPh(0, 0, H3) = Int(IngLbPh(0, 0, H3))
                PrWAOAof(0, 0, H3) = Int(PrWAOAof(0, 0, H3))
                PrWgaWhk(0, 0, H3) = Int(PrWgaWhk(0, 0, H3))
                PrAwf(0, 0, H3) = Int(PrAwf(0, 0, H3))
                PrUFO(0, 0, H3) = Int(PrUFO(0, 0, H3))
                BijdrZvw(0, 0, H3) = Int(BijdrZvw(0, 0, H3))
                WghZvw(0, 0, H3) = Int(WghZvw(0, 0, H3))
                LvLpReg(0, 0, H3) = Int(LvLpReg(0, 0, H3))
                LvLpRegToeg(0, 0, H3) = Int(LvLpRegToeg(0, 0, H3))
                PrGebrAut(0, 0, H3) = Int(PrGebrAut(0, 0, H3))
                WrknBijdrAut(0, 0, H3) = Int(WrknBijdrAut(0, 0, H3))
                Reisk(0, 0, H3) = Int(Reisk(0, 0, H3))
                VerrArbKrt(0, 0, H3) = Int(VerrArbKrt(0, 0, H3))
                AantVerlU(0, 0, H3) = Int(AantVerlU(0, 0, H3))
                CtrctLn(0, 0, H3) = Int(CtrctLn(0, 0, H3))
                AantCtrctUrenPWk(0, 0, H3) = Int(AantCtrctUrenPWk(0, 0, H3))
                BedrRntKstvPersl(0, 0, H3) = Int(BedrRntKstvPersl(0, 0, H3))

                ' With more than one sector in use (WgfSrTeller above 1) each sector is rounded to
                ' a whole number with halves to even, so 98.5 gives 98 and 99.5 gives 100.
                ' Otherwise it is first rounded to cents and then truncated, so 99.996 gives 100
                ' and 99.994 gives 99.
                If WgfSrTeller > 1 Then
                    PrWgf(0, 0, H3, 0) = Math.Round(PrWgf(0, 0, H3, 0), 0)
                    PrWgf(0, 0, H3, 1) = Math.Round(PrWgf(0, 0, H3, 1), 0)
                    PrWgf(0, 0, H3, 2) = Math.Round(PrWgf(0, 0, H3, 2), 0)
                    PrWgf(0, 0, H3, 3) = Math.Round(PrWgf(0, 0, H3, 3), 0)
                    PrWgf(0, 0, H3, 4) = Math.Round(PrWgf(0, 0, H3, 4), 0)
                Else
                    PrWgf(0, 0, H3, 0) = Int(Math.Round(PrWgf(0, 0, H3, 0), 2))
                    PrWgf(0, 0, H3, 1) = Int(Math.Round(PrWgf(0, 0, H3, 1), 2))
                    PrWgf(0, 0, H3, 2) = Int(Math.Round(PrWgf(0, 0, H3, 2), 2))
                    PrWgf(0, 0, H3, 3) = Int(Math.Round(PrWgf(0, 0, H3, 3), 2))
                    PrWgf(0, 0, H3, 4) = Int(Math.Round(PrWgf(0, 0, H3, 4), 2))
                End If
            Next

            '******************************************************************************************************************************
            '********************* CumulatiefLA doortellen naar eindtotalen item **********************************************************
            '******************************************************************************************************************************
            '12-06-2009: Eindtotalen toevoegingen. Deze worden nu verkeerd weer op veel plaatsen geplaatst. Voor Frm8 ter controle.
            If CumulatiefLA = True Then
                '---------------------------------------------------
                '-- DOORTELBEWERKING TOT-EINDTOTALEN
                '---------------------------------------------------
                Fase = 71
                ' Cumulative mode only: the declared history is carried into year totals and
                ' nothing is compared.
                LTe = "Historie doortellen naar totalen alle tijdvakken"
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                Fase = 72
                '18-06-2014 nieuw
                '******************************************************************************************************************************
                For H1 = 1 To 9999
                    ' Adds each employee's declared amounts over all thirteen periods into period
                    ' cell 0 of the index-1 side of the same arrays.
                    For H3 = 0 To 12
                        LnLbPh(1, H1, 0) = LnLbPh(1, H1, 0) + LnLbPh(0, H1, H3)
                        LnSV(1, H1, 0) = LnSV(1, H1, 0) + LnSV(0, H1, H3)
                        LnTabBB(1, H1, 0) = LnTabBB(1, H1, 0) + LnTabBB(0, H1, H3)
                        VerstrAanv(1, H1, 0) = VerstrAanv(1, H1, 0) + VerstrAanv(0, H1, H3)

                        VakBsl(1, H1, 0) = VakBsl(1, H1, 0) + VakBsl(0, H1, H3)
                        OpgRchtVakbsl(1, H1, 0) = OpgRchtVakbsl(1, H1, 0) + OpgRchtVakbsl(0, H1, H3)
                        ExtrSal(1, H1, 0) = ExtrSal(1, H1, 0) + ExtrSal(0, H1, H3)
                        OpgRchtExtrSal(1, H1, 0) = OpgRchtExtrSal(1, H1, 0) + OpgRchtExtrSal(0, H1, H3)

                        LnInGld(1, H1, 0) = LnInGld(1, H1, 0) + LnInGld(0, H1, H3)
                        WrdLn(1, H1, 0) = WrdLn(1, H1, 0) + WrdLn(0, H1, H3)
                        LnOwrk(1, H1, 0) = LnOwrk(1, H1, 0) + LnOwrk(0, H1, H3)
                        IngLbPh(1, H1, 0) = IngLbPh(1, H1, 0) + IngLbPh(0, H1, H3)
                        PrWAOAof(1, H1, 0) = PrWAOAof(1, H1, 0) + PrWAOAof(0, H1, H3)
                        PrWgaWhk(1, H1, 0) = PrWgaWhk(1, H1, 0) + PrWgaWhk(0, H1, H3)
                        PrAwf(1, H1, 0) = PrAwf(1, H1, 0) + PrAwf(0, H1, H3)
                        For H7 = 0 To 4
                            ' PrWgf and GrWgf add sectors zero to four of each period into sector 0
                            ' of the year cell.
                            PrWgf(1, H1, 0, 0) = PrWgf(1, H1, 0, 0) + PrWgf(0, H1, H3, H7)
                            GrWgf(1, H1, 0, 0) = GrWgf(1, H1, 0, 0) + GrWgf(0, H1, H3, H7)
                        Next

                        PrUFO(1, H1, 0) = PrUFO(1, H1, 0) + PrUFO(0, H1, H3)
                        BijdrZvw(1, H1, 0) = BijdrZvw(1, H1, 0) + BijdrZvw(0, H1, H3)
                        WghZvw(1, H1, 0) = WghZvw(1, H1, 0) + WghZvw(0, H1, H3)
                        LvLpReg(1, H1, 0) = LvLpReg(1, H1, 0) + LvLpReg(0, H1, H3)
                        PrGebrAut(1, H1, 0) = PrGebrAut(1, H1, 0) + PrGebrAut(0, H1, H3)
                        WrknBijdrAut(1, H1, 0) = WrknBijdrAut(1, H1, 0) + WrknBijdrAut(0, H1, H3)
                        Reisk(1, H1, 0) = Reisk(1, H1, 0) + Reisk(0, H1, H3)
                        VerrArbKrt(1, H1, 0) = VerrArbKrt(1, H1, 0) + VerrArbKrt(0, H1, H3)
                        AantVerlU(1, H1, 0) = AantVerlU(1, H1, 0) + AantVerlU(0, H1, H3)
                        CtrctLn(1, H1, 0) = CtrctLn(1, H1, 0) + CtrctLn(0, H1, H3)
                        AantCtrctUrenPWk(1, H1, 0) = AantCtrctUrenPWk(1, H1, 0) + AantCtrctUrenPWk(0, H1, H3)
                        BedrRntKstvPersl(1, H1, 0) = BedrRntKstvPersl(1, H1, 0) + BedrRntKstvPersl(0, H1, H3)
                    Next
                Next
                '12-06-2009: Eindtotalen toevoegingen
                Einglbph = 0
                ' The end totals start from zero here and add only employees marked in EmpsDone,
                ' that is employees met in a return that was read.
                Eprwaoaof = 0
                Eprwgawhk = 0
                Eprawf = 0
                Eprwgf = 0
                Ewghzvw = 0
                Ezvwbeiden = 0
                ELnLbPh = 0
                For H1 = 1 To 9999
                    If EmpsDone(H1) = True Then
                        Einglbph += IngLbPh(1, H1, 0)
                        Eprwaoaof += PrWAOAof(1, H1, 0)
                        Eprwgawhk += PrWgaWhk(1, H1, 0)
                        Eprawf += PrAwf(1, H1, 0)
                        Eprwgf += PrWgf(1, H1, 0, 0)
                        ' Ezvwbeiden holds BijdrZvw and WghZvw together.
                        Ezvwbeiden = Ezvwbeiden + BijdrZvw(1, H1, 0) + WghZvw(1, H1, 0)
                        ELnLbPh += LnLbPh(1, H1, 0)
                    End If
                Next
            End If
            ' Comparison mode only: rounding repair, difference checks, correction amounts,
            ' questions to the user and the final reason list.
            If CumulatiefLA = False Then
                '******************************************************************************************************************************
                '********************* Afronding PRWgf NIET VOOR CumulatiefLA!! **************************************************************************
                '******************************************************************************************************************************
                Fase = 77
                'Dezewordt aangepast in een NA voorperiode
                '05-03-2014 De totalen wel pakken!
                For H3 = 0 To 12
                    ' Per period, repairs a one-unit rounding gap between GrWgaWhk and the sum of
                    ' the truncated GrWgf sectors on the index-1 side.
                    SomGrWgf = 0
                    For H7 = 0 To 4
                        SomGrWgf += Int(GrWgf(1, 0, H3, H7))
                    Next
                    If Int(GrWgaWhk(1, 0, H3)) <> 0 Then
                        ' The gap is compared by absolute values; its sign then decides whether
                        ' the largest sector is raised or lowered by one. Example: GrWgaWhk 1001
                        ' with sectors 400.7 and 600.4 sums to 400 + 600 = 1000, a gap of +1, so
                        ' sector 1, the largest at 600.4, becomes 601.4.
                        If Math.Abs(Int(GrWgaWhk(1, 0, H3))) - Math.Abs(SomGrWgf) = 1 Then
                            Getal = GrWgf(1, 0, H3, 0)
                            SrMax = 0
                            If GrWgf(1, 0, H3, 1) > Getal Then
                                Getal = GrWgf(1, 0, H3, 1)
                                SrMax = 1
                            End If
                            If GrWgf(1, 0, H3, 2) > Getal Then
                                Getal = GrWgf(1, 0, H3, 2)
                                SrMax = 2
                            End If
                            If GrWgf(1, 0, H3, 3) > Getal Then
                                Getal = GrWgf(1, 0, H3, 3)
                                SrMax = 3
                            End If
                            If GrWgf(1, 0, H3, 4) > Getal Then
                                Getal = GrWgf(1, 0, H3, 4)
                                SrMax = 4
                            End If
                            If Int(GrWgaWhk(1, 0, H3)) - SomGrWgf = 1 Then
                                GrWgf(1, 0, H3, SrMax) = GrWgf(1, 0, H3, SrMax) + 1
                            Else
                                GrWgf(1, 0, H3, SrMax) = GrWgf(1, 0, H3, SrMax) - 1
                            End If
                        End If
                    End If
                Next
                Fase = 78

                '******************************************************************************************************************************
                '********************* Aangeven verschillen voor correctie berekenen **********************************************************
                '******************************************************************************************************************************
                Fase = 80
                ' For each earlier period the current value (index 1) is compared with the
                ' declared one (index 0), and a difference of more than one unit sets the reason.
                ' Example: 25002 against 25000 sets reason 1, 25001 does not. Each failing check
                ' overwrites the reason, so the last mismatch in the order below decides it.
                For Xnr = 0 To AangifteTijdvak - 1
                    If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                    ' Periods already at reason 4, or at reason 7 with withdrawals, are not
                    ' compared; their reason stays as it is.
                    If TeKorrigerenTV(Xnr) = 4 Then
                        LTe = "Periode " & IntegerToString(Xnr) & " wordt op uw verzoek geheel opnieuw aangegeven."
                    Else
                        If TeKorrigerenTV(Xnr) = 7 And IntrekTeller(Xnr) > 0 Then
                            LTe = "Periode " & IntegerToString(Xnr) & " Er zijn intrekkingen."
                        Else
                            Fase = 82
                            If Math.Abs(LnLbPh(1, 0, Xnr) - LnLbPh(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "TV" & Xnr.ToString & " TotLnLbPh nu " & DoubleToString(LnLbPh(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(LnLbPh(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(LnSV(1, 0, Xnr) - LnSV(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "TotLnSV nu " & DoubleToString(LnSV(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(LnSV(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If

                            If Math.Abs(OpgRchtVakbsl(1, 0, Xnr) - OpgRchtVakbsl(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "TotOpgRchtVakbsl nu " & DoubleToString(OpgRchtVakbsl(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(OpgRchtVakbsl(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(AantVerlU(1, 0, Xnr) - AantVerlU(0, 0, Xnr)) > 1 Then
                                ' A difference in hours gives reason 8, but any later amount
                                ' mismatch in this list still changes it to 1.
                                TeKorrigerenTV(Xnr) = 8
                                LTe = "AantVerlU nu " & DoubleToString(AantVerlU(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(AantVerlU(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                                LTe = "Een correctie wordt meegenomen onder reden 8 (verloonde uren gewijzigd). "
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If

                            If Math.Abs(BijdrZvw(1, 0, Xnr) - BijdrZvw(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "TotbijdrZvw nu " & DoubleToString(BijdrZvw(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(BijdrZvw(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(WghZvw(1, 0, Xnr) - WghZvw(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "TotWghZvw nu " & DoubleToString(WghZvw(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(WghZvw(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(IngLbPh(1, 0, Xnr) - IngLbPh(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "IngLbPh nu " & DoubleToString(IngLbPh(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(IngLbPh(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(PrGebrAut(1, 0, Xnr) - PrGebrAut(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "PrGebrAuto nu " & DoubleToString(PrGebrAut(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrGebrAut(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(PrWAOAof(1, 0, Xnr) - PrWAOAof(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "PrWAOAof nu " & DoubleToString(PrWAOAof(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrWAOAof(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(PrWgaWhk(1, 0, Xnr) - PrWgaWhk(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "TotPrWgaWhk nu " & DoubleToString(PrWgaWhk(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrWgaWhk(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            If Math.Abs(PrAwf(1, 0, Xnr) - PrAwf(0, 0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "PrAWF nu " & DoubleToString(PrAwf(1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PrAwf(0, 0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            'wijzigen in AangifteTijdvak = 1 en verdwijnen in tabel <oud>pr<subelement>140 en 141
                            'grafisch aangeven welke: 4100 4101 4110 4111 41168 41169 in verband met hoofdlettertjes
                            Getal = PrWgf(0, 0, Xnr, 0) + PrWgf(0, 0, Xnr, 1) + PrWgf(0, 0, Xnr, 2) + PrWgf(0, 0, Xnr, 3) + PrWgf(0, 0, Xnr, 4)
                            ' When the declared sector total falls short of the collective total,
                            ' the difference goes to the first positive sector among 0, 1 and 2.
                            ' Example: sectors 100 and 0 with a collective total of 103 make
                            ' sector 0 equal 103. Sectors three and four are never topped up, and
                            ' nothing is added when the first three are all zero or less.
                            If Getal < CollWgfTotaal(Xnr) Then
                                If PrWgf(0, 0, Xnr, 0) > 0 Then
                                    PrWgf(0, 0, Xnr, 0) += CollWgfTotaal(Xnr) - Getal
                                Else
                                    If PrWgf(0, 0, Xnr, 1) > 0 Then
                                        PrWgf(0, 0, Xnr, 1) += CollWgfTotaal(Xnr) - Getal
                                    Else
                                        If PrWgf(0, 0, Xnr, 2) > 0 Then PrWgf(0, 0, Xnr, 2) += CollWgfTotaal(Xnr) - Getal
                                    End If
                                End If
                            End If
                            '01-02-2005
                            Getal = PrWgf(1, 0, Xnr, 0) + PrWgf(1, 0, Xnr, 1) + PrWgf(1, 0, Xnr, 2) + PrWgf(1, 0, Xnr, 3) + PrWgf(1, 0, Xnr, 4)
                            getal1 = PrWgf(0, 0, Xnr, 0) + PrWgf(0, 0, Xnr, 1) + PrWgf(0, 0, Xnr, 2) + PrWgf(0, 0, Xnr, 3) + PrWgf(0, 0, Xnr, 4)
                            ' The fund premium total allows a difference of up to four units.
                            ' Example: 500 against 496 passes, 500 against 495 sets reason 1.
                            If Math.Abs(Getal - getal1) > 4 Then
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "PrWGF-" & IntegerToString(H1) & " nu " & DoubleToString(Getal) & " Aangegeven: " & DoubleToString(getal1)
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                            ' Only the first mismatch in this chain is logged: EHPublUitk, EHVUT,
                            ' EHwerk and EHGebrAuto give reason 2, AVZeev and VrlAVSO give reason
                            ' 3, and either overrides any reason set above.
                            If Math.Abs(EHPublUitk(1, Xnr) - EHPublUitk(0, Xnr)) > 1 Then
                                TeKorrigerenTV(Xnr) = 2
                                LTe = "EHPublUitk nu " & DoubleToString(EHPublUitk(1, Xnr)) & " Aangegeven: " & DoubleToString(EHPublUitk(0, Xnr))
                                If LaSerie = False Then LL.Items.Add(LTe)
                            Else
                                If Math.Abs(EHVUT(1, Xnr) - EHVUT(0, Xnr)) > 1 Then
                                    TeKorrigerenTV(Xnr) = 2
                                    LTe = "EHVut nu " & DoubleToString(EHVUT(1, Xnr)) & " Aangegeven: " & DoubleToString(EHVUT(0, Xnr))
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                Else
                                    If Math.Abs(EHwerk(1, Xnr) - EHwerk(0, Xnr)) > 1 Then
                                        TeKorrigerenTV(Xnr) = 2
                                        LTe = "EHWerk nu " & DoubleToString(EHwerk(1, Xnr)) & " Aangegeven: " & DoubleToString(EHwerk(0, Xnr))
                                        If LaSerie = False Then LL.Items.Add(LTe)
                                    Else
                                        If Math.Abs(EHGebrAuto(1, Xnr) - EHGebrAuto(0, Xnr)) > 1 Then
                                            TeKorrigerenTV(Xnr) = 2
                                            LTe = "EHGebrAuto nu " & DoubleToString(EHGebrAuto(1, Xnr)) & " Aangegeven: " & DoubleToString(EHGebrAuto(0, Xnr))
                                            If LaSerie = False Then LL.Items.Add(LTe)
                                        Else
                                            If Math.Abs(AVZeev(1, Xnr) - AVZeev(0, Xnr)) > 1 Then
                                                TeKorrigerenTV(Xnr) = 3
                                                LTe = "AVZeev nu " & DoubleToString(AVZeev(1, Xnr)) & " Aangegeven: " & DoubleToString(AVZeev(0, Xnr))
                                                If LaSerie = False Then LL.Items.Add(LTe)
                                            Else
                                                If Math.Abs(VrlAVSO(1, Xnr) - VrlAVSO(0, Xnr)) > 1 Then
                                                    TeKorrigerenTV(Xnr) = 3
                                                    LTe = "VrlAVSO nu " & DoubleToString(VrlAVSO(1, Xnr)) & " Aangegeven: " & DoubleToString(VrlAVSO(0, Xnr))
                                                    If LaSerie = False Then LL.Items.Add(LTe)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                LL.SelectedIndex = LL.Items.Count - 1

                '******************************************************************************************************************************
                '********************* TotTeBet = 0uitrekenen of correctie nodig is. **********************************************************
                '******************************************************************************************************************************
                Fase = 90

                For Xnr As Integer = 0 To AangifteTijdvak - 1
                    If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                    ' Only for flagged periods: rebuilds the declared total to pay from truncated
                    ' parts, minus AVZeev and VrlAVSO, plus the fund premium sectors as they now
                    ' stand after rounding and top-up.
                    If TeKorrigerenTV(Xnr) > 0 Then


                        ' Example: IngLbPh 1000.7, BijdrZvw 300, AVZeev 10 and one PrWgf sector of
                        ' 45, all else zero, give 1000 + 300 - 10 + 45 = 1335.
                        TotTeBet(0, Xnr) = Int(IngLbPh(0, 0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(EHVUT(0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(EHwerk(0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(EHGebrAuto(0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(EHPublUitk(0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) - Int(AVZeev(0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) - Int(VrlAVSO(0, Xnr))
                        'Prvvk1
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(PrWAOAof(0, 0, Xnr))

                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(PrWgaWhk(0, 0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(BijdrZvw(0, 0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(WghZvw(0, 0, Xnr))
                        TotTeBet(0, Xnr) = TotTeBet(0, Xnr) + Int(PrAwf(0, 0, Xnr))

                        For Y1 = 0 To 4

                            TotTeBet(0, Xnr) += PrWgf(0, 0, Xnr, Y1)
                        Next
                        Oude = "l"
                    End If
                Next

                Fase = 92
                For Xnr As Integer = 0 To AangifteTijdvak - 1
                    If TeKorrigerenTV(Xnr) > 0 Then
                        ' CorrSaldo is the current total to pay (index 1) minus the declared one
                        ' (index 0).
                        CorrSaldo(Xnr) = TotTeBet(1, Xnr) - TotTeBet(0, Xnr)
                        ' A difference of one euro is dropped unless the reason is 4; the reason
                        ' is cleared too, except reason 8, which stays. Example: current 1336,
                        ' declared 1335 and reason 1 give CorrSaldo 0 and reason 0, and the log
                        ' later notes a one-euro difference that is not corrected.
                        If (CorrSaldo(Xnr) = 1 Or CorrSaldo(Xnr) = -1) And TeKorrigerenTV(Xnr) <> 4 Then
                            CorrSaldo(Xnr) = 0
                            If TeKorrigerenTV(Xnr) <> 4 And TeKorrigerenTV(Xnr) <> 8 Then TeKorrigerenTV(Xnr) = 0
                        End If
                        ' A period with reason 4 also ignores a difference of two euros but keeps
                        ' its reason.
                        If TeKorrigerenTV(Xnr) = 4 And (CorrSaldo(Xnr) = 2 Or CorrSaldo(Xnr) = -2) Then
                            CorrSaldo(Xnr) = 0
                            If TeKorrigerenTV(Xnr) <> 4 And TeKorrigerenTV(Xnr) <> 8 Then TeKorrigerenTV(Xnr) = 0
                        End If
                        ' Reason 1 with no money difference means the period is declared again in
                        ' full, as reason 4.
                        If CorrSaldo(Xnr) = 0 And TeKorrigerenTV(Xnr) = 1 Then
                            If LaSerie = False Then
                                LTe = "Periode " & CStr(Xnr + 1) & " Verschil = 0 maar wel correctie. Tijdvak wordt initieel meegenomen."
                                LL.Items.Add(LTe)
                            End If
                            TeKorrigerenTV(Xnr) = 4
                        Else
                            ' Reason 7 with no money difference becomes 4 when the period has
                            ' withdrawals, and is cleared otherwise.
                            If CorrSaldo(Xnr) = 0 And TeKorrigerenTV(Xnr) = 7 And IntrekTeller(Xnr) > 0 Then
                                If LaSerie = False Then
                                    LTe = "Periode " & (Xnr + 1).ToString & " Verschil = 0 maar wel correctie ivm intrekkingen"
                                    LL.Items.Add(LTe)
                                End If
                                TeKorrigerenTV(Xnr) = 4
                            Else
                                If CorrSaldo(Xnr) = 0 And TeKorrigerenTV(Xnr) = 7 And IntrekTeller(Xnr) = 0 Then
                                    TeKorrigerenTV(Xnr) = 0
                                Else

                                    '02-02-2005
                                    If LaSerie = False Then
                                        ' Otherwise the difference is logged: amounts above one as
                                        ' the sum to correct, and exactly one with a note that it
                                        ' is not actually corrected.
                                        If TotTeBet(1, Xnr) - TotTeBet(0, Xnr) > 1 Then
                                            LTe = "Te corrigeren bedrag voor tijdvak " & LaTV(Xnr, 0) & " tm " & LaTV(Xnr, 1) & " = " & DoubleToString(TotTeBet(1, Xnr) - TotTeBet(0, Xnr))
                                            LL.Items.Add(LTe)
                                        Else
                                            If TotTeBet(1, Xnr) - TotTeBet(0, Xnr) = 1 Then
                                                LTe = "Verschil in tijdvak " & LaTV(Xnr, 0) & " tm " & LaTV(Xnr, 1) & " = " & DoubleToString(TotTeBet(1, Xnr) - TotTeBet(0, Xnr))
                                                LL.Items.Add(LTe)
                                                LTe = "Een verschil van 1 euro wordt niet daadwerkelijk gecorrigeerd. "
                                                LL.Items.Add(LTe)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Reason 8 is always logged as an hours correction, even when its money
                        ' difference was dropped.
                        If TeKorrigerenTV(Xnr) = 8 And LaSerie = False Then
                            LTe = "Periode " & (Xnr + 1).ToString & " Verschil in uren. Correctie wordt meegenomen."
                            LL.Items.Add(LTe)
                        End If
                    End If
                Next
                LL.SelectedIndex = LL.Items.Count - 1

                '******************************************************************************************************************************
                '********************* Totaal Aangegeven en NA verschil berekenen -> TotTeBet hierboven ***************************************
                '******************************************************************************************************************************
                Fase = 94
                'PerX ook in Histtellen geset - Eerdere aangiften doortellen

                If LaSerie = False Then
                    ' Asks the user only about reasons 1 to 3; reasons 4, 7 and 8 go through
                    ' without a question. Answering No clears the reason for that period.
                    For Xnr As Integer = 0 To AangifteTijdvak - 1
                        If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                        If TeKorrigerenTV(Xnr) > 0 And TeKorrigerenTV(Xnr) < 4 Then
                            LTe = "Van tijdvak " & LaTV(Xnr, 0) & " tm " & LaTV(Xnr, 1) & " dient een correctie te worden meegezonden."
                            LL.Items.Add(LTe)

                            Oude = LTe
                            Oude += vbCr
                            Oude += "Het advies is om een correctie mee te nemen in deze loonaangifte."
                            Oude += vbCr
                            Oude += "Als u meer over het verschil wilt weten dan stopt u deze aangifte en gaat opnieuw een aangifte samenstellen van het betreffende tijdvak."
                            Oude += vbCr
                            Oude += "Vergelijk die dan met de reeds ingediende aangifte in Historie."
                            Oude += vbCr
                            Oude += vbCr
                            Oude += "Van de correctie komt informatie op de print."
                            Oude += vbCr
                            Oude += "Wilt u de correctie meenemen in deze aangifte?"
                            MessKop = "Verschil gevonden"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If Antw = DialogResult.No Then
                                TeKorrigerenTV(Xnr) = 0
                                Oude = "Gebruiker wil tijdvak " & LaTV(Xnr, 0) & " tm " & LaTV(Xnr, 1) & " niet korrigeren."
                                LL.Items.Add(Oude)
                            End If
                        End If
                    Next
                End If

                ' Runs after the questions: every period other than AangifteTijdvak that has
                ' withdrawals is set to reason 4, also when the user declined its correction. All
                ' thirteen periods are checked, not only earlier ones.
                For Xnr As Integer = 0 To 12
                    For m = 1 To IntrekTeller(Xnr)
                        Oude = "Periode " & (Xnr + 1).ToString & " Intrekking " & IntrekP(Xnr, m) & " - NumIV: " & IntrekN(Xnr, m)
                        If LaSerie = False Then LL.Items.Add(Oude)
                        If Xnr <> AangifteTijdvak Then
                            TeKorrigerenTV(Xnr) = 4
                        End If
                    Next
                Next

                Fase = 96
                If LaSerie = False Then
                    For Xnr As Integer = 0 To 12
                        ' The final list shows every period still to correct with its reason,
                        ' leaving out reason 7.
                        If TeKorrigerenTV(Xnr) > 0 And TeKorrigerenTV(Xnr) <> 7 Then
                            LTe = "Tijdvak " & LaTV(Xnr, 0) & " tm " & LaTV(Xnr, 1) & "  te corrigeren om reden " & IntegerToString(TeKorrigerenTV(Xnr))
                            LL.Items.Add(LTe)
                        End If
                    Next
                End If

                Fase = 98
                If LaSerie = False Then
                    ' Closing line telling the user the scan is done.
                    LTe = "Klaar. Klik op Volgende."
                    LL.Items.Add(LTe)
                    LL.SelectedIndex = LL.Items.Count - 1
                End If
            End If

            '******************************************************************************************************************************
            '********************* CumulatiefLA doortellen naar eindtotalen items pag ppk *************************************************
            '******************************************************************************************************************************
            If CumulatiefLA = True Then
                '---------------------------------------------------
                '-- Cumulatieve doortelbewerking EINDTOTALEN
                '---------------------------------------------------
                For Xnr As Integer = 0 To 12
                    ' Cumulative mode: per-period sums are added into year totals over all
                    ' thirteen periods; the totals are added to, not reset, here.
                    TAinglbph += Ainglbph(Xnr)
                    TAprwaoaof += Aprwaoaof(Xnr)
                    TAprwgawhk += Aprwgawhk(Xnr)
                    TAprawf += Aprawf(Xnr)
                    TAprwgf += Aprwgf(Xnr)
                    TATotWghZvw += ATotWghZvw(Xnr)
                    TAIngBijdrZvw += AIngBijdrZvw(Xnr)

                    TATotLnLbPh += ATotLnLbPh(Xnr)
                    TATotLnSv += ATotLnSv(Xnr)
                Next
                '---------------------------------------------------
                For Xnr As Integer = 0 To 12
                    ' The EH amounts are truncated per period before adding, so the year total can
                    ' differ from truncating the year sum.
                    taEHGebrAuto += Int(EHGebrAuto(0, Xnr))
                    taEHVUT += Int(EHVUT(0, Xnr))
                    taEHwerk += Int(EHwerk(0, Xnr))
                    taEHPublUitk += Int(EHPublUitk(0, Xnr))
                Next
                '---------------------------------------------------
                For Xnr As Integer = 0 To 12
                    ' The AV amounts, the ApkAgh, ApkNw and ApkOud counts, TotTeBet, TotGen and
                    ' the correction saldo are likewise truncated per period before being added.
                    taAVArboNP += Int(AVArboNP(0, Xnr))
                    taAVZeev += Int(AVZeev(0, Xnr))
                    taVrlAVSO += Int(VrlAVSO(0, Xnr))
                    TAPkAgh += Int(ApkAgh(Xnr))
                    TAPkNw += Int(ApkNw(Xnr))

                    TAPkoud += Int(ApkOud(Xnr))
                    TATotTeBet += Int(ATotTeBet(Xnr))
                    TATotGen += Int(ATotGen(Xnr))

                    TAcorr += Int(Acorr(Xnr))
                Next
            End If
            ' Forces the bar full, whatever steps were skipped by the guards above.
            PB1.Value = PB1.Maximum

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - Sub Log2Actief"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the withdrawal entry at position IntrekTeller(PerX) of period PerX with NumIV, SofiNr
    ''' and PersNr found between the shared bounds Z1 and Z2; callers raise that count first. A tag
    ''' not found leaves that field of the entry as it was. The searches overwrite the shared Z3.
    ''' </summary>
    Private Sub IntrekRubs()
        Try
            ErBnaam = IntrekTeller(PerX).ToString
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            If Z3 > 0 Then IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
            If Z3 > 0 Then IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            Z3 = ZoekInX("<PersNr>", Z1, Z2)
            If Z3 > 0 Then IntrekP(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - SubIntrekRubs"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies an employment's amounts from the element between Z1 and Z2 to the declared side
    ''' (index 0) for employee EmpX and period PerX; callers set those four values and HistTelCorr
    ''' first. Values are assigned, so the last element read for the same employee and period wins,
    ''' and a missing tag keeps the earlier value. The fund premium is then placed in a sector slot
    ''' chosen by sector and risk-group code.
    ''' </summary>
    Sub Histtellen()
        Try
            Fase = 2
            Z3 = ZoekInX("<LnLbPh>", Z1, Z2)
            If Z3 <> 0 Then
                ' Val reads a leading number and stops at the first character it cannot read, so
                ' "1234.56" gives 1234.56 and "1234,56" gives 1234.
                LnLbPh(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 4
            Z3 = ZoekInX("<LnSV>", Z1, Z2)
            If Z3 <> 0 Then
                LnSV(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                If LaSerie = False Then LTe = "LoonSV " & DoubleToString(LnSV(0, EmpX, PerX))
            End If
            Fase = 6
            Z3 = ZoekInX("<LnTabBB>", Z1, Z2)
            If Z3 <> 0 Then
                LnTabBB(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 8
            Z3 = ZoekInX("<VakBsl>", Z1, Z2)
            If Z3 <> 0 Then
                VakBsl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 10
            'OK 30=7+23
            Z3 = ZoekInX("<OpgRchtVakBsl>", Z1, Z2)
            If Z3 <> 0 Then
                OpgRchtVakbsl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 12
            Z3 = ZoekInX("<ExtrSal>", Z1, Z2)
            If Z3 <> 0 Then
                ExtrSal(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 14
            Z3 = ZoekInX("<OpgRchtExtrSal>", Z1, Z2)
            If Z3 <> 0 Then
                OpgRchtExtrSal(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 16
            Z3 = ZoekInX("<LnInGld>", Z1, Z2)
            If Z3 <> 0 Then
                LnInGld(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 18
            Z3 = ZoekInX("<WrdLn>", Z1, Z2)
            If Z3 <> 0 Then
                WrdLn(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If

            '<OpgRchtVakBsl> 7 regels
            '<ExtrSal> 23 regels
            '<OpgRchtExtrSal> 30 regels
            '<LnInGld> 56 regels
            '<WrdLn> 57 regels
            Fase = 20
            Z3 = ZoekInX("<LnOwrk>", Z1, Z2)
            If Z3 <> 0 Then
                LnOwrk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 20
            Z3 = ZoekInX("<VerstrAanv>", Z1, Z2)     '08--03
            If Z3 <> 0 Then
                VerstrAanv(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 22
            Z3 = ZoekInX("<IngLbPh>", Z1, Z2)
            If Z3 <> 0 Then
                IngLbPh(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If

            'glob / mem
            'zvslag - verest ded
            Fase = 23
            Z3 = ZoekInX("<WrdPrGebrAut>", Z1, Z2)
            If Z3 <> 0 Then
                PrGebrAut(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 24
            Z3 = ZoekInX("<PrWAOAof>", Z1, Z2)
            If Z3 <> 0 Then
                PrWAOAof(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 26
            Z3 = ZoekInX("<PrGediffWhk>", Z1, Z2)
            If Z3 <> 0 Then
                PrWgaWhk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 28
            ' Unlike the other amounts, PrAWF is set to 0 when its tag is missing, so an earlier
            ' value never survives.
            Z3 = ZoekInX("<PrAWF>", Z1, Z2)
            If Z3 <> 0 Then
                PrAwf(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                PrAwf(0, EmpX, PerX) = 0
            End If
            Fase = 30
            Z3 = ZoekInX("<BijdrZvw>", Z1, Z2)
            If Z3 <> 0 Then
                BijdrZvw(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 32
            Z3 = ZoekInX("<WghZvw>", Z1, Z2)
            If Z3 <> 0 Then
                WghZvw(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 34
            Z3 = ZoekInX("<Reisk>", Z1, Z2)
            If Z3 <> 0 Then
                Reisk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 36
            Z3 = ZoekInX("<VerrArbKrt>", Z1, Z2)
            If Z3 <> 0 Then
                VerrArbKrt(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            '20-06-2012: Toevoegingen
            'zie InitPrint3BTM
            Fase = 40
            Z3 = ZoekInX("<AantVerlU>", Z1, Z2)
            If Z3 <> 0 Then
                AantVerlU(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 411
            Z3 = ZoekInX("<Ctrctln>", Z1, Z2)
            If Z3 <> 0 Then
                CtrctLn(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 412
            Z3 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
            If Z3 <> 0 Then
                AantCtrctUrenPWk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 413
            Z3 = ZoekInX("<BedrRntKstvPersl>", Z1, Z2)
            If Z3 <> 0 Then
                BedrRntKstvPersl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 42

            ' Sect stays "geen" when the element has no sector, which leads to the branch at the
            ' end.
            Dim Sect As String
            Dim H2 As Integer
            Dim H4 As Integer
            Dim gevonden As Boolean
            'Voor het souvereinisme aan de cumulatieve efo sturen.
            'Voor schaduwen ook.
            Sect = "geen"

            Z3 = ZoekInX("<Sect>", Z1, Z2)
            If Z3 <> 0 Then


                ' The sector number is padded to three digits. Example: "9" becomes "009".
                Sect = Mid(Ber(Z3), P1, P2 - P1)
                Do While Len(Sect) < 3
                    Sect = "0" & Sect
                Loop


                Fase = 44
                Z3 = ZoekInX("<RisGrp>", Z1, Z2)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    ' A one-character risk group is padded to two. Example: sector "9" with risk
                    ' group "1" gives the code "00901".
                    If Len(Oude) = 1 Then Oude = "0" & Oude
                    H2 = ConvertToInt32(Sect)
                    Fout = 0

                    ' Sectors outside the nine listed here always use risk group "01", so sector
                    ' "15" with risk group "3" gives "01501". Listed sectors, except 52, with a
                    ' risk group above 2 set Fout and take their code from the WG table instead.
                    If H2 <> 1 And H2 <> 3 And H2 <> 9 And H2 <> 33 And H2 <> 52 And H2 <> 54 And H2 <> 56 And H2 <> 64 And H2 <> 67 Then
                        Oude = "01"
                    ElseIf H2 = 1 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 3 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 9 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 33 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 54 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 56 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 64 And Val(Oude) > 2 Then
                        Fout = H2
                    ElseIf H2 = 67 And Val(Oude) > 2 Then
                        Fout = H2
                    End If
                    If Fout <= 0 Then
                        Sect += Oude
                    Else

                        Fase = 6063
                        H4 = 0

                        ' Scans WG in blocks of 30 starting at 50 for a block whose third entry is
                        ' "WNSWA*", whose second is "J", and whose position in Emp(94) holds "1".
                        ' That position is (H3 - 20) / 30, so H3 50 gives character 1 and H3 80
                        ' gives character 2.
                        For H3 = 50 To 920 Step 30
                            '27-09-2017 WG(I+2). I is 48 dus dit zou 50 moeten zijn.
                            If WG(H3 + 2) = "WNSWA*" Then
                                H4 = ConvertToInt32((H3 - 20) / 30)
                                If WG(H3 + 1) = "J" Then
                                    If Mid(Emp(94), H4, 1) = "1" Then
                                        H4 = InStr(WG(H3 + 28), "SRcode=")
                                        If H4 > 0 Then
                                            ' The two characters ten places after the start of
                                            ' "SRcode=" in the block's last entry are appended to
                                            ' the sector. When no block matches, Sect keeps only
                                            ' its three digits.
                                            Oude = Mid(WG(H3 + 28), H4 + 10, 2)
                                            Sect += Oude

                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    Fase = 46
                    ' The code "00000" places no premium; Oude is then set to "ramp".
                    If Sect <> "00000" Then
                        '23-04
                        gevonden = False
                        Fase = 48
                        ' A code already stored in sectRisCode uses its slot. All five sectors of
                        ' this employee and period are cleared first, so only this slot keeps the
                        ' premium; without a PrWgf tag nothing changes.
                        For H4 = 0 To 4
                            Fase = 50
                            If sectRisCode(H4) = Sect Then
                                gevonden = True
                                Fase = 52
                                Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                                If Z3 = 0 Then Exit For
                                Fase = 54
                                PrWgf(0, EmpX, PerX, 0) = 0
                                PrWgf(0, EmpX, PerX, 1) = 0
                                PrWgf(0, EmpX, PerX, 2) = 0
                                PrWgf(0, EmpX, PerX, 3) = 0
                                PrWgf(0, EmpX, PerX, 4) = 0
                                PrWgf(0, EmpX, PerX, H4) = Val(Mid(Ber(Z3), P1, P2 - P1))
                                Exit For
                            End If
                        Next
                        Fase = 710
                        If gevonden = False Then
                            H4 = 0
                            ' A new code claims the first empty slot among 1, 2 and 3, because H4
                            ' is raised before each test. Slots 0 and 4 are never claimed here,
                            ' and when all three are taken the premium is not recorded. Example:
                            ' "00901" already in slot 0 and a new "01501" with slot 1 empty stores
                            ' it in slot 1.
                            Do While H4 <= 2
                                H4 += 1
                                Fase = 72
                                If sectRisCode(H4) = "" Then
                                    Fase = 74
                                    sectRisCode(H4) = Sect
                                    Fase = 711
                                    ErBnaam = Z1.ToString
                                    Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                                    If Z3 = 0 Then Exit Do
                                    Fase = 78
                                    PrWgf(0, EmpX, PerX, 0) = 0
                                    PrWgf(0, EmpX, PerX, 1) = 0
                                    PrWgf(0, EmpX, PerX, 2) = 0
                                    PrWgf(0, EmpX, PerX, 3) = 0
                                    PrWgf(0, EmpX, PerX, 4) = 0
                                    Fase = 712
                                    ErBnaam = Ber(Z3)
                                    PrWgf(0, EmpX, PerX, H4) = Val(Mid(Ber(Z3), P1, P2 - P1))
                                    Exit Do
                                End If
                            Loop
                        End If
                    Else
                        Oude = "ramp"
                    End If
                End If
            Else
                Fase = 720
                ' Without a sector, only elements read as part of a correction clear all five
                ' sectors; elements from an initial return keep earlier values.
                If HistTelCorr = True Then
                    PrWgf(0, EmpX, PerX, 0) = 0
                    PrWgf(0, EmpX, PerX, 1) = 0
                    PrWgf(0, EmpX, PerX, 2) = 0
                    PrWgf(0, EmpX, PerX, 3) = 0
                    PrWgf(0, EmpX, PerX, 4) = 0
                End If
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - Sub HistTellen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Clears every declared amount of EmpX for period PerX and every earlier period down to 0, so
    ''' a withdrawn employment drops out of the period totals summed after the scan. Example: PerX 3
    ''' clears periods 3, 2, 1 and 0 and leaves later periods alone. Callers set EmpX and PerX
    ''' first.
    ''' </summary>
    Public Sub IntrekTellen()
        Try
            For PerXX = PerX To 0 Step -1
                LnLbPh(0, EmpX, PerXX) = 0
                LnSV(0, EmpX, PerXX) = 0
                LnTabBB(0, EmpX, PerXX) = 0
                VakBsl(0, EmpX, PerXX) = 0
                OpgRchtVakbsl(0, EmpX, PerXX) = 0
                ExtrSal(0, EmpX, PerXX) = 0
                VerstrAanv(0, EmpX, PerXX) = 0
                OpgRchtExtrSal(0, EmpX, PerXX) = 0
                LnInGld(0, EmpX, PerXX) = 0
                WrdLn(0, EmpX, PerXX) = 0
                LnOwrk(0, EmpX, PerXX) = 0
                IngLbPh(0, EmpX, PerXX) = 0
                PrGebrAut(0, EmpX, PerXX) = 0
                PrWAOAof(0, EmpX, PerXX) = 0
                PrWgaWhk(0, EmpX, PerXX) = 0
                PrAwf(0, EmpX, PerXX) = 0
                BijdrZvw(0, EmpX, PerXX) = 0
                WghZvw(0, EmpX, PerXX) = 0
                Reisk(0, EmpX, PerXX) = 0
                VerrArbKrt(0, EmpX, PerXX) = 0
                AantVerlU(0, EmpX, PerXX) = 0
                CtrctLn(0, EmpX, PerXX) = 0
                AantCtrctUrenPWk(0, EmpX, PerXX) = 0
                BedrRntKstvPersl(0, EmpX, PerXX) = 0
                For WGFSr = 0 To 4
                    PrWgf(0, EmpX, PerXX, WGFSr) = 0
                    PrWgf(0, EmpX, PerXX, WGFSr) = 0
                Next
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - Sub Intrektellen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Ends the program: SchrijfOpenModuleFix is called with False and the module name joined with
    ''' the login name before QuitApplication.
    ''' </summary>
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - CmdX_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns to Frm0WgKies. AlleVarLeeg runs before this form closes, so the JaarCorr decrement
    ''' in FormClosed is applied after it.
    ''' </summary>
    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - CmdTerug_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Starts the scan once the form has been displayed and then decides whether the user may go
    ''' on.
    ''' </summary>
    Private Sub Frm3Log2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            If Act2Gedaan = False Then
                Act2Gedaan = True
                ' Log2Actief runs to the end before anything below; its only way to block the flow
                ' is FataalFout.
                Log2Actief()
                Fase = 100
                ' After a fatal period mismatch Volgende stays disabled and the log holds the
                ' reason; Terug and Einde remain usable.
                If FataalFout Then
                    cmdOK.Enabled = False
                    MessKop = "Loonaangifte stopt"
                    MessBody = "Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    cmdOK.Enabled = True
                    ' With AllTheWay set the form continues at once as if Volgende were clicked,
                    ' which also closes it.
                    If AllTheWay = True Then
                        cmdOK_Click(sender, e)

                    End If
                End If
                cmdX.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_Shown"
            ErPres()
        End Try
    End Sub
End Class
