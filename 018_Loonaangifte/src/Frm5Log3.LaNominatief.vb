Imports LogiSal

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the sector/risk-group block and the employee-data block of one income relationship as
    ''' tab-indented XML lines to myStreamWriter, for employee EN and period index GTV, and then
    ''' closes the surrounding income-relationship element. Dates are reordered from dd/mm/yyyy to
    ''' yyyy-mm-dd. Sector and risk group come from the premium slots or from fallback codes. Checks
    ''' along the way may add to LL, set FataalFout or VermoedFout, and count in Pft.
    ''' GeneralFunctions.Fase is advanced before each step. X, Oude and GeneralFunctions.Getal are
    ''' shared scratch values, so each one is used before the next step overwrites it.
    ''' </summary>
    Public Sub LaNominatief(GTV As Integer)
        Try
            ' Sums the five PrWgf premium slots for this employee and period. Together with the
            ' DivCod test below, this sum decides whether the sector block is written at all.
            GeneralFunctions.Getal = PrWgf(1, EN, GTV, 0) + PrWgf(1, EN, GTV, 1) + PrWgf(1, EN, GTV, 2) _
                                     + PrWgf(1, EN, GTV, 3) + PrWgf(1, EN, GTV, 4)
            ' The SectorRisicogroep element is left out only when characters 5 to 7 of DivCod are
            ' all "N" and no PrWgf premium exists. The Werknemersgegevens block after End If is
            ' written in either case.
            If Mid$(DivCod(1, EN, GTV), 5, 3) = "NNN" And GeneralFunctions.Getal = 0 Then
            Else
                GeneralFunctions.Fase = 4
                ' Indentation is built from tab characters: five tabs for block elements and six
                ' for their child elements.
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X += "<SectorRisicogroep>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                GeneralFunctions.Fase = 6
                Dim DatInGr As Boolean = True
                ' DateDiff("d", a, b) gives b minus a in days. A positive value here means the
                ' entry date Did lies before the period start LaTV(GTV, 0).
                GeneralFunctions.Getal = DateDiff("d", CDatum(Did(EN, GTV), "00/00/0000"), CDatum(LaTV(GTV, 0), "00/00/0000"))
                If GeneralFunctions.Getal > 0 Then
                    DatInGr = False
                End If
                If DatInGr Then
                    ' A negative value means the entry date lies after the period end LaTV(GTV,
                    ' 1). DatInGr stays True only for a date inside both bounds, with both ends
                    ' included.
                    GeneralFunctions.Getal = DateDiff("d", CDatum(Did(EN, GTV), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000"))
                    If GeneralFunctions.Getal < 0 Then
                        DatInGr = False
                    End If
                End If
                Dim GtvStart As String
                If DatInGr Then
                    ' An entry date inside the period becomes the start date. The string is read
                    ' as dd/mm/yyyy and reordered, so "15/03/2016" becomes "2016-03-15". GtvStart
                    ' keeps the original form for the end-date comparison below.
                    Oude = Strings.Right(Did(EN, GTV), 4) & "-" & Mid$(Did(EN, GTV), 4, 2) &
                           "-" & Strings.Left(Did(EN, GTV), 2)
                    GtvStart = Did(EN, GTV)
                Else
                    ' Otherwise the period start is reported, reordered in the same way.
                    Oude = Strings.Right(LaTV(GTV, 0), 4) & "-" & Mid$(LaTV(GTV, 0), 4, 2) &
                           "-" & Strings.Left(LaTV(GTV, 0), 2)
                    GtvStart = LaTV(GTV, 0)
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<DatAanv>" & Oude & "</DatAanv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                GeneralFunctions.Fase = 8
                ' The exit date DuitD is used as the end only when it is a valid date, lies
                ' strictly before the period end, and falls on or after GtvStart. In every other
                ' case the period end is used. For a period 01/01/2016 to 31/01/2016, an exit on
                ' 20/01/2016 gives 2016-01-20, while an exit on 05/02/2016 gives 2016-01-31.
                If IsDatum(DuitD(EN, GTV)) Then
                    GeneralFunctions.Getal = DateDiff("d", CDatum(DuitD(EN, GTV), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000"))
                    Dim S As Double = DateDiff("d", CDatum(DuitD(EN, GTV), "00/00/0000"), CDatum(LaTV(GTV, 0), "00/00/0000"))
                    If DateDiff("d", CDatum(DuitD(EN, GTV), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000")) > 0 And
                       DateDiff("d", CDatum(DuitD(EN, GTV), "00/00/0000"), CDatum(GtvStart, "00/00/0000")) <= 0 Then
                        Oude = Strings.Right(DuitD(EN, GTV), 4) & "-" & Mid$(DuitD(EN, GTV), 4, 2) &
                               "-" & Strings.Left(DuitD(EN, GTV), 2)
                    Else
                        Oude = Strings.Right(LaTV(GTV, 1), 4) & "-" & Mid$(LaTV(GTV, 1), 4, 2) &
                               "-" & Strings.Left(LaTV(GTV, 1), 2)
                    End If
                Else
                    Oude = Strings.Right(LaTV(GTV, 1), 4) & "-" & Mid$(LaTV(GTV, 1), 4, 2) &
                           "-" & Strings.Left(LaTV(GTV, 1), 2)
                End If
                GeneralFunctions.Fase = 10
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<DatEind>" & Oude & "</DatEind>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                'Sector opbouwen
                Dim GtvI As Integer
                ' For an insured employee, the fund index GtvI is the highest slot from 0 to 4
                ' that holds a nonzero PrWgf premium. Premiums in slots 1 and 3 give 3. A value of
                ' -1 means no slot has a premium.
                If EmpIsVerz Then
                    GeneralFunctions.Fase = 12
                    GtvI = -1
                    Dim GtvV As Integer
                    For GtvV = 0 To 4
                        If PrWgf(1, EN, GTV, GtvV) <> 0 Then
                            GtvI = GtvV
                        End If
                    Next
                    If GtvI = -1 Then
                        Dim I As Integer
                        For I = 11 To 19
                            If Mid$(Emp(94), I, 1) = "1" Then
                                GtvV = (I - 1) * 30 + 52
                                If WG(GtvV) = "WNSWA*" AndAlso WG(GtvV - 1) = "J" Then
                                    Oude = WG(GtvV + 26)
                                    If Strings.Left(Oude, 6) = "SRCODE" Then
                                        ' The last five characters of the WG code are matched
                                        ' against sectRisCode slots 1 to 3, and an unmatched code
                                        ' still takes slot 1. Oude2 keeps the full WG value, and
                                        ' Exit For stops at the first match, so later flagged
                                        ' positions are ignored.
                                        If sectRisCode(1) = Strings.Right(Oude, 5) Then
                                            GtvI = 1
                                        ElseIf sectRisCode(2) = Strings.Right(Oude, 5) Then
                                            GtvI = 2
                                        ElseIf sectRisCode(3) = Strings.Right(Oude, 5) Then
                                            GtvI = 3
                                        Else
                                            GtvI = 1
                                        End If
                                        Oude2 = Oude
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' The sector is the first three characters of the chosen sectRisCode, read
                    ' with Val, so leading zeros are dropped before formatting. Without an index,
                    ' the first three characters of ReserveSRcode are used.
                    If GtvI > -1 Then
                        Oude = DoubleToString(Val(Strings.Left(sectRisCode(GtvI), 3)))
                    Else
                        Oude = Strings.Left(ReserveSRcode, 3)
                    End If
                    ' A zero sector falls back to ReserveSRcode, and if that is zero too the
                    ' return is marked fatal. Pft counts every message, but PrFouten keeps only
                    ' the first 20, each prefixed with the employee's EmpDex entry.
                    If Val(Oude) = 0 Then Oude = Strings.Left(ReserveSRcode, 3)
                    If Val(Oude) = 0 Then
                        LTe = "FATAAL: SECTORCODE=000"
                        If LaSerie = False Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                Else
                    ' For a non-insured employee the employer code SRcodeWG is used, padded with
                    ' 9s so a short code still yields three characters. An empty code gives "999"
                    ' and "5" gives "599".
                    Oude = Strings.Left(SRcodeWG & "99999", 3)
                End If
                GeneralFunctions.Fase = 142
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<Sect>" & Oude & "</Sect>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                'Risicogroep
                If EmpIsVerz Then
                    GeneralFunctions.Fase = 143
                    Oude = "00"
                    ' The risk group is the last two characters of the chosen sectRisCode, read
                    ' with Val.
                    If GtvI > -1 Then Oude = DoubleToString(Val(Strings.Right(sectRisCode(GtvI), 2)))
                    ' The default "00" is replaced by "1", or by "7" when SRcodeWG starts with
                    ' "052". A SRcodeWG shorter than three characters does not match and keeps
                    ' "1".
                    If Oude = "00" Then
                        Oude = "1"
                        If Strings.Left(SRcodeWG, 3) = "052" Then Oude = "7"
                    End If
                    'Invullen Risicogroep bij verzekerd, en vragen omzetten
                    GeneralFunctions.Fase = 144
                    If GtvI > -1 Then
                        Dim I As Integer = ConvertToInt32(Strings.Left(sectRisCode(GtvI), 3))
                        ' Fout is shared in GeneralFunctions, so it is cleared before the chain
                        ' below decides on this sector.
                        GeneralFunctions.Fout = 0
                        ' Sectors outside the listed set are silently given risk group 1. For
                        ' listed sectors, the ElseIf chain sets Fout to the sector number when the
                        ' group is outside the range that sector allows.
                        If I <> 1 And I <> 3 And I <> 9 And I <> 33 And I <> 52 And I <> 54 And _
                           I <> 56 And I <> 64 And I <> 67 Then
                            Oude = "1"
                        ElseIf I = 52 And Val(Oude) < 7 Or Val(Oude) > 11 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 1 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 3 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 9 And Val(Oude) <> 3 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 33 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 54 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 56 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 64 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        ElseIf I = 67 And Val(Oude) > 2 Then
                            GeneralFunctions.Fout = I
                        End If
                        ' An out-of-range group makes the return fatal. This PrFouten entry
                        ' carries no EmpDex prefix.
                        If GeneralFunctions.Fout > 0 Then
                            LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " & IntegerToString(I)
                            If LaSerie = False Then LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 20 Then PrFouten(Pft) = LTe
                        End If
                    Else
                        ' An insured employee without a fund index takes the last two characters
                        ' of SRcodeWG, padded on the left with 9s. An empty code gives "99" and
                        ' "7" gives "97".
                        Oude = Strings.Right("99" & SRcodeWG, 2)
                    End If
                Else
                    ' A non-insured employee gets the same padded two characters of SRcodeWG.
                    Oude = Strings.Right("99" & SRcodeWG, 2)
                End If

                Dim OudeSR As String = SRcodeWG
                Dim Waarde As String = Oude
                ' Risicogroepcode kan geen 0 bevatten, gemaakt 23-06-2016
                If Len(Oude) = 2 Then
                    ' A two-character group loses a leading zero, so "05" becomes "5".
                    ' One-character values pass through unchanged.
                    If Strings.Left(Oude, 1) = "0" Then
                        Oude = Strings.Right(Oude, 1)
                    End If
                End If
                GeneralFunctions.Fase = 145
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<RisGrp>" & Oude & "</RisGrp>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                'Premie per sector/ risicogroep
                GeneralFunctions.Fase = 1451
                ' ErBnaam is set to a key built from EN, GTV, GtvI and the risk group, such as
                ' "vv3*0*2*5", before the premium amounts are read.
                GeneralFunctions.ErBnaam = "vv" & IntegerToString(EN) & "*" & IntegerToString(GTV) & "*" & IntegerToString(GtvI) & _
                                  "*" & Oude
                ' The premium wage for the sector fund comes from GrWgf at the chosen index. With
                ' no index, the element is still written, using Mooigetal(0).
                If GtvI > -1 Then
                    Oude = Mooigetal(GrWgf(1, EN, GTV, GtvI))
                Else
                    Oude = Mooigetal(0)
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrLnPrSectFnds>" & Oude & "</PrLnPrSectFnds>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                'Premie
                GeneralFunctions.Fase = 146
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                Oude = "0.00"
                ' The reported premium is the total of all five PrWgf slots, not only the chosen
                ' slot. Without an index it is written as "0.00".
                If GtvI > -1 Then
                    GeneralFunctions.Getal = PrWgf(1, EN, GTV, 0) + PrWgf(1, EN, GTV, 1) + _
                          PrWgf(1, EN, GTV, 2) + PrWgf(1, EN, GTV, 3) +
                          PrWgf(1, EN, GTV, 4)
                    Oude = Mooigetal(GeneralFunctions.Getal)
                End If
                X = X & "<PrWgf>" & Oude & "</PrWgf>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                GeneralFunctions.Fase = 16
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X += "</SectorRisicogroep>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            'Werknemersgegevens
            GeneralFunctions.Fase = 18
            ' The employee data block is written on every call, whether or not the sector block
            ' was.
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X += "<Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 20
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnLbPh>" & Mooigetal(LnLbPh(1, EN, GTV)) & "</LnLbPh>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 22
            ' The income code from Emp(70) is converted to an integer and back, so the string
            ' tests below compare against its integer text.
            Dim GtvVal As Integer = ConvertToInt32(Emp(70))
            Dim InkCode As String = IntegerToString(GtvVal)
            ' For these income codes the SV wage must be zero. A nonzero value only raises a
            ' warning through VermoedFout and does not stop the return.
            If InkCode = "17" Or InkCode = "21" Or InkCode = "22" Or InkCode = "23" Or _
                InkCode = "24" Or InkCode = "34" Or InkCode = "36" Or InkCode = "37" Or _
                InkCode = "42" Or InkCode = "43" Or InkCode = "44" Or InkCode = "45" Or _
                InkCode = "50" Or InkCode = "52" Then
                If LnSV(1, EN, GTV) <> 0 Then
                    LTe = "WAARSCHUWING C0017: Bij deze inkomenscode " & InkCode & " moet het SVLoon NUL zijn. Is: " & Mooigetal(LnSV(1, EN, GTV)) & ". Dit wordt binnenkort afgekeurd."
                    If LaSerie = False Then LL.Items.Add(LTe)
                    VermoedFout = True
                    Pft += 1
                    If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    Refresh()
                End If
            End If
            GeneralFunctions.Fase = 221
            ' Warning C0018 fires only when all of these hold: there is wage-tax wage but no SV
            ' wage, at least one of DivCod characters 5 to 7 is "J", the income code is in the
            ' listed set, CdAardArbVerh is not 6, and LbTab is none of the four listed tables.
            If LnSV(1, EN, GTV) = 0 And LnLbPh(1, EN, GTV) <> 0 Then
                If Mid$(DivCod(1, EN, GTV), 5, 1) = "J" Or Mid$(DivCod(1, EN, GTV), 6, 1) = "J" Or _
                   Mid$(DivCod(1, EN, GTV), 7, 1) = "J" Or Mid$(DivCod(1, EN, GTV), 5, 1) = "J" Then
                    If InkCode = "11" Or InkCode = "13" Or InkCode = "15" Or InkCode = "18" Or _
                        InkCode = "31" Or InkCode = "32" Or InkCode = "33" Or InkCode = "35" Or _
                        InkCode = "38" Or InkCode = "39" Or InkCode = "40" Or InkCode = "46" Then
                        If Val(CdAardArbVerh) <> 6 Then
                            If LbTab <> "220" And LbTab <> "221" And _
                                LbTab <> "224" And LbTab <> "225" Then
                                LTe = "WAARSCHUWING C0018: 1 van de codes Werknemersverz staat aan en er is LoonLB. Dan moet bij deze inkomenscode het LoonSV ongelijk zijn aan NUL. Dit wordt binnenkort afgekeurd."
                                If LaSerie = False Then LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft += 1
                                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                                Refresh()
                            End If
                        End If
                    End If
                End If
            End If
            GeneralFunctions.Fase = 229
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnSV>" & Mooigetal(LnSV(1, EN, GTV)) & "</LnSV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' Substring(1, 3) reads characters 2 to 4 of DivCod, because the start index is
            ' zero-based; the value "220" skips the check below. Substring throws if DivCod is
            ' shorter than four characters.
            If DivCod(1, EN, GTV).Substring(1, 3) = "220" Then
                'Niks doen
            ElseIf LnSV(1, EN, GTV) <> 0 And Mid$(DivCod(1, EN, GTV), 5, 3) = "NNN" And Not IVIDatumEinde Then
                ' The return is fatal when the SV wage is nonzero, all three insurance flags are
                ' "N", and IVIDatumEinde is not set. This PrFouten entry is keyed by EN rather
                ' than EmpDex.
                LTe = "Alle verzekeringsindicaties voor de werknemersverzekeringen hebben de waarde Nee, terwijl het bedrag Loon SV ongelijk is aan € 0 en er geen Datum einde inkomstenverhouding is aangeleverd. "
                LTe &= vbCr & "Deze controle wordt uitgevoerd in opdracht van de belastingdienst."
                If LaSerie = False Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= 20 Then PrFouten(Pft) = EN.ToString & " XmlCorr " & LTe
                Refresh()
            End If
            ' The amounts that follow are written as one element each, in this fixed order, each
            ' formatted by Mooigetal.
            GeneralFunctions.Fase = 22
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrLnUfo>" & Mooigetal(GrUFO(1, EN, GTV)) & "</PrLnUfo>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 24
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnTabBB>" & Mooigetal(LnTabBB(1, EN, GTV)) & "</LnTabBB>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 26
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VakBsl>" & Mooigetal(VakBsl(1, EN, GTV)) & "</VakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 28
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpgRchtVakBsl>" & Mooigetal(OpgRchtVakbsl(1, EN, GTV)) & "</OpgRchtVakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 30
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<ExtrSal>" & Mooigetal(ExtrSal(1, EN, GTV)) & "</ExtrSal>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 32
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpgRchtExtrSal>" & Mooigetal(OpgRchtExtrSal(1, EN, GTV)) & "</OpgRchtExtrSal>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 34
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnInGld>" & Mooigetal(LnInGld(1, EN, GTV)) & "</LnInGld>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 36
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WrdLn>" & Mooigetal(WrdLn(1, EN, GTV)) & "</WrdLn>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 38
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnOwrk>" & Mooigetal(LnOwrk(1, EN, GTV)) & "</LnOwrk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 38
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VerstrAanv>" & Mooigetal(VerstrAanv(1, EN, GTV)) & "</VerstrAanv>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 40
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<IngLbPh>" & Mooigetal(IngLbPh(1, EN, GTV)) & "</IngLbPh>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 42
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrWAOAof>" & Mooigetal(PrWAOAof(1, EN, GTV)) & "</PrWAOAof>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 44
            'Premie
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' The PrGediffWhk element is filled from the PrWgaWhk array.
            X = X & "<PrGediffWhk>" & Mooigetal(PrWgaWhk(1, EN, GTV)) & "</PrGediffWhk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' The PrWgf sum is recomputed because Getal has been overwritten since the start of
            ' the method; the condition is the same one that skipped the sector block.
            GeneralFunctions.Getal = PrWgf(1, EN, GTV, 0) + PrWgf(1, EN, GTV, 1) + PrWgf(1, EN, GTV, 2) _
                  + PrWgf(1, EN, GTV, 3) + PrWgf(1, EN, GTV, 4)
            ' Exactly one premium element follows. It is a zero PrUFO when the sector block was
            ' skipped, the PrUFO amount when that is positive, and PrAWF otherwise, so a positive
            ' PrUFO replaces PrAWF in the output.
            If Mid$(DivCod(1, EN, GTV), 5, 3) = "NNN" And GeneralFunctions.Getal = 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X += "<PrUFO>0.00</PrUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                If LaSerie = False Then
                    Oude = "UFO premie 0 opgenomen voor DGA"
                    LL.Items.Add(Oude)
                End If
            ElseIf PrUFO(1, EN, GTV) > 0 Then
                GeneralFunctions.Fase = 47
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrUFO>" & Mooigetal(PrUFO(1, EN, GTV)) & "</PrUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                If LaSerie = False Then
                    Oude = "UFO premie gevonden. Er wordt geen AWF en WGF aangegeven!!!"
                    LL.Items.Add(Oude)
                End If
            Else
                GeneralFunctions.Fase = 46
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrAWF>" & Mooigetal(PrAwf(1, EN, GTV)) & "</PrAWF>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If
            GeneralFunctions.Fase = 50
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<BijdrZvw>" & Mooigetal(BijdrZvw(1, EN, GTV)) & "</BijdrZvw>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 52
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WghZvw>" & Mooigetal(WghZvw(1, EN, GTV)) & "</WghZvw>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 60
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WrdPrGebrAut>" & Mooigetal(PrGebrAut(1, EN, GTV)) & "</WrdPrGebrAut>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 62
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WrknBijdrAut>" & Mooigetal(WrknBijdrAut(1, EN, GTV)) & "</WrknBijdrAut>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 66
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LvLpReg>" & Mooigetal(LvLpReg(1, EN, GTV)) & "</LvLpReg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 67
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LvLpRegToeg>" & Mooigetal(LvLpRegToeg(1, EN, GTV)) & "</LvLpRegToeg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 68
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<Reisk>" & Mooigetal(Reisk(1, EN, GTV)) & "</Reisk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 70
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VerrArbKrt>" & Mooigetal(VerrArbKrt(1, EN, GTV)) & "</VerrArbKrt>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 74
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' The loaded hours are rounded half up to a whole number: 37.5 becomes 38 and 37.49
            ' becomes 37.
            GeneralFunctions.Getal = Int(AantVerlU(1, EN, GTV))
            If (AantVerlU(1, EN, GTV) - GeneralFunctions.Getal) >= 0.5 Then GeneralFunctions.Getal += 1
            GeneralFunctions.Fase = 741
            ' Only income codes 11, 13, 15 and 17 report hours; every other code writes 0.
            If InkCode <> "11" And InkCode <> "13" And InkCode <> "15" And
                InkCode <> "17" Then
                GeneralFunctions.Getal = 0
            End If
            GeneralFunctions.Fase = 743
            GeneralFunctions.Fout = 1
            If Val(LbTab) >= 11 And Val(LbTab) <= 15 Then
                GeneralFunctions.Fout = 0
            End If
            If Val(LbTab) >= 311 And Val(LbTab) <= 315 Then
                GeneralFunctions.Fout = 0
            End If
            If Val(LbTab) >= 611 And Val(LbTab) <= 615 Then
                GeneralFunctions.Fout = 0
            End If
            If Val(LbTab) >= 711 And Val(LbTab) <= 715 Then
                GeneralFunctions.Fout = 0
            End If
            If LbTab = "511" Or LbTab = "512" Or LbTab = "514" Or LbTab = "515" Then
                GeneralFunctions.Fout = 0
            End If
            If IVIDatumEinde Then
                If DuitD(EN, GTV) < DatAanvTv Then GeneralFunctions.Fout = 1
            End If
            X = X & "<AantVerlU>" & MooiIntgetal(GeneralFunctions.Getal) & "</AantVerlU>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 746
            ' Warning C1617 tests the unrounded AantVerlU. It warns when hours exist but the cash
            ' wage consists only of holiday allowance and/or extra period salary, that is, when
            ' LnInGld, LnOwrk and WrdLn are all zero.
            If AantVerlU(1, EN, GTV) > 0 AndAlso (VakBsl(1, EN, GTV) > 0 Or ExtrSal(1, EN, GTV) > 0) AndAlso _
                (LnInGld(1, EN, GTV) = 0 And LnOwrk(1, EN, GTV) = 0 And WrdLn(1, EN, GTV) = 0) Then
                LTe = "C1617 Er zijn verloonde uren gevuld terwijl het Loon in geld uitsluitend bestaat uit Vakantiebijslag en/of Extra periode salaris "
                LTe &= vbCr & "Binnenkort worden aangiften hierop afgekeurd."
                If LaSerie = False Then LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= 20 Then PrFouten(Pft) = "XmlCorr " & LTe
                Refresh()
            End If

            GeneralFunctions.Fase = 751
            ' The contract wage and weekly contract hours elements appear only for the same four
            ' income codes that report hours.
            If InkCode = "11" Or InkCode = "13" Or InkCode = "15" Or InkCode = "17" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<Ctrctln>" & MooiIntgetal(CtrctLn(1, EN, GTV)) & "</Ctrctln>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            GeneralFunctions.Fase = 752
            If InkCode = "11" Or InkCode = "13" Or InkCode = "15" Or InkCode = "17" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<AantCtrcturenPWk>" & MooiIntgetal(AantCtrctUrenPWk(1, EN, GTV)) & "</AantCtrcturenPWk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            GeneralFunctions.Fase = 753
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' This amount is formatted with MooiIntgetal, as the hours and contract fields are,
            ' rather than with Mooigetal.
            X = X & "<BedrRntKstvPersl>" & MooiIntgetal(BedrRntKstvPersl(1, EN, GTV)) & "</BedrRntKstvPersl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 76
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X += "</Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 78
            ' The method closes an income-relationship element that it never opens. It closes
            ' InkomstenverhoudingCorrectie when JeZitInCorr is set and TeKorrigerenTV(GTV) is not
            ' 4, and InkomstenverhoudingInitieel otherwise. The opening element written before
            ' this call must follow the same rule, or the XML is unbalanced.
            X = vbTab & vbTab & vbTab & vbTab
            If JeZitInCorr And TeKorrigerenTV(GTV) <> 4 Then
                X += "</InkomstenverhoudingCorrectie>"
            Else
                X += "</InkomstenverhoudingInitieel>"
            End If
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 290
        Catch ex As Exception
            ' The exception is not rethrown. ErModule names this routine for ErPres, lines already
            ' written to myStreamWriter remain, and Fase still holds the last step that was
            ' started.
            GeneralFunctions.ErModule = "LA(dn) - FrmLog3 - Sub LaNominatief"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
