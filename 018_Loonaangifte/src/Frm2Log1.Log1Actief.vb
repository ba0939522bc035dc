Imports LogiSal.GeneralFunctions

Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole collection pass in one go. It first checks the employer's sector/risk code.
    ''' It then walks every employee, building that employee's code string in DivCod and totalling
    ''' each booking through Optellen. After that it zeroes small amounts, sums every employee into
    ''' index 0, rounds those totals, checks postcodes and counts employees with figures, and
    ''' finally works out TotTeBet per period. Fase is moved forward before each step, so when the
    ''' Catch block runs it still holds the last step reached.
    ''' </summary>
    Sub Log1Actief()
        ' BEREKENING
        Dim Isok As Boolean
        Dim Dbl As Double
        ' Set by the marker scans below. It starts True, turns False when a matching block has "N"
        ' in its flag column, and ends True again as soon as a matching block without "N" is
        ' found.
        Dim BlokActief As Boolean
        Dim AowJr As Boolean
        Dim AowMo As Boolean
        Dim SchrTeNorm As Boolean
        Dim PTd As Date
        Dim PTi As Long
        Dim Datum1 As String
        Dim NwSr As String
        Dim p As Integer
        Dim H As Integer
        Dim F1 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer
        Dim i As Integer
        Dim J As Integer
        Dim EmpTel As Integer
        Dim T1 As Integer
        Dim Wn As Integer
        Dim Col2 As Integer
        ' Booking number passed to LeesBoeking. It starts at 1 for each employee and rises until a
        ' booking comes back marked "LEEG".
        Dim BoeknTeller As Integer
        Dim ZtRegel As Integer
        ' Any exception jumps to the handler at the end. That skips re-enabling the buttons and
        ' the automatic continue.
        Try
            Me.Text = "Verzamelen cijfers loonaangifte " & Jaar & "  " & WgNaam
            ' ErIsEenVerz is only set True further down, when an in-service employee has a "J" in
            ' one of the insurance flags. Pft counts fatal messages for PrFouten.
            ErIsEenVerz = False
            Pft = 0
            Fase = 2
            ' Oude is reused as a scratch string throughout the method. Here it builds the
            ' instruction text with Chr(13) line breaks and is cleared once label3 has it.
            Oude = "Het maken van een loonaangifte bestaat uit verschillende stadia."
            Oude = Oude & Chr(13)
            Oude = Oude & "Eerst worden alle slips doorgelopen en geteld naar tijdvakken. Als dat klaar is klikt u op Volgende."
            Oude = Oude & Chr(13)
            Oude = Oude & "Kijk voor u VOLGENDE doet altijd eerst naar de regels met hoofdletters in het logboek."
            label3.Text = Oude
            Oude = ""
            Fase = 3
            ' LaTV holds period boundaries: column 0 is the start date and column 1 the end date.
            ' Rows 0 to 12 are the ones scanned in the loops below.
            DatAanvTv = LaTV(AangifteTijdvak, 0)
            DatEindTv = LaTV(AangifteTijdvak, 1)
            If JaarCorr Then
                LTe = "Gekozen tijdvak = Jaarcorrectie"
            Else
                LTe = "Gekozen tijdvak = " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            End If
            Fase = 4
            ' Every log line guarded by LaSerie is left out of LL when LaSerie is set. The two
            ' "uitgezet ivm Aow" lines further down are added without that guard.
            If Not LaSerie Then LL.Items.Add(LTe)
            Fase = 6
            LeesEmpDex()
            ' Cuts each EmpDex entry to its first four characters. That four-character employee
            ' number becomes EN, the index into all per-employee arrays.
            For EmpTel = 1 To EmpLaatste
                EmpDex(EmpTel) = Strings.Left(EmpDex(EmpTel), 4)
            Next EmpTel
            Fase = 7
            WerkGeverSorteer(True)
            PB1.Minimum = 0
            ' Each employee advances the bar once in each of the two employee loops, and the fixed
            ' steps add the rest. Every increment first checks Value against Maximum, because
            ' setting ProgressBar.Value above Maximum throws.
            PB1.Maximum = EmpLaatste * 2 + 18
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If
            Fase = 6002
            TellerNul()
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If
            Fase = 6010
            LeesReserveringen(WgNr)
            Fase = 6020
            ' Scans the employer blocks that start at 350, 380, … 620, each 30 entries wide. A
            ' block whose entry +2 is "WNSWA*" may carry "SRCODE=" followed by five characters in
            ' its entry +28. Five spaces are appended before Mid so a short code still gives a
            ' five-character result.
            SRcodeWG = ""
            For L1 = 350 To 620 Step 30
                If WG(L1 + 2) = "WNSWA*" Then
                    p = InStr(WG(L1 + 28), "SRCODE=")
                    If p > 0 Then
                        SRcodeWG = Mid(WG(L1 + 28) & "     ", p + 7, 5)
                        ' Only a code whose numeric value is above 100 is checked, and the first
                        ' such code ends the scan. Any other code is cleared and the scan goes on.
                        ' Example: "05402" gives sector p = 54 (left three "054") and group "02",
                        ' which passes; "05403" sets Fout = 54.
                        If Val(SRcodeWG) > 100 Then
                            ' Check het stel van het stamgegeven risicogroep met het tewerkstellingscode
                            Oude = Strings.Right(SRcodeWG, 2)
                            p = ConvertToInt32(Strings.Left(SRcodeWG, 3))
                            Fout = 0
                            ' A sector outside the listed set only has Oude set to "1" and leaves
                            ' Fout at 0, so it never raises the fatal message. Sector 9 requires
                            ' group exactly 3. Sectors 1, 3, 33, 54, 56, 64 and 67 allow a group
                            ' of at most 2.
                            If p <> 1 And p <> 3 And p <> 9 And p <> 33 And p <> 52 And p <> 54 And p <> 56 And p <> 64 And p <> 67 Then
                                Oude = "1"
                            ElseIf p = 1 And Val(Oude) > 2 Then
                                Fout = p
                            ElseIf p = 3 And Val(Oude) > 2 Then
                                Fout = p
                            ElseIf p = 9 And Val(Oude) <> 3 Then
                                Fout = p
                            ElseIf p = 33 And Val(Oude) > 2 Then
                                Fout = p
                            ElseIf p = 52 Then
                                If Val(Oude) < 7 Or Val(Oude) > 11 Then Fout = p
                            ElseIf p = 54 And Val(Oude) > 2 Then
                                Fout = p
                            ElseIf p = 56 And Val(Oude) > 2 Then
                                Fout = p
                            ElseIf p = 64 And Val(Oude) > 2 Then
                                Fout = p
                            ElseIf p = 67 And Val(Oude) > 2 Then
                                Fout = p
                            End If
                            ' A mismatch is fatal. It is logged, FataalFout is set and Pft is
                            ' counted, but only the first 20 messages are stored in PrFouten.
                            If Fout > 0 Then
                                LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " & IntegerToString(p)
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft = Pft + 1
                                If Pft <= 20 Then PrFouten(Pft) = LTe
                            End If
                            Exit For
                        Else
                            SRcodeWG = ""
                        End If
                    End If
                End If
            Next L1
            Fase = 6030
            ' First employee pass. It builds the DivCod code string and the service dates, then
            ' reads and totals every booking of that employee.
            For EmpTel = 1 To EmpLaatste
                ' Maak de juiste tabellen leeg.
                EmpT = EmpTel
                ' Clears the 150 × 6 booking buffer. This stops values from the previous employee,
                ' such as an SL(1,1) marker, from leaking into this employee's checks.
                For L2 = 1 To 150
                    For L3 = 0 To 5
                        SL(L2, L3) = ""
                    Next L3
                Next L2
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                    Refresh()
                End If
                Oude = "openslip"
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)
                ' After LeesSlipFile, lsf(1,1) = "LEEG" means the employee has no slips. Isok True
                ' here therefore means "no slips": the booking loop is skipped and "Geen slips" is
                ' logged.
                LeesSlipFile(WgNr, EmpNr)
                ErBnaam = Pad
                If lsf(1, 1) = "LEEG" Then
                    ' Geen slips.
                    Isok = True
                Else
                    Isok = False
                End If
                LeesEmpStam()
                Fase = 156
                ' Employees with an empty Emp(37) skip the uniqueness check. Otherwise the trimmed
                ' Emp(37) & Emp(9) pair is appended to SofIV and compared with every earlier
                ' entry. A repeat closes the form, writes the module marker with False and quits
                ' the application. SofIVlaatste is not reset in this method.
                If Trim(Emp(37)) = "" Then
                Else
                    SofIVlaatste = SofIVlaatste + 1
                    SofIV(SofIVlaatste) = Trim(Emp(37)) & Trim(Emp(9))
                    For H = 1 To SofIVlaatste - 1
                        If SofIV(H) = SofIV(SofIVlaatste) Then
                            Oude = "Sofi en NumIV zijn niet uniek: Wn" & EmpDex(EmpT) & " - " & SofIV(SofIVlaatste)
                            Oude = Oude & Chr(13)
                            Oude = Oude & "Dit BSN met NumIV (tab Fiscaal) komt 2 keer voor en dat mag niet."
                            Oude = Oude & Chr(13)
                            Oude = Oude & "Ga naar menu Lijsten > Lijst Werknemers en print een lijst op volgorde van BSN."
                            Oude = Oude & Chr(13)
                            Oude = Oude & "Kijk daar welke werknemer dubbel voorkomt."
                            Oude = Oude & Chr(13)
                            Oude = Oude & Chr(13)
                            Oude = Oude & "Lukt dat niet: Noteer de fout en neem contact op met de helpdesk"
                            Oude = Oude & Chr(13)
                            Oude = Oude & "Het programma wordt beeindigd."
                            MessKop = "Uniciteitsprobleem"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                            QuitApplication()
                        End If
                    Next H
                End If

                Fase = 167
                Fase = 1671
                ' The comparison date is the end of the declared period, replaced by Emp(19) when
                ' that is earlier. Example: period end 31/03 and Emp(19) 15/02 give a DateDiff of
                ' 44 days, so Datum1 becomes 15/02. The age below is taken at that date.
                Datum1 = LaTV(AangifteTijdvak, 1)
                If IsDatum(Emp(19)) Then
                    L2 = ConvertToInt32(DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(Datum1, "00/00/0000")))
                    If L2 > 0 Then Datum1 = Emp(19)
                End If
                If IsDatum(Datum1) Then
                Else
                    MessKop = "Controle vergelijkingsdatum"
                    MessBody = "De datums van de tijdvakken zijn niet goed. Fase 167/169. Module wordt gesloten."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                    ' End stops the process at once, after QuitApplication, so nothing after this
                    ' runs for a bad date.
                    QuitApplication()
                    End
                End If
                Fase = 168
                Leeftijd = LeeftijdOpDatum(Emp(10), Datum1)
                ' An age of 0 is treated as a missing birth date and ends the program.
                If Leeftijd = 0 Then
                    MessKop = "Geboortedatum niet ingevuld?"
                    MessBody = "De geboortedatum van werknemer " & EmpNr & " is " & Emp(10) & " . Het programma wordt beeindigd."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                    QuitApplication()
                    End
                End If
                Fase = 3
                If AowerBijInDienst("") Then Oude = "ja"
                AowMo = False
                AowJr = False
                Fase = 5
                Fase = 7
                ' The threshold date is the birth date plus AP(34) years and AP(35) months,
                ' compared with 31/12 of year AP(33) − 1. Example: birth 15/06/1955 with 66 years
                ' and 4 months gives 15/10/2021. Against 31/12/2022, PTi = 442 ≥ 0, so AowJr is
                ' True.
                PTd = DateAdd("yyyy", AP(34), CDate(Emp(10)))
                PTd = DateAdd("m", AP(35), PTd)
                Fase = 11
                p = ConvertToInt32(AP(33)) - 1
                PTi = DateDiff("d", PTd, CDate("31/12/" & p))
                Fase = 15
                If PTi >= 0 Then
                    AowJr = True
                    AowMo = True
                Else
                    AowJr = False
                    AowMo = False
                End If
                Fase = 24
                ' Vanaf de peildatum (31/12) - De AOW leeftijd niet is bereikt - wordt de MM Awf berekend.
                If Not AowJr Then
                    Fase = 26
                    PTd = DateAdd("yyyy", AP(3), CDate(Emp(10)))
                    PTd = DateAdd("m", AP(4), PTd)
                    Fase = 29
                    PTi = DateDiff("d", PTd, CDate(LaTV(AangifteTijdvak, 1)))
                    If PTi >= 0 Then AowJr = True
                End If
                Fase = 170
                If EN = 111 Then Fase = 1701
                ' Vaststelling risico groep.
                For F1 = 11 To 19
                    If Mid(Emp(94), F1, 1) = "1" Then
                        L1 = (F1 - 1) * 30 + 52
                        If WG(L1) = "WNSWA*" Then
                            If WG(L1 - 1) = "J" Then
                                Oude = WG(L1 + 26)
                                If Strings.Left(Oude, 6) = "SRCODE" Then
                                    SRcodeWG = Strings.Right(Oude, 5)
                                    NwSr = SRcodeWG
                                    ' Searches sectRisCode from index 0 up to WgfSrTeller for
                                    ' NwSr, and appends NwSr when it is not found. The counter is
                                    ' capped at 4, so any later new code overwrites slot 4. When
                                    ' the second code stored has different first three characters
                                    ' from the first, AllTheWay is cleared, which stops the
                                    ' automatic cmdOK_Click at the end.
                                    L1 = -1
                                    Do
                                        Fase = 303
                                        L1 = L1 + 1
                                        If L1 > WgfSrTeller Then
                                            Fase = 304
                                            WgfSrTeller = WgfSrTeller + 1
                                            Fase = 305
                                            If WgfSrTeller > 4 Then WgfSrTeller = 4
                                            Fase = 306
                                            sectRisCode(WgfSrTeller) = NwSr
                                            If Not LaSerie Then LL.Items.Add("SectorRisico " & NwSr)
                                            If WgfSrTeller = 2 Then
                                                ' Er is een nieuwe SrCode. Als nu de sector en risicogroep ongelijk zijn wordt AllTheWay uitgezet.
                                                If Strings.Left(sectRisCode(1), 3) <> Strings.Left(sectRisCode(2), 3) Then
                                                    AllTheWay = False
                                                    If Not LaSerie Then MessageBox.Show("tweede Secltor aangetroffen.")
                                                End If
                                            End If
                                            Fase = 307
                                            Exit Do
                                        End If
                                        Fase = 309
                                        If sectRisCode(L1) = NwSr Then Exit Do
                                    Loop
                                End If
                            End If
                        End If
                    End If
                Next F1
                Fase = 173
                ' Tn starts at the declared period. The booking loop later moves it to the period
                ' of each slip.
                Tn = AangifteTijdvak
                Fase = 60
                ' DivCod(1, EN, Tn) is built one character at a time. The first character is J
                ' when Emp(60) is 1. After LbTabZoeken, whatever Oude then holds is appended.
                ' After each step the string is copied into every earlier period 0 to Tn − 1, so
                ' those periods carry the same code.
                If Val(Emp(60)) = 1 Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If
                DivCod(1, EN, Tn) = Oude
                LbTabZoeken()
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                For L1 = 0 To Tn - 1
                    DivCod(1, EN, L1) = DivCod(1, EN, Tn)
                Next L1
                Fase = 641
                ' An employee counts as out of service when Emp(19) lies before the start of the
                ' declared period, or when Emp(14) lies after its end. Example: Emp(19) 31/12 of
                ' last year against a start of 01/01 gives a difference of 1 day, which is more
                ' than 0.
                DezeEmpIsUitDienst = False
                If IsDatum(Emp(19)) Then
                    If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 0), "00/00/0000")) > 0 Then DezeEmpIsUitDienst = True
                End If
                Fase = 642
                If DezeEmpIsUitDienst = False Then
                    If IsDatum(Emp(14)) Then
                        If DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 1), "00/00/0000")) < 0 Then DezeEmpIsUitDienst = True
                    End If
                End If
                Fase = 6062
                ' Finds the "WNSWAOBASIS*" block among 50, 80, … 920. L1 = (L2 − 20) / 30 turns
                ' the block start into a flag position in Emp(94), for example 350 becomes 11. A
                ' block with "N" in its flag column keeps the scan going, while any other ends it.
                ' If no block matches, L1 stays 0 and the flag stays "N".
                L1 = 0
                BlokActief = True
                For L2 = 50 To 920 Step 30
                    If WG(L2 + 2) = "WNSWAOBASIS*" Then
                        L1 = ConvertToInt32((L2 - 20) / 30)
                        If WG(L2 + 1) = "N" Then
                            BlokActief = False
                        Else
                            BlokActief = True
                            Exit For
                        End If
                    End If
                Next L2
                Oude = "N"
                If BlokActief = True Then
                    If L1 > 0 Then
                        If Mid(Emp(94), L1, 1) = "1" Then Oude = "J"
                    End If
                End If
                ' AowJr always forces this flag to "N" and logs it, as does an Emp(70) of 17. A
                ' remaining "J" for an in-service employee sets ErIsEenVerz.
                If AowJr = True Then
                    Oude = "N"
                    LL.Items.Add(EmpNr & " Ind Verz Wao uitgezet ivm Aow")
                End If
                If Oude = "J" And Val(Emp(70)) = 17 Then Oude = "N"
                If Oude = "J" And DezeEmpIsUitDienst = False Then
                    ErIsEenVerz = True
                End If
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                For L1 = 0 To Tn - 1
                    DivCod(1, EN, L1) = DivCod(1, EN, Tn)
                Next L1
                Fase = 70
                ' Same scan and rules as above, but for the "WNSWE*" block. The result becomes the
                ' next flag character.
                BlokActief = True
                L1 = 0
                For L2 = 50 To 920 Step 30
                    If WG(L2 + 2) = "WNSWE*" Then
                        L1 = ConvertToInt32((L2 - 20) / 30)
                        If WG(L2 + 1) = "N" Then
                            BlokActief = False
                        Else
                            BlokActief = True
                            Exit For
                        End If
                    End If
                Next L2
                Oude = "N"
                If BlokActief = True Then
                    If L1 > 0 Then
                        If Mid(Emp(94), L1, 1) = "1" Then Oude = "J"
                    End If
                End If
                If AowJr = True Then
                    Oude = "N"
                    LL.Items.Add(EmpNr & " Ind Verz WE (Awf) uitgezet ivm Aow")
                End If
                If Oude = "J" And Val(Emp(70)) = 17 Then Oude = "N"
                If Oude = "J" And DezeEmpIsUitDienst = False Then
                    ErIsEenVerz = True
                End If
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                For L1 = 0 To Tn - 1
                    DivCod(1, EN, L1) = DivCod(1, EN, Tn)
                Next L1
                Fase = 72
                ' The next flag comes straight from character 5 of Emp(58), with the same Emp(70)
                ' = 17 override. AowJr does not apply to it.
                Oude = "N"
                If Mid(Emp(58), 5, 1) = "1" Then Oude = "J"
                If Oude = "J" And Val(Emp(70)) = 17 Then Oude = "N"
                If Oude = "J" And DezeEmpIsUitDienst = False Then
                    ErIsEenVerz = True
                End If
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                For L1 = 0 To Tn - 1
                    DivCod(1, EN, L1) = DivCod(1, EN, Tn)
                Next L1
                Fase = 74
                ' The last active "WNSZVW*" block wins here, because there is no Exit For. Oude2
                ' starts as K when that flag is set and A otherwise. Emp(72) or Emp(78) equal to 1
                ' then turn it into H, else Emp(76) or Emp(79) equal to 1 turn it into G, in that
                ' order.
                L1 = 0
                For L2 = 50 To 920 Step 30
                    If WG(L2 + 2) = "WNSZVW*" And WG(L2 + 1) = "J" Then
                        L1 = ConvertToInt32((L2 - 20) / 30)
                    End If
                Next L2
                Oude = "N"
                Oude2 = "N"
                If L1 > 0 Then
                    If Mid(Emp(94), L1, 1) = "1" Then Oude = "J"
                End If
                If Oude = "J" Then Oude2 = "K" Else Oude2 = "A"
                If Val(Emp(72)) = 1 Then
                    Oude2 = "H"
                ElseIf Val(Emp(78)) = 1 Then
                    Oude2 = "H"
                ElseIf Val(Emp(76)) = 1 Then
                    Oude2 = "G"
                ElseIf Val(Emp(79)) = 1 Then
                    Oude2 = "G"
                End If
                Fase = 75
                ' Combines the "WNSZVWV*" flag with Oude2. With the flag set, A and H/G become M
                ' and K becomes N. Without it, Oude2 is used as is. Example: flag set and Emp(72)
                ' = 1 gives H, then M.
                L1 = 0
                For L2 = 50 To 920 Step 30
                    If WG(L2 + 2) = "WNSZVWV*" Then
                        If WG(L2 + 1) = "J" Then
                            L1 = ConvertToInt32((L2 - 20) / 30)
                        End If
                    End If
                Next L2
                Oude = "N"
                If L1 > 0 Then
                    If Mid(Emp(94), L1, 1) = "1" Then Oude = "J"
                End If
                If Oude = "J" Then
                    If Oude2 = "A" Then
                        Oude = "M"
                    Else
                        If Oude2 = "K" Then
                            Oude = "N"
                        Else
                            Oude = "M"
                        End If
                    End If
                Else
                    Oude = Oude2
                End If
                If Oude = "G" Then Getal = 1

                ' Substring(21, 1) throws when Emp(58) is shorter than 22 characters. The Catch
                ' swallows that and Oude keeps its value; a "1" at position 22 replaces it with L.
                Try
                    If Emp(58).Substring(21, 1) = "1" Then
                        Oude = "L"
                    End If
                Catch ex As Exception
                    Err.Clear()
                    ' hij heeft geen kolom keerder. ok maar mooi
                End Try

                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                ' codeLagerLoon values 1, 2 and 3 map to O, S and Z. Any other value, including 0,
                ' adds "-".
                If sociaalInformatie.codeLagerLoon = 1 Then
                    Oude = "O"
                ElseIf sociaalInformatie.codeLagerLoon = 2 Then
                    Oude = "S"
                ElseIf sociaalInformatie.codeLagerLoon = 3 Then
                    Oude = "Z"
                Else
                    Oude = "-"
                End If
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                ' Only an exact "N" in Emp(67) gives N. An empty or any other value gives J.
                If Emp(67) = "N" Then Oude = "N" Else Oude = "J"
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & "NNNN"
                If Val(Emp(69)) = 1 Then Oude = "J" Else Oude = "N"
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                ' Pads the flag part with "N" up to 17 characters, so the fields after it start at
                ' position 18 when the prefix is shorter. A longer prefix is not cut.
                Do While DivCod(1, EN, Tn).Length < 17
                    DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & "N"
                Loop
                Fase = 6911
                ' Emp(37) is left-padded with zeros to four characters, or cut to its rightmost
                ' four. Example: "7" becomes "0007" and "12345" becomes "2345".
                Oude = Emp(37)
                Do While Oude.Length < 4
                    Oude = "0" & Oude
                Loop
                If Oude.Length > 4 Then Oude = Strings.Right(Oude, 4)
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                Fase = 6912
                If AowJr = True Then
                    DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & "A"
                Else
                    DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & "N"
                End If
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Emp(80)
                ' Emp(70) is made two characters wide: "5" becomes "05" and anything longer than
                ' two becomes "00". An empty value adds nothing.
                Oude = Emp(70).Trim

                ' 27-10-2022 tweede regel toegevoegd
                If Oude.Length = 1 Then Oude = "0" & Oude
                If Oude.Length > 2 Then Oude = "00"
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & Oude
                DivCod(1, EN, Tn) = DivCod(1, EN, Tn) & AardArbeidsverhouding(Emp(40))

                Fase = 6914
                ' Copies the finished code string into every earlier period, so periods 0 to Tn −
                ' 1 hold the same string as period Tn.
                For L1 = 0 To Tn - 1
                    DivCod(1, EN, L1) = DivCod(1, EN, Tn)
                Next L1

                Fase = 6543
                ' Master-file dates are stored for the declared period first. Each booking may
                ' then set its own period's dates from the slip.
                If IsDatum(Emp(14)) Then Did(EN, Tn) = Emp(14)
                If IsDatum(Emp(19)) Then
                    Fase = 6547
                    DuitD(EN, Tn) = Emp(19)
                End If
                Fase = 6549
                ' Reads bookings 1, 2, … until SL(1,1) comes back as "LEEG". The year test
                ' compares the last four characters of SL(1,3) with Jaar, and a mismatch quits the
                ' application.
                If Isok = False Then
                    Fase = 6053
                    BoeknTeller = 0
                    BoeknEind = False
                    Do Until BoeknEind = True
                        BoeknTeller = BoeknTeller + 1
                        Fase = 6054
                        LeesBoeking(BoeknTeller)
                        If SL(1, 1) = "LEEG" Then
                            ' Het eind van de boekingen!
                            BoeknEind = True
                        Else
                            ' Controleer of de boeking van het goede jaar is!
                            Fase = 6056
                            ' Picks the first period T1 whose LaTV start ≤ slip date ≤ LaTV end.
                            ' Example: slip date 15/02 with a period of 01/02–28/02 gives Col2 =
                            ' 14 and Getal = 13, so Tn becomes that period. If no period matches,
                            ' Tn keeps its previous value.
                            For T1 = 0 To 12
                                If Strings.Right(SL(1, 3), 4) <> Jaar Then
                                    Oude = "Slips van werknemer " & IntegerToString(EN) & " zijn niet van dit boekjaar. Aangifte wordt beeindigd."
                                    MessKop = "Jaar is fout"
                                    MessBody = Oude
                                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                                    QuitApplication()
                                End If
                                Col2 = ConvertToInt32(DateDiff("d", CDatum(LaTV(T1, 0), "00/00/0000"), CDatum(SL(1, 3), "00/00/0000")))
                                Getal = DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(LaTV(T1, 1), "00/00/0000"))
                                If Col2 >= 0 And Getal >= 0 Then
                                    Tn = T1
                                    Exit For
                                End If
                            Next T1
                            Fase = 6057

                            Leeftijd = ConvertToInt32(SL(4, 3))
                            Fase = 6058
                            ' The birth dates are compared as strings, so a differently formatted
                            ' but equal date also stops the declaration.
                            If SL(18, 2) <> Emp(10) Then
                                Oude = "Geboortedatum van werknemer " & IntegerToString(EN) & " is in stambestand " & Emp(10) & " en in boeking van periode " & SL(1, 2) & " is dat " & SL(18, 2)
                                Oude = Oude & System.Environment.NewLine
                                Oude = Oude & "Pas de boeking eerst aan via Berekenen > Historie. "
                                Oude = Oude & System.Environment.NewLine
                                Oude = Oude & "Deze controle is nieuw en op verzoek van belastingdienst. "
                                Oude = Oude & System.Environment.NewLine & System.Environment.NewLine
                                Oude = Oude & "Aangifte wordt beeindigd. "
                                MessKop = "Geboortedatum is fout"
                                MessBody = Oude
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                                QuitApplication()
                            End If
                            ' Period start and end dates prefer the slip's own dates in SL(10, 1)
                            ' and SL(10, 2). The master dates are used only when the slip field is
                            ' not a date.
                            If IsDatum(SL(10, 1)) Then
                                Did(EN, Tn) = SL(10, 1)
                            Else
                                If IsDatum(Emp(14)) Then Did(EN, Tn) = Emp(14)
                            End If
                            If IsDatum(SL(10, 2)) Then
                                DuitD(EN, Tn) = SL(10, 2)
                            Else
                                If IsDatum(Emp(19)) Then DuitD(EN, Tn) = Emp(19)
                            End If
                            Fase = 6058
                            ' Tn and the period's dates are already set when Optellen runs for
                            ' this booking.
                            Optellen()
                            ZtRegel = 0
                        End If
                    Loop
                End If
                If Isok = True Then
                    LTe = EmpDex(EmpT) & " Geen slips"
                    If Not LaSerie Then LL.Items.Add(LTe)
                End If
                LL.SelectedIndex = LL.Items.Count - 1
            Next EmpTel
            Refresh()
            Fase = 210
            Eindheffingen6()
            Fase = 212
            Afdrachtverminderingen6()
            Fase = 213
            ' Zeroes per-employee amounts below 0.03 in every period, or below 0.04 for PrAwf,
            ' before they are summed. Example: a PrAwf of 0.035 becomes 0, while a PrUFO of 0.035
            ' is kept.
            For T1 = 0 To 12
                ' Kleine getallen op nul
                For Wn = 1 To 9999
                    If Math.Abs(BijdrZvw(1, Wn, T1)) < 0.03 Then BijdrZvw(1, Wn, T1) = 0
                    If Math.Abs(WghZvw(1, Wn, T1)) < 0.03 Then WghZvw(1, Wn, T1) = 0
                    If Math.Abs(PrWAOAof(1, Wn, T1)) < 0.03 Then PrWAOAof(1, Wn, T1) = 0
                    If Math.Abs(PrUFO(1, Wn, T1)) < 0.03 Then PrUFO(1, Wn, T1) = 0
                    If Math.Abs(PrWgaWhk(1, Wn, T1)) < 0.03 Then PrWgaWhk(1, Wn, T1) = 0
                    If Math.Abs(PrAwf(1, Wn, T1)) < 0.04 Then PrAwf(1, Wn, T1) = 0
                    For L1 = 0 To 4
                        If Math.Abs(PrWgf(1, Wn, T1, L1)) < 0.03 Then PrWgf(1, Wn, T1, L1) = 0
                    Next L1
                    If Math.Abs(Reisk(1, Wn, T1)) < 0.03 Then Reisk(1, Wn, T1) = 0
                Next Wn
            Next T1
            Fase = 214
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If
            ' Per werkgever worden alle cijfers van alle werknemers in 'nul' geteld.
            Fase = 216
            ' Adds employees 1 to 9999 into index 0 for all 13 periods. Index 0 is added to, not
            ' reset, here. AantVerlU is rounded half up per employee first: 7.5 gives 8, 7.49
            ' gives 7, and −2.5 gives −2.
            For T1 = 0 To 12
                For Wn = 1 To 9999
                    LnLbPh(1, 0, T1) = LnLbPh(1, 0, T1) + LnLbPh(1, Wn, T1)
                    LnSV(1, 0, T1) = LnSV(1, 0, T1) + LnSV(1, Wn, T1)
                    LnTabBB(1, 0, T1) = LnTabBB(1, 0, T1) + LnTabBB(1, Wn, T1)
                    VakBsl(1, 0, T1) = VakBsl(1, 0, T1) + VakBsl(1, Wn, T1)
                    OpgRchtVakbsl(1, 0, T1) = OpgRchtVakbsl(1, 0, T1) + OpgRchtVakbsl(1, Wn, T1)
                    ExtrSal(1, 0, T1) = ExtrSal(1, 0, T1) + ExtrSal(1, Wn, T1)
                    VerstrAanv(1, 0, T1) = VerstrAanv(1, 0, T1) + VerstrAanv(1, Wn, T1)
                    OpgRchtExtrSal(1, 0, T1) = OpgRchtExtrSal(1, 0, T1) + OpgRchtExtrSal(1, Wn, T1)
                    LnInGld(1, 0, T1) = LnInGld(1, 0, T1) + LnInGld(1, Wn, T1)
                    WrdLn(1, 0, T1) = WrdLn(1, 0, T1) + WrdLn(1, Wn, T1)
                    LnOwrk(1, 0, T1) = LnOwrk(1, 0, T1) + LnOwrk(1, Wn, T1)
                    IngLbPh(1, 0, T1) = IngLbPh(1, 0, T1) + IngLbPh(1, Wn, T1)
                    PrWAOAof(1, 0, T1) = PrWAOAof(1, 0, T1) + PrWAOAof(1, Wn, T1)
                    PrWgaWhk(1, 0, T1) = PrWgaWhk(1, 0, T1) + PrWgaWhk(1, Wn, T1)
                    GrWAOAof(1, 0, T1) = GrWAOAof(1, 0, T1) + GrWAOAof(1, Wn, T1)
                    GrPMA(1, 0, T1) = GrPMA(1, 0, T1) + GrPMA(1, Wn, T1)
                    GrWgaWhk(1, 0, T1) = GrWgaWhk(1, 0, T1) + GrWgaWhk(1, Wn, T1)
                    PrAwf(1, 0, T1) = PrAwf(1, 0, T1) + PrAwf(1, Wn, T1)
                    GrAwf(1, 0, T1) = GrAwf(1, 0, T1) + GrAwf(1, Wn, T1)
                    For L1 = 0 To 4
                        PrWgf(1, 0, T1, L1) = PrWgf(1, 0, T1, L1) + PrWgf(1, Wn, T1, L1)
                        GrWgf(1, 0, T1, L1) = GrWgf(1, 0, T1, L1) + GrWgf(1, Wn, T1, L1)
                    Next L1
                    PrUFO(1, 0, T1) = PrUFO(1, 0, T1) + PrUFO(1, Wn, T1)
                    GrUFO(1, 0, T1) = GrUFO(1, 0, T1) + GrUFO(1, Wn, T1)
                    BijdrZvw(1, 0, T1) = BijdrZvw(1, 0, T1) + BijdrZvw(1, Wn, T1)
                    GrBijdrZvw(1, 0, T1) = GrBijdrZvw(1, 0, T1) + GrBijdrZvw(1, Wn, T1)
                    WghZvw(1, 0, T1) = WghZvw(1, 0, T1) + WghZvw(1, Wn, T1)
                    LvLpReg(1, 0, T1) = LvLpReg(1, 0, T1) + LvLpReg(1, Wn, T1)
                    LvLpRegToeg(1, 0, T1) = LvLpRegToeg(1, 0, T1) + LvLpRegToeg(1, Wn, T1)
                    PrGebrAut(1, 0, T1) = PrGebrAut(1, 0, T1) + PrGebrAut(1, Wn, T1)
                    WrknBijdrAut(1, 0, T1) = WrknBijdrAut(1, 0, T1) + WrknBijdrAut(1, Wn, T1)
                    Reisk(1, 0, T1) = Reisk(1, 0, T1) + Reisk(1, Wn, T1)
                    VerrArbKrt(1, 0, T1) = VerrArbKrt(1, 0, T1) + VerrArbKrt(1, Wn, T1)
                    Getal = Int(AantVerlU(1, Wn, T1))
                    If (AantVerlU(1, Wn, T1) - Getal) >= 0.5 Then Getal = Getal + 1
                    AantVerlU(1, 0, T1) = AantVerlU(1, 0, T1) + Getal
                    CtrctLn(1, 0, T1) = CtrctLn(1, 0, T1) + CtrctLn(1, Wn, T1)
                    AantCtrctUrenPWk(1, 0, T1) = AantCtrctUrenPWk(1, 0, T1) + AantCtrctUrenPWk(1, Wn, T1)
                    BedrRntKstvPersl(1, 0, T1) = BedrRntKstvPersl(1, 0, T1) + BedrRntKstvPersl(1, Wn, T1)
                Next Wn
            Next T1
            If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
            Fase = 256
            For T1 = 0 To 12
                ' Rounds each total to cents and then floors it. Example: 1234.999 becomes 1235.00
                ' and then 1235; 1234.56 becomes 1234; −0.4 becomes −1. Math.Round here uses its
                ' default midpoint-to-even rule.
                LnLbPh(1, 0, T1) = Int(Math.Round(LnLbPh(1, 0, T1), 2))
                LnSV(1, 0, T1) = Int(Math.Round(LnSV(1, 0, T1), 2))
                LnTabBB(1, 0, T1) = Int(Math.Round(LnTabBB(1, 0, T1), 2))
                VakBsl(1, 0, T1) = Int(Math.Round(VakBsl(1, 0, T1), 2))
                OpgRchtVakbsl(1, 0, T1) = Int(Math.Round(OpgRchtVakbsl(1, 0, T1), 2))
                ExtrSal(1, 0, T1) = Int(Math.Round(ExtrSal(1, 0, T1), 2))
                VerstrAanv(1, 0, T1) = Int(Math.Round(VerstrAanv(1, 0, T1), 2))
                OpgRchtExtrSal(1, 0, T1) = Int(Math.Round(OpgRchtExtrSal(1, 0, T1), 2))
                LnInGld(1, 0, T1) = Int(Math.Round(LnInGld(1, 0, T1), 2))
                WrdLn(1, 0, T1) = Int(Math.Round(WrdLn(1, 0, T1), 2))
                LnOwrk(1, 0, T1) = Int(Math.Round(LnOwrk(1, 0, T1), 2))
                IngLbPh(1, 0, T1) = Int(Math.Round(IngLbPh(1, 0, T1), 2))
                PrWAOAof(1, 0, T1) = Int(Math.Round(PrWAOAof(1, 0, T1), 2))
                PrWgaWhk(1, 0, T1) = Int(Math.Round(PrWgaWhk(1, 0, T1), 2))
                PrAwf(1, 0, T1) = Int(Math.Round(PrAwf(1, 0, T1), 2))
                PrUFO(1, 0, T1) = Int(Math.Round(PrUFO(1, 0, T1), 2))
                BijdrZvw(1, 0, T1) = Int(Math.Round(BijdrZvw(1, 0, T1), 2))
                GrBijdrZvw(1, 0, T1) = Int(Math.Round(GrBijdrZvw(1, 0, T1), 2))
                WghZvw(1, 0, T1) = Int(Math.Round(WghZvw(1, 0, T1), 2))
                LvLpReg(1, 0, T1) = Int(Math.Round(LvLpReg(1, 0, T1), 2))
                LvLpRegToeg(1, 0, T1) = Int(Math.Round(LvLpRegToeg(1, 0, T1), 2))
                PrGebrAut(1, 0, T1) = Int(Math.Round(PrGebrAut(1, 0, T1), 2))
                WrknBijdrAut(1, 0, T1) = Int(Math.Round(WrknBijdrAut(1, 0, T1), 2))
                Reisk(1, 0, T1) = Int(Math.Round(Reisk(1, 0, T1), 2))
                VerrArbKrt(1, 0, T1) = Int(Math.Round(VerrArbKrt(1, 0, T1), 2))
                AantVerlU(1, 0, T1) = Int(Math.Round(AantVerlU(1, 0, T1), 2))
                CtrctLn(1, 0, T1) = Int(Math.Round(CtrctLn(1, 0, T1), 2))
                AantCtrctUrenPWk(1, 0, T1) = Int(Math.Round(AantCtrctUrenPWk(1, 0, T1), 2))
                BedrRntKstvPersl(1, 0, T1) = Int(Math.Round(BedrRntKstvPersl(1, 0, T1), 2))
                ' Once more than one sector/risk code was stored, the PrWgf parts are rounded to
                ' the nearest whole number. Otherwise they are floored like the other totals.
                If WgfSrTeller > 1 Then
                    PrWgf(1, 0, T1, 0) = Math.Round(PrWgf(1, 0, T1, 0), 0)
                    PrWgf(1, 0, T1, 1) = Math.Round(PrWgf(1, 0, T1, 1), 0)
                    PrWgf(1, 0, T1, 2) = Math.Round(PrWgf(1, 0, T1, 2), 0)
                    PrWgf(1, 0, T1, 3) = Math.Round(PrWgf(1, 0, T1, 3), 0)
                    PrWgf(1, 0, T1, 4) = Math.Round(PrWgf(1, 0, T1, 4), 0)
                Else
                    PrWgf(1, 0, T1, 0) = Int(Math.Round(PrWgf(1, 0, T1, 0), 2))
                    PrWgf(1, 0, T1, 1) = Int(Math.Round(PrWgf(1, 0, T1, 1), 2))
                    PrWgf(1, 0, T1, 2) = Int(Math.Round(PrWgf(1, 0, T1, 2), 2))
                    PrWgf(1, 0, T1, 3) = Int(Math.Round(PrWgf(1, 0, T1, 3), 2))
                    PrWgf(1, 0, T1, 4) = Int(Math.Round(PrWgf(1, 0, T1, 4), 2))
                End If
            Next T1
            ' For the declared period only, a GrWgaWhk total that is less than 2 below GrWAOAof is
            ' raised to equal it. Example: 1000.5 against 999 becomes 1000.5.
            If GrWAOAof(1, 0, AangifteTijdvak) > GrWgaWhk(1, 0, AangifteTijdvak) Then
                If (GrWAOAof(1, 0, AangifteTijdvak) - GrWgaWhk(1, 0, AangifteTijdvak)) < 2 Then
                    GrWgaWhk(1, 0, AangifteTijdvak) = GrWAOAof(1, 0, AangifteTijdvak)
                    If Not LaSerie Then LL.Items.Add("Aok minder dan 2 aangepast")
                End If
            End If
            ' Dbl starts as the floored sum of the five PrWgf parts. The parts are then floored
            ' when at most one is non-zero, or passed through AfrondXDec with 0 decimals
            ' otherwise. Any gap above 1 between the old sum and the new parts is added to part 1;
            ' a gap of exactly 1 is left.
            For T1 = 0 To 12

                ' Corrigeer afronding gecumuleerde som rond 0 negatief!
                Dbl = 0
                For L2 = 0 To 4
                    Dbl = Dbl + PrWgf(1, 0, T1, L2)
                Next L2
                Dbl = Int(Dbl)
                Fout = 0
                If PrWgf(1, 0, T1, 0) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T1, 1) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T1, 2) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T1, 3) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T1, 4) <> 0 Then Fout = Fout + 1
                If Fout <= 1 Then
                    For L2 = 0 To 4
                        PrWgf(1, 0, T1, L2) = Int(PrWgf(1, 0, T1, L2))
                    Next L2
                Else
                    For L2 = 0 To 4
                        PrWgf(1, 0, T1, L2) = AfrondXDec(PrWgf(1, 0, T1, L2), 0)
                    Next L2
                End If

                For L2 = 0 To 4
                    Dbl = Dbl - PrWgf(1, 0, T1, L2)
                Next L2
                If Math.Abs(Dbl) > 1 Then
                    PrWgf(1, 0, T1, 1) = PrWgf(1, 0, T1, 1) + Dbl
                    If Not LaSerie Then LL.Items.Add("Gecumuleerde afronding gecorrigeerd.")
                End If
            Next T1

            ' Gross totals below 0.05 in either direction are set to 0 in every period.
            For T1 = 0 To 12
                If Math.Abs(GrAwf(1, 0, T1)) < 0.05 Then GrAwf(1, 0, T1) = 0
                If Math.Abs(GrUFO(1, 0, T1)) < 0.05 Then GrUFO(1, 0, T1) = 0
                If Math.Abs(GrWAOAof(1, 0, T1)) < 0.05 Then GrWAOAof(1, 0, T1) = 0
                If Math.Abs(GrPMA(1, 0, T1)) < 0.05 Then GrPMA(1, 0, T1) = 0
                If Math.Abs(GrWgaWhk(1, 0, T1)) < 0.05 Then GrWgaWhk(1, 0, T1) = 0
                For L1 = 0 To 4
                    If Math.Abs(GrWgf(1, 0, T1, L1)) < 0.05 Then GrWgf(1, 0, T1, L1) = 0
                Next L1
            Next T1
            ' Van alle werknemers voor alle tijdvakken wordt nu bekeken of ze een boekhouding hebben.
            ' Wanneer er een boekhouding is wordt WerknemersMetCijfers opgevoerd.
            Fase = 260
            ' Second employee pass. It checks the dates with IsDate, fills SofiDex, counts
            ' employees with figures and checks postcodes.
            XEmpsMetCijfers = 0
            Fase = 262
            For EmpTel = 1 To EmpLaatste
                EmpT = EmpTel
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)
                Fase = 300
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                    Refresh()
                End If
                Fase = 302
                LeesEmpStam()
                Fase = 3021
                If IsDate(Emp(14)) Then
                Else
                    MessageBox.Show("Datum in dienst fout werknemer " & EmpNr & ". Loonaangifte wordt beeindigd. ", "Loonaangifte", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                    QuitApplication()
                    End
                End If
                Fase = 3022
                If IsDate(Emp(10)) Then
                Else
                    MessageBox.Show("Geboortedatum fout werknemer " & EmpNr & ". Loonaangifte wordt beeindigd. ", "Loonaangifte", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                    QuitApplication()
                    End
                End If
                Fase = 304
                ' Opbouw Sofidex()
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                Oude = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                Isok = False
                ' An employee counts as having figures when LnLbPh, LnSV or Reisk for the declared
                ' period is non-zero. Pri1 marks such an employee for the postcode check below.
                If LnLbPh(1, EN, AangifteTijdvak) <> 0 Then Isok = True
                If LnSV(1, EN, AangifteTijdvak) <> 0 Then Isok = True
                If Reisk(1, EN, AangifteTijdvak) <> 0 Then Isok = True
                Fase = 8100
                If Isok Then
                    XEmpsMetCijfers = XEmpsMetCijfers + 1
                    Pri1(EN) = True
                Else
                    SchrTeNorm = True
                    If IsDatum(Emp(19)) Then
                        If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 0), "00/00/0000")) > 0 Then SchrTeNorm = False
                    End If
                    If IsDatum(Emp(14)) Then
                        If DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 1), "00/00/0000")) < 0 Then SchrTeNorm = False
                    End If
                    If SchrTeNorm Then
                        LTe = EmpDex(EmpT) & "GEEN slips wel in dienst dus mee aangeven."
                        If Not LaSerie Then LL.Items.Add(LTe)
                        XEmpsMetCijfers = XEmpsMetCijfers + 1
                        Pri1(EN) = True
                    End If
                End If
                Fase = 68
                J = ConvertToInt32(Emp(42))
                i = 0
                If J < 7 Then i = J
                If J = 7 Then i = 17
                If J = 8 Then i = 18
                If J = 9 Then i = 19
                If J = 10 Then i = 38
                If J = 11 Then i = 40
                If J = 12 Then i = 41
                If J = 13 Then i = 42
                If i = 0 Then
                End If
                Oude = ""
                Fout = 0
                ' Only flagged employees are checked. Emp(5) loses all spaces and is padded and
                ' cut to six characters. When Emp(7) starts with "NL", positions 1–4 must be
                ' digits, positions 5–6 letters, and the first digit not "0". Example: "1234 ab"
                ' passes, "0123AB" fails and "123AB" fails.
                If Pri1(ConvertToInt32(EmpDex(EmpT))) Then
                    Oude2 = ""
                    For i = 1 To Len(Emp(5))
                        If Mid(Emp(5), i, 1) <> " " Then Oude2 = Oude2 & Mid(Emp(5), i, 1)
                    Next i
                    Oude2 = Oude2 & "       "
                    Oude2 = Strings.Left(Oude2, 6)
                    J = Len(Oude2)
                    If Strings.Left(Emp(7), 2) = "NL" Then
                        Fase = 3022
                        Fout = 0
                        For i = 1 To 4
                            ' Controleer of de eerste 4 karakters een cijfer is.
                            If Asc(Mid(Oude2, i, 1)) >= 48 And Asc(Mid(Oude2, i, 1)) <= 57 Then
                            Else
                                Fout = 1
                            End If
                        Next i
                        Fase = 3025
                        J = Len(Oude2)
                        For i = 5 To 6
                            If Asc(UCase(Mid(Oude2, i, 1))) >= 65 And Asc(UCase(Mid(Oude2, i, 1))) <= 90 Then
                            Else
                                Fout = 1
                            End If
                        Next i
                        ' Controleer of het eerste getal geen nul is.
                        If Strings.Left(Oude2, 1) = "0" Then Fout = 1
                    End If
                    Fase = 303
                    ' A bad postcode is tolerated when character 12 of Emp(58) is "1". Otherwise
                    ' L1Fataal is set and AllTheWay is cleared, so the automatic continue does not
                    ' happen.
                    If Fout = 1 Then
                        If Mid(Emp(58), 12, 1) = "1" Then
                        Else
                            LTe = "POSTCODE FOUT. BESTAND WORDT AFGEKEURD. Werknemer " & EmpDex(EmpT) & " - " & Emp(5)
                            If Not LaSerie Then LL.Items.Add(LTe)
                            L1Fataal = True
                            AllTheWay = False
                        End If
                    End If
                End If
            Next EmpTel

            Fase = 400
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If
            Fout = 0
            Fase = 402
            ' For each period up to the declared one, TotTeBet starts as the floored IngLbPh plus
            ' the four floored EH amounts. AVZeev is capped at TotTeBet and subtracted. Any
            ' VrlAVSO beyond what remains moves to the next period. Example: 500 with VrlAVSO 800
            ' leaves 0, and 300 is added to T1 + 1.
            For T1 = 0 To AangifteTijdvak
                TotTeBet(1, T1) = Int(IngLbPh(1, 0, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(EHVUT(1, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(EHwerk(1, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(EHPublUitk(1, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(EHGebrAuto(1, T1))
                If TotTeBet(1, T1) > 0 Or VrlAVSO(1, T1) < 0 Then
                    If (TotTeBet(1, T1) - Int(AVZeev(1, T1))) < 0 Then
                        If Int(AVZeev(1, T1)) > 0 Then AVZeev(1, T1) = TotTeBet(1, T1)
                    End If
                    TotTeBet(1, T1) = TotTeBet(1, T1) - Int(AVZeev(1, T1))
                    If (TotTeBet(1, T1) - Int(VrlAVSO(1, T1))) < 0 Then
                        VrlAVSO(1, T1 + 1) = VrlAVSO(1, T1 + 1) + VrlAVSO(1, T1) - TotTeBet(1, T1)
                        VrlAVSO(1, T1) = TotTeBet(1, T1)
                    End If
                    TotTeBet(1, T1) = TotTeBet(1, T1) - Int(VrlAVSO(1, T1))
                Else
                    Oude = ""
                    If AVZeev(1, T1) <> 0 Then Oude = Oude & "AVZeev "
                    If VrlAVSO(1, T1) <> 0 Then Oude = Oude & "VrlAVSO"
                    If AVZeev(1, T1) <> 0 Or VrlAVSO(1, T1) <> 0 Then
                        If Oude <> "" Then
                            If Not LaSerie Then
                                LTe = Oude & " naar 0 omdat LH + EH =< 0."
                                LL.Items.Add(LTe)
                            End If
                        End If
                    End If
                    AVZeev(1, T1) = 0
                    VrlAVSO(1, T1) = 0
                End If
                ' Premiums are added after the reductions, so the reductions never reduce
                ' premiums. A non-zero PrUFO replaces both PrAwf and PrWgf for that period and
                ' sets Fout for the message below. The PrWgf parts are added without Int.
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(PrWAOAof(1, 0, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(PrWgaWhk(1, 0, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(BijdrZvw(1, 0, T1))
                TotTeBet(1, T1) = TotTeBet(1, T1) + Int(WghZvw(1, 0, T1))
                ' Premie Awf is het gevolg van Premie Ufo.
                If Int(PrUFO(1, 0, T1)) <> 0 Then
                    ' Er is geen Premie AWF bij Premie UFO.
                    TotTeBet(1, T1) = TotTeBet(1, T1) + Int(PrUFO(1, 0, T1))
                    Fout = 1
                Else
                    TotTeBet(1, T1) = TotTeBet(1, T1) + Int(PrAwf(1, 0, T1))
                    For L1 = 0 To 4
                        TotTeBet(1, T1) = TotTeBet(1, T1) + PrWgf(1, 0, T1, L1)
                    Next L1
                End If
            Next T1
            ' The UFO message is shown and logged only outside serial runs and when JopBel is
            ' False.
            If Fout = 1 And JopBel = False Then
                LTe = "Premie UFO gevonden. Premie Awf en Wgf worden niet aangegeven. "
                If Not LaSerie Then
                    MessageBox.Show(LTe)
                    LL.Items.Add(LTe)
                    Refresh()
                End If
            End If
            Fase = 410
            ' Klaar met cums berekenen.
            PB1.Value = PB1.Maximum
            If JaarCorr Then
                LTe = "Klaar. Klik op volgende. "
            Else
                LTe = "Klaar. Klik op PRINT om een overzicht te zien. VOLGENDE om door te gaan. "
            End If
            LL.TopIndex = LL.Items.Count - 1
            If Not LaSerie Then
                LL.Items.Add(LTe)
                Refresh()
            End If
            Fase = 420
            cmdOK.Enabled = True
            cmdTusPrint.Enabled = True
            cmdX.Enabled = True
            CmdTerug.Enabled = True
            ' Unless AllTheWay was cleared by a second sector code or a postcode failure, OK is
            ' pressed in code and the next step starts at once. With JopBel set, the sender form
            ' is opened and this form closes.
            If AllTheWay Then cmdOK_Click(Me, Nothing)
            If JopBel Then
                My.Forms.Frm4Afzender.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ' Fase still holds the last step reached when the exception arose. ErModule names this
            ' routine for ErPres.
            ErModule = "LA(dn) - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try
    End Sub

End Class
