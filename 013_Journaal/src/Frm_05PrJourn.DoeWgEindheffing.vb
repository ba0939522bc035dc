#Region "Imports"
Imports System.Math
Imports System.IO
Imports LogiSalCustomControls
Imports LogiSalClasses
Imports LogiSal
#End Region
Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

#Region "Doe wg"
    ''' <summary>
    ''' Builds the journal figures and shows them. After preview setup it either reprints from the
    ''' session's arrays (history path) or clears the totals, reads every selected employee's slip
    ''' bookings in range, and adds final-levy records and subsidies. It then merges already booked
    ''' journals when Aanv is set, and finally sorts analysis rows or flags filled Aa cells before
    ''' PrintDoc1 renders the result. Any exception ends in GeneralFunctions.ErPres with this method
    ''' named as the module.
    ''' </summary>
    Public Sub DoeWg()
        Dim HuidigeDatum As Date
        Dim I, K, L As Integer
        Dim T, Q, G, E, J As Integer

        Try
            ' Preview buttons, report position and margins are set before any early exit, so even
            ' the e-mail return below leaves the preview configured.
            ReportFunctions.SetPreviewControlButtons(Prev)
            GeneralFunctions.GetReportPosition(Me)

            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)

            'In principe hoeft er van het journaal alleen uitgeprint te worden.
            'deze wijziging hoeft er niet uitgeprint te worden, omdat het een afgeleide is
            If GeneralFunctions.emailGemaakt Then
                ' emailGemaakt acts as a one-shot flag: the call that sees it clears it and
                ' returns without reading or printing, so the next call does the full run.
                GeneralFunctions.emailGemaakt = False
                Exit Sub
            End If
            ' Resets the count of analysis rows so that Eindheffing and the sort below fill Analy
            ' from row 1 again.
            AnalyLaatste = 0 ' Dit staat looks weird but it is not.........
            ' With KomtVanOude the booking choice was made earlier, so the button is hidden and Aa
            ' is not cleared; amounts already in Aa stay and are added to.
            If KomtVanOude = True Then 'Dan is dit niet de module journaliseer. Dan is voor boeken al geselecteerd.
                CmdBoek.Visible = False
            Else 'KomtVanOude=False, dus dit is module Journaliseer
                If Analyse Then
                    CmdBoek.Visible = False
                    CmdExport.Visible = False
                Else
                    CmdBoek.Visible = True
                    'Aanvulling of Opname.
                End If

                ' Zeroes indexes 1 to 100 in all three dimensions of Aa; the index-0 cells, which
                ' receive the fill flags further down, keep their old values.
                For I = 1 To 100  'VARIABLEN initialiseren.
                    For K = 1 To 100
                        For L = 1 To 100
                            Aa(I, K, L) = 0
                        Next
                    Next
                Next
            End If




            ' Page range and subsidy total start from zero on every run.
            VanPag = 0
            NaarPag = 0

            SubsT = 0

            Dim X As Integer
            ' LHplusEH is cleared for 0 to 99 because Eindheffing subtracts final-levy amounts
            ' from it per period.
            For X = 0 To 99
                LHplusEH(X) = 0
            Next X

            ' GeneralFunctions.Fase is updated before each stage as a progress marker;
            ' Eindheffing's error handler uses its value to decide whether a failure is reported.
            GeneralFunctions.Fase = 7


            If KomtVanHist = True Then 'De module "journaliseren" is verlaten, en deze print omgeving wordt nogmaals vertoont,
                'omdat de gebruiker deze opnieuw wil zien. vanwege de machniek waarbij er een "menu" is opgezet
                'waarin het programma per keuze start vanuit een lege array (Tijdens een sessie houdt LogiSal de array's
                'bij en zijn ze dus "gevuld met getallen die ingevoerd zijn tijdens de sessie.
                'BLOK1: Omdat de gebruiker al eerder in de module journaliseer zijn zaakjes heeft gedaan
                ' Stap Hist 1: is weg gemaakt

                GeneralFunctions.Oude = ""
                'Aangezien alles wat nodig is uit de historie kan worden gepakt, kun je terugspringen naar het laden/printen
                KomtVanHist = False
                ' On the history path nothing is read: the arrays still hold the session's
                ' figures. Oude is cleared and KomtVanHist reset first, so the next call takes the
                ' full path.
                PrintDoc1()
                Exit Sub
            Else
                'Als de journaliseer nog niet eerder is gedaan,
                'Dan moet eerst nog Aa, het aantal punten per week per rekening geladen resp berekend worden
                'Tevens worden alle punten die erin zijn, geteld.


                'Stap 1:
                'Omdat er nu journalen aanwezig zijn, staan de punten erin. LogiSal hoeft alleen nog maar de journalen
                'te laden en te tellen.

                ExactNr = -1

                ' Index 0 of EmpDex is skipped; every other entry is cut to its first four
                ' characters, which is then passed as the employee number to LeesSlipFile.
                GeneralFunctions.LeesEmpDex()
                For I = 1 To GeneralFunctions.EmpDex.Count - 1
                    GeneralFunctions.EmpDex(I) = Strings.Left(GeneralFunctions.EmpDex(I), 4) 'Alleen nr van emp is van belang voor verdere berekeningen
                Next I

                'Efke dit gedoe om de gewenste emp uit de emplst te halen. Dan maar in de "slimme" manier.
                If JPPop = True Or AnaPop = True Then
                    ' With JPPop or AnaPop only GekozenEmp is processed: the list is reduced to
                    ' one entry in slot 1.
                    GeneralFunctions.EmpLaatste = 1
                    GeneralFunctions.EmpDex(1) = GekozenEmp
                End If

                For I = 1 To GeneralFunctions.EmpLaatste
                    ' Tel is set to the current employee position before that employee's slip file
                    ' is read.
                    Tel = I

                    GeneralFunctions.LeesSlipFile(GeneralFunctions.WgNr, GeneralFunctions.EmpDex(I))


                    ' The code treats "LEEG" in lsf(1, 1) as an employee without slips and skips
                    ' the booking loop for that employee.
                    If GeneralFunctions.lsf(1, 1) <> "LEEG" Then
                        K = 0
                        GeneralFunctions.BoeknEind = False
                        ' Bookings are read by number from 1 upward until LeesBoeking leaves
                        ' "LEEG" in SL(1, 1); K restarts at 0 for each employee.
                        While GeneralFunctions.BoeknEind <> True
                            K = K + 1 'k = Boeking teller. Werknemer boeknummer
                            GeneralFunctions.Fase = 6054
                            GeneralFunctions.LeesBoeking(K)
                            GeneralFunctions.Fase = 6055

                            If GeneralFunctions.SL(1, 1) = "LEEG" Then 'De slip is niet gevuld met boekingen.
                                GeneralFunctions.BoeknEind = True
                            Else 'Er is geld op de slip
                                GeneralFunctions.Fase = 6056
                                ' Every booking's SL(1, 3) must end in the four digits of ditJaar;
                                ' the first booking that does not stops the whole application
                                ' through QuitApplication, and DoeWg returns.
                                If Microsoft.VisualBasic.Right(GeneralFunctions.SL(1, 3), 4) <> GeneralFunctions.ditJaar.ToString Then
                                    MessageBox.Show("Slips van werknemer " & GeneralFunctions.EmpNr & " zijn niet van dit boekjaar. " &
                                                    "Module wordt beeindigd.")
                                    GeneralFunctions.QuitApplication()
                                    Exit Sub
                                End If

                                GeneralFunctions.Fase = 241
                                ' binnen is 1 when the booking falls in the chosen range and 0
                                ' otherwise; only bookings with 1 reach Journaliseer.
                                Dim binnen As Integer = 0
                                GeneralFunctions.Fase = 243

                                ' Keuze 0 selects by period number: SL(1, 2) must lie in Pvan to
                                ' Ptm inclusive. For example, with Pvan 3 and Ptm 5 a booking of
                                ' period 4 or 5 is included and one of period 6 is not.
                                ' Convert.ToInt32 throws on a non-numeric value, which ends in the
                                ' outer catch.
                                If Keuze = 0 Then 'periode
                                    GeneralFunctions.Fase = 245
                                    If Convert.ToInt32(GeneralFunctions.SL(1, 2)) >= Pvan And Convert.ToInt32(GeneralFunctions.SL(1, 2)) <= Ptm Then
                                        binnen = 1
                                    End If
                                Else 'Dat
                                    GeneralFunctions.Fase = 247
                                    binnen = 1

                                    ' Date selection: a date that cannot be converted excludes the
                                    ' booking. DateDiff in minutes is positive when the booking
                                    ' lies before DDvan or after DDtm, and equal moments count as
                                    ' inside. For DDvan 1 March and a booking dated 28 February
                                    ' the first difference is 1440, so binnen becomes 0.
                                    If (GeneralFunctions.ConvertToDate(GeneralFunctions.SL(1, 3), HuidigeDatum, "00/00/0000", False, "")) Then
                                        GeneralFunctions.Getal = DateDiff("n", HuidigeDatum, DDvan)
                                        If GeneralFunctions.Getal > 0 Then binnen = 0
                                        GeneralFunctions.Getal = DateDiff("n", DDtm, HuidigeDatum)
                                        If GeneralFunctions.Getal > 0 Then binnen = 0
                                    Else
                                        binnen = 0
                                    End If
                                End If




                                GeneralFunctions.Fase = 249
                                If binnen = 1 Then
                                    ' Journaliseer is called once per booking in range, right
                                    ' after LeesBoeking(K) has read it.
                                    Journaliseer()


                                End If



                                GeneralFunctions.Fase = 6057
                            End If
                        End While
                    End If
                Next I

            End If
            GeneralFunctions.Getal = Aa(1, 0, 1)

            'Dan eerst maar de verwerking van de subsidies.
            GeneralFunctions.Fase = 431

            ' Final-levy records and separate subsidies are added only for a full journal, not for
            ' a JPPop run or an analysis.
            If JPPop = False And Analyse = False Then
                Eindheffing()
                SubsApart()
            End If

            GeneralFunctions.Fase = 477
            ' Zoek het journaal van de gevvraagde periode via de filenames in de directory
            ' Als de aanvulling gewenst is, vult de procedure zelfstandig de aanvullende entrys
            ' vanuit de reeds geboekte journalen, dit doet de procedure via eigenhandig opvullen
            ' van de array AA via de vastgelegde boekingen in de diverse journalen
            GeneralFunctions.Fase = 501


            If Analyse = False And JPPop = False Then ' We kunnen alleen analyseren als er geboekt is.
                ' Indexeer is called before index and JRNlaatste are read by the merge and the
                ' period check below.
                Indexeer()
                ' Dat is de stappen 3 en 4
                'Strt 3 & 4: wordt geïntergreerd in de reeks onderdelen
                'STap 3: Het zoeken naar de files
                GeneralFunctions.Oude = index(3)
                'STAP 4: Tellen van het aantal journalen
                GeneralFunctions.Oude = index(2)

                ' Aanv merge: each period 1 to 100 that has a PerList label and lies in Pvan to
                ' Ptm is matched against every journal name whose characters 7 and 8 give that
                ' period. Each match is read with LeesJournaalBoeking. The scan stops at
                ' JRNlaatste or at the first empty slot, not at the first match, so several
                ' journals of one period are all read.
                If Aanv = True Then
                    Dim Kt As Integer
                    For K = 1 To 100
                        PerPr = K
                        ' Both labels lead straight to Next K; the second path only also sets Fase
                        ' on the way.
                        If PerList(PerPr) = "" Then GoTo VolgendePeriode
                        If PerPr < Pvan Or PerPr > Ptm Then GoTo VolgendePeriodeErbij
                        Kt = 1
                        While Kt <= JRNlaatste And IsNothing(index(Kt)) = False
                            If Convert.ToInt32(Mid(index(Kt), 7, 2)) = PerPr Then
                                'Het journaal van deze periode is gevonden

                                GeneralFunctions.Fase = 1621
                                ' ErBnaam gets the same path so an error report names the journal
                                ' being read.
                                GeneralFunctions.Bnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & index(Kt)
                                GeneralFunctions.ErBnaam = GeneralFunctions.Bnaam

                                LeesJournaalBoeking(GeneralFunctions.Bnaam, 2)
                                GeneralFunctions.Fase = 1623

                            End If
                            Kt = Kt + 1
                        End While

VolgendePeriodeErbij:
                        GeneralFunctions.Fase = 1624
VolgendePeriode:
                    Next K
                End If

            End If
            ' Fout is reset here so that only the check below can set it to 1.
            GeneralFunctions.Fout = 0


            GeneralFunctions.Fase = 601
            ' Only when Aanv is off and a single period is chosen are the journal names searched
            ' for that period. Names that are Nothing or at most 9 characters long are skipped,
            ' and the first match sets Fout to 1 and ends the search.
            If Aanv = False And Pvan = Ptm Then

                'Kontroleren, of de betreffende periode geboekt is of niet.
                '-----
                'Alle IPY en FLR bestanden worden na elkaar onderzocht

                GeneralFunctions.Fase = 611
                PerPr = Ptm
                K = 0 '(IPY00-teller)
                While K < JRNlaatste
                    K = K + 1
                    GeneralFunctions.Fase = 1000 + K
                    ' ErBnaam is set per entry so an error report shows which index entry was
                    ' being checked.
                    GeneralFunctions.ErBnaam = "IPY  " & index(K)

                    If Not IsNothing(index(K)) AndAlso index(K).Length > 9 Then
                        If Convert.ToInt32(Mid(index(K), 7, 2)) = PerPr Then
                            GeneralFunctions.Fout = 1
                            Exit While
                        End If
                    End If
                End While

            End If

            GeneralFunctions.Fase = 603
            If GeneralFunctions.Fout = 1 Then
                MeldingNietGeboekt = True
            End If

            GeneralFunctions.Fase = 607
            ' Analysis mode sorts the Analy rows ascending by the numeric value of Analy(1, ·).
            ' All five text rows and the amount in AnalG(0, ·) are swapped together, so each row
            ' stays whole.
            If Analyse = True Then
                For K = 1 To AnalyLaatste - 1
                    For T = K To AnalyLaatste
                        If Val(Analy(1, T)) < Val(Analy(1, K)) Then
                            For Q = 1 To 5
                                GeneralFunctions.Oude = Analy(Q, K)

                                Analy(Q, K) = Analy(Q, T)

                                Analy(Q, T) = GeneralFunctions.Oude

                            Next Q

                            ' Q is reused as row index 0 of AnalG, the row where Eindheffing
                            ' stores the amounts.
                            Q = 0

                            GeneralFunctions.Getal = AnalG(Q, K)
                            AnalG(Q, K) = AnalG(Q, T)
                            AnalG(Q, T) = GeneralFunctions.Getal

                        End If
                    Next T
                Next K

                GeneralFunctions.Fase = 546

                ' After sorting, rows of one account are adjacent: AnalG(1, ·) gets the account's
                ' total on its last row and 0 on the others. For example, accounts 4000, 4000 and
                ' 4100 with amounts 10, 20 and 5 give AnalG(1, ·) values 0, 30 and 5.
                Dim Getotaliseerd As Double = 0.00

                For K = 1 To AnalyLaatste
                    ' A group ends where the next row's account text differs from the current one,
                    ' so the running total is written there and restarted.
                    If Analy(1, K + 1) <> Analy(1, K) Then
                        Getotaliseerd = Getotaliseerd + AnalG(0, K)
                        AnalG(1, K) = Getotaliseerd ' Hier staan nu de getotaliseerde kosten voor de diverse rekeningen
                        Getotaliseerd = 0
                    Else
                        Getotaliseerd = Getotaliseerd + AnalG(0, K)
                        AnalG(1, K) = 0.0 ' Hier staat nu de al gebruikte kosten voor de actuele rekening
                    End If
                Next K

            Else
                ' Outside analysis every nonzero Aa cell in 1 to 100 sets three flags in the zero
                ' slots of the other dimensions. These are Aa(0, E, 0) for its second index, Aa(0,
                ' E, J) for its second and third index pair, and Aa(G, 0, 0) for its first index.
                For G = 1 To 100
                    For E = 1 To 100
                        For J = 1 To 100
                            If Aa(G, E, J) <> 0 Then

                                'rekeningsoort

                                Aa(0, E, 0) = 1

                                'kostensoort

                                Aa(0, E, J) = 1

                                'periode

                                Aa(G, 0, 0) = 1

                            End If
                        Next
                    Next
                Next

                'Tot hier het begin naar seikwentie:

                GeneralFunctions.Getal = Aa(1, 0, 1)
                GeneralFunctions.Getal = Aa(0, 1, 0)
                GeneralFunctions.Fase = 577

            End If


            '-----

            GeneralFunctions.Fase = 380
            ' PrintDoc1 renders the collected figures; on this path it is reached only after
            ' reading, merging and sorting are finished.
            PrintDoc1()

            GeneralFunctions.Fase = 499
            ' A VBLdoen run also exports the journal to a PDF named after VBLperiode under the
            ' path in WG(36). ErBnaam is set to that name first so a failing export is reported
            ' with it. After both forms are closed, End stops the whole application.
            If VBLdoen = True Then 'Dit is de actie die gestart is vanuit module "verbetering"
                ''Normaal werkt er onder de knop "Opgeven" een klik-ventje. Verbetering doet het normaal automatisch.
                ''Echter, omdat verbetering ook boekt bij de werkgever, is het aan verbetering gelaten om te bepalen
                ''of hij aan alle reqs voldoet.
                ''In ieder geval moet de file naar PDF geprint worden, zodat de gebruiker per email kan bepalen of
                ''alles ok is.

                GeneralFunctions.Fase = 599

                GeneralFunctions.ErBnaam = GeneralFunctions.WG(36) & "\JournaalPeriode" & VBLperiode & ".PDF"
                CP.Export(GeneralFunctions.WG(36) & "\JournaalPeriode" & VBLperiode & ".PDF") 'naar PDF printen

                Frm_05WgKies.Close()
                Me.Close()
                End

            End If

        Catch ex As Exception
            ' Any exception in DoeWg ends here, so whatever stage failed, the remaining stages,
            ' including printing, are not run.
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - sub DoeWg"
            GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Reads the employer's final-levy file, WgNr &amp; "EINDH.DAT" in its folder under Pad, as
    ''' comma-separated records, and adds each record in the chosen period or date range. In
    ''' analysis mode each record becomes four Analy rows; otherwise it becomes a debit and an equal
    ''' credit in Aa. In both modes the amount is subtracted from LHplusEH for its period. A file
    ''' that cannot be opened is passed over without a message.
    ''' </summary>
    Public Sub Eindheffing()
        Dim HuidigeDatum As Date
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' EindhStr is filled from index 1, so a record can supply at most 15 fields; Veld is
            ' replaced by each ReadFields call.
            Dim EindhStr(15), Veld(12) As String
            Dim ValtBinnen, i, StrLaatste As Integer


            GeneralFunctions.Fase = 310
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & GeneralFunctions.WgNr & "EINDH.DAT"

            Try
                GeneralFunctions.Fase = 0
                GeneralFunctions.Fase = 5
                ' The Using block closes the reader also when an exception leaves the loop.
                Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(GeneralFunctions.ErBnaam)
                    With MyReader
                        GeneralFunctions.Fase = 6
                        .TextFieldType = FileIO.FieldType.Delimited
                        .Delimiters = New String() {","}
                        'Dat staat aangegeven hoe de velden in de file gescheiden zijn
                        GeneralFunctions.Fase = 12
                        While Not .EndOfData
                            ' De while-loop wordt uitgevoerd totdat het einde van de file is bereikt
                            Veld = .ReadFields()
                            For i = 0 To Veld.Length - 1
                                ' StrLaatste counts up before each store, so the first field lands
                                ' in EindhStr(1); it is reset to 0 at the end of each record.
                                StrLaatste = StrLaatste + 1

                                GeneralFunctions.Fase = 14
                                GeneralFunctions.Oude = Veld(i)
                                EindhStr(StrLaatste) = AanhalingstekensWeg(GeneralFunctions.Oude)


                            Next
                            ''Kijken of de record binnen de gewenste periode of datum valt. 
                            ValtBinnen = 0
                            ' Same range rules as the slip bookings in DoeWg: field 1 is the
                            ' period number and field 2 the date. A record outside Pvan to Ptm,
                            ' before DDvan, after DDtm or with an unreadable date is skipped.
                            If Keuze = 0 Then 'periode-keuze
                                If Convert.ToInt32(EindhStr(1)) >= Pvan And Convert.ToInt32(EindhStr(1)) <= Ptm Then
                                    ValtBinnen = 1
                                End If
                            Else 'datum-keuze
                                ValtBinnen = 1 'Omdat de boeking-datum binnen de gewenste periode valt,
                                If (GeneralFunctions.ConvertToDate(EindhStr(2), HuidigeDatum, "00/00/0000", False, "")) Then
                                    GeneralFunctions.Getal = DateDiff("n", HuidigeDatum, DDvan)
                                    If GeneralFunctions.Getal > 0 Then ValtBinnen = 0
                                    GeneralFunctions.Getal = DateDiff("n", DDtm, HuidigeDatum)
                                    If GeneralFunctions.Getal > 0 Then ValtBinnen = 0
                                Else
                                    ValtBinnen = 0
                                End If


                            End If

                            ''ValtBinnen geeft resp 1=wel in de periode of 0=niet in de gewenste periode.
                            ''Op het moment dat een relevante record (dat is een record die invloed heeft op het geheel)
                            ''wordt gevonden in de loop, moeten deze worden getelt in de defined area's (incl. wijzigingen)
                            GeneralFunctions.Fase = 317
                            If ValtBinnen = 1 Then
                                ' In period mode the record's own period indexes the totals, and
                                ' field 2 becomes that period's PerList label. In date mode all
                                ' records go to period TVperiode, labelled with DDtm as a short
                                ' date. Any other Keuze leaves Per as it was.
                                If Keuze = 0 Then 'periode
                                    Per = Val(EindhStr(1))
                                    PerList(Per) = EindhStr(2)
                                ElseIf Keuze = 1 Then
                                    Per = TVperiode
                                    PerList(Per) = DDtm.ToShortDateString
                                End If


                                GeneralFunctions.Oude = EindhStr(12)
                                GeneralFunctions.Fase = 319

                                If Analyse = True Then 'We moeten nu alle alle relevante informatie invullen in ANALY
                                    'Alle andere, al eerder geprinte info, kon worden aangevuld vanuit AA.
                                    'Nee, niet "goto AlVolledig", omdat dit nog maar de eerste regel is voor deze rec.

                                    GeneralFunctions.Fase = 321
                                    ' Each record yields four rows: the amount on Grt2(11), the
                                    ' negated amount on Grt2(12), and then the same pair again,
                                    ' all with cost type "99". The name column takes field 3 when
                                    ' its numeric value is above zero, otherwise field 4; the text
                                    ' column is field 4 padded or cut to 10 characters.
                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(Grt2(11)) 'Rekeningnummer
                                    Analy(2, AnalyLaatste) = Strings.Left(EindhStr(4) & "          ", 10) 'Grootboektekst
                                    Analy(3, AnalyLaatste) = EindhStr(1) 'Periode
                                    Analy(4, AnalyLaatste) = "99" 'kostensoort
                                    If Val(EindhStr(3)) > 0 Then
                                        GeneralFunctions.Oude = EindhStr(3)
                                    Else
                                        GeneralFunctions.Oude = EindhStr(4)
                                    End If

                                    Analy(5, AnalyLaatste) = GeneralFunctions.Oude 'naam in geval van dit rekeningnummer
                                    AnalG(0, AnalyLaatste) = Val(EindhStr(13))

                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(Grt2(12)) 'Rekeningnummer
                                    Analy(2, AnalyLaatste) = Strings.Left(EindhStr(4) & "          ", 10) 'Grootboektekst
                                    Analy(3, AnalyLaatste) = EindhStr(1) 'Periode
                                    Analy(4, AnalyLaatste) = "99" 'kostensoort
                                    If Val(EindhStr(3)) > 0 Then
                                        GeneralFunctions.Oude = EindhStr(3)
                                    Else
                                        GeneralFunctions.Oude = EindhStr(4)
                                    End If

                                    Analy(5, AnalyLaatste) = GeneralFunctions.Oude 'naam in geval van dit rekeningnummer
                                    AnalG(0, AnalyLaatste) = Val(EindhStr(13)) * -1 'In dit geval is het een kredietboeking

                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(Grt2(11)) 'Rekeningnummer
                                    Analy(2, AnalyLaatste) = Strings.Left(EindhStr(4) & "          ", 10) 'Grootboektekst
                                    Analy(3, AnalyLaatste) = EindhStr(1) 'Periode
                                    Analy(4, AnalyLaatste) = "99" 'kostensoort
                                    If Val(EindhStr(3)) > 0 Then
                                        GeneralFunctions.Oude = EindhStr(3)
                                    Else
                                        GeneralFunctions.Oude = EindhStr(4)
                                    End If

                                    Analy(5, AnalyLaatste) = GeneralFunctions.Oude 'naam in geval van dit rekeningnummer
                                    AnalG(0, AnalyLaatste) = Val(EindhStr(13))

                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(Grt2(12)) 'Rekeningnummer
                                    Analy(2, AnalyLaatste) = Strings.Left(EindhStr(4) & "          ", 10) 'Grootboektekst
                                    Analy(3, AnalyLaatste) = EindhStr(1) 'Periode
                                    Analy(4, AnalyLaatste) = "99" 'kostensoort
                                    If Val(EindhStr(3)) > 0 Then
                                        GeneralFunctions.Oude = EindhStr(3)
                                    Else
                                        GeneralFunctions.Oude = EindhStr(4)
                                    End If

                                    Analy(5, AnalyLaatste) = GeneralFunctions.Oude 'naam in geval van dit rekeningnummer

                                    AnalG(0, AnalyLaatste) = Val(EindhStr(13)) * -1 'In dit geval een kredietboeking

                                Else
                                    GeneralFunctions.Fase = 377
                                    ' The two postings cancel out: an amount of 250 adds 250 to
                                    ' Aa(99, Grt2(11), Per) and -250 to Aa(99, Grt2(12), Per).
                                    Aa(99, Grt2(11), Per) = Aa(99, Grt2(11), Per) + Val(EindhStr(13)) 'Dit is "Te betalen" EH
                                    Aa(99, Grt2(12), Per) = Aa(99, Grt2(12), Per) + (Val(EindhStr(13)) * -1) 'Dit is tegenboeking
                                End If

                                GeneralFunctions.Fase = 381
                                ' In both modes the amount is subtracted from the record's period,
                                ' so an amount of 250 lowers LHplusEH(Per) by 250.
                                LHplusEH(Per) = LHplusEH(Per) - Val(EindhStr(13))


                            End If
                            StrLaatste = 0
                            'Naar de volgende record. Na de End while wordt teruggesprongen naar Leesrecord

                        End While
                    End With
                End Using

            Catch ex As Exception
                GeneralFunctions.ErModule = "Journaal - FrmPrJourn - Sub Eindheffing"

                ' Fase is still 5 only when creating the TextFieldParser failed, for instance
                ' because the file does not exist; that case is cleared without a message. Any
                ' later failure is reported through ErPres.
                If GeneralFunctions.Fase = 5 Then
                    Err.Clear()
                Else
                    GeneralFunctions.ErPres()
                End If

            End Try

            GeneralFunctions.Fase = 319


        Catch ex As Exception
            ' Catches failures outside the file block, which are always reported.
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - sub Eindheffing"
            GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
