Imports LogiSal.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every declaration period and, for each one flagged in TeKorrigerenTV, writes one
    ''' TijdvakCorrectie element to myStreamWriter. The element holds the period dates, the
    ''' collective totals, the sector and risk-group premiums, the per-employee records and the
    ''' withdrawals. In the amount arrays the first index 1 holds the new values and 0 the old ones.
    ''' The second index 0 holds the collective total, while an employee number EN selects that
    ''' employee's values.
    ''' </summary>
    Sub XmlCorr()
        Dim GoedGegaan As Boolean
        Dim WgfGedaan As Boolean
        Dim LaTijdvak, minSecRis, LN, S, SO As Integer
        Dim TotNwTv, TotOudTv As Double
        Dim NogWatIn As Boolean
        Try
            ' Marks the whole run as correction work. It is cleared only where an employee is
            ' treated as a new initial declaration, is set back before the second employee pass,
            ' and is cleared again once all periods are done.
            JeZitInCorr = True
            Fase = 2
            Dim NogTerug As Boolean
            If JaarCorr Then AangifteTijdvak += 1
            For LaTijdvak = 0 To AangifteTijdvak - 1
                Fase = 10
                ' Periods whose code is 0 or less produce no output at all.
                If TeKorrigerenTV(LaTijdvak) > 0 Then
                    ' Code 8 is rewritten to 4 in the shared array itself, so the test for 4 in
                    ' the second employee pass also covers periods that came in as 8.
                    If TeKorrigerenTV(LaTijdvak) = 8 Then TeKorrigerenTV(LaTijdvak) = 4
                    Fase = 12
                    ' Messages go to the list box LL only when LaSerie is False; the same guard
                    ' appears on every message below.
                    LTe = "Correctie tijdvak " & LaTV(LaTijdvak, 0) & " tm " & LaTV(LaTijdvak, 1)
                    If LaSerie = False Then LL.Items.Add(LTe)
                    Fase = 149
                    ' Each XML line is built in X with leading tabs for indentation, written as
                    ' one line, and followed by CheckIso8859.
                    X = vbTab & vbTab
                    X = X & "<TijdvakCorrectie>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 16
                    ' LaTV holds the period start in slot 0 and the end in slot 1 as day, month
                    ' and year text. The last four characters give the year, Mid from position 4
                    ' gives the month, and the first two give the day, so "dd-mm-yyyy" becomes
                    ' "yyyy-mm-dd".
                    Oude = Strings.Right(LaTV(LaTijdvak, 0), 4) & "-" & Mid(LaTV(LaTijdvak, 0), 4, 2) & "-" & Strings.Left(LaTV(LaTijdvak, 0), 2)
                    X = vbTab & vbTab & vbTab
                    X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 18
                    Oude = Strings.Right(LaTV(LaTijdvak, 1), 4) & "-" & Mid(LaTV(LaTijdvak, 1), 4, 2) & "-" & Strings.Left(LaTV(LaTijdvak, 1), 2)
                    X = vbTab & vbTab & vbTab
                    X = X & "<DatEindTv>" & Oude & "</DatEindTv>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 20
                    X = vbTab & vbTab & vbTab
                    X = X & "<CollectieveAangifte>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 22
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    ' Every amount passes through Afkap with 0 and then DoubleToString before it
                    ' is written. Index (1, 0, period) selects the new collective value.
                    X = X & "<TotLnLbPh>" & DoubleToString(Afkap(LnLbPh(1, 0, LaTijdvak), 0)) & "</TotLnLbPh>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 24
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<TotLnSV>" & DoubleToString(Afkap(LnSV(1, 0, LaTijdvak), 0)) & "</TotLnSV>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 30
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    ' PrLnUFO is always written as a fixed 0, whatever the arrays hold.
                    X = X & "<PrLnUFO>0</PrLnUFO>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 33
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<IngLbPh>" & DoubleToString(Afkap(IngLbPh(1, 0, LaTijdvak), 0)) & "</IngLbPh>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 36
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<EHPubUitk>" & DoubleToString(Afkap(EHPublUitk(1, LaTijdvak), 0)) & "</EHPubUitk>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 48
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<EHGebrAuto>" & DoubleToString(Afkap(EHGebrAuto(1, LaTijdvak), 0)) & "</EHGebrAuto>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 50
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<EHVUT>" & DoubleToString(Afkap(EHVUT(1, LaTijdvak), 0)) & "</EHVUT>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 51
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<EhOvsFrfWrkkstrg>" & DoubleToString(Afkap(EHwerk(1, LaTijdvak), 0)) & "</EhOvsFrfWrkkstrg>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 56
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    ' The AVZeev value and the amounts after it are collective new values with no
                    ' per-sector breakdown.
                    X = X & "<AVZeev>" & DoubleToString(Afkap(AVZeev(1, LaTijdvak), 0)) & "</AVZeev>" '1 Bedrijf
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 58
                    Fase = 60
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<VrlAVSO>" & DoubleToString(Afkap(VrlAVSO(1, LaTijdvak), 0)) & "</VrlAVSO>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 62
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<PrWAOAof>" & DoubleToString(Afkap(PrWAOAof(1, 0, LaTijdvak), 0)) & "</PrWAOAof>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 64
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<TotPrGediffWhk>" & DoubleToString(Afkap(PrWgaWhk(1, 0, LaTijdvak), 0)) & "</TotPrGediffWhk>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 93
                    ' Int truncates, so a UFO premium of 0.9 does not count here. When UFO premium
                    ' is present only PrUFO is written, and both PrAWF and all Wgf blocks are left
                    ' out for this period.
                    If Int(PrUFO(1, 0, LaTijdvak)) > 0 Then
                        Fase = 931
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "<PrUFO>" & DoubleToString(Afkap(PrUFO(1, 0, LaTijdvak), 0)) & "</PrUFO>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        Oude = "UFO premie gesignaleerd. AWF en WGF worden overgeslagen!!!"
                        If LaSerie = False Then LL.Items.Add(Oude)
                    ElseIf Int(PrAwf(1, 0, LaTijdvak)) = 0 And WgfSrTeller = 0 Then
                        Fase = 931
                    ElseIf WgfSrTeller = 0 Then
                        Fase = 932
                        LTe = "GEEN SECTOR/RISICOGROEP EN WEL PREMIE AWF (WE). DEZE AANGIFTE WORDT AFGEKEURD."
                        If LaSerie = False Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then
                            PrFouten(Pft) = "XmlCorr " & LTe
                        End If
                        ' Redraws the form so the fatal message shows at once.
                        Refresh()
                    Else
                        ' Otherwise PrAWF is written and then one Wgf block for each sector slot
                        ' that qualifies.
                        Fase = 94
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "<PrAWF>" & DoubleToString(Afkap(PrAwf(1, 0, LaTijdvak), 0)) & "</PrAWF>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        Fase = 96
                        Fase = 100
                        ' NogTerug decides whether slot S gets a Wgf block. A slot qualifies when
                        ' it has nonzero wage or premium, or when it is slot 3 and slots 1 and 2
                        ' are both zero. It also qualifies when the next code has a different risk
                        ' group in its last two characters and the next premium is zero, or when
                        ' only one slot exists.
                        For S = 1 To WgfSrTeller
                            Fase = 1001
                            NogTerug = False
                            ' Val is applied to the numeric values here, so any nonzero fraction
                            ' counts; the fallback pass below uses Int instead.
                            If Val(GrWgf(1, 0, LaTijdvak, S)) <> 0 Or Val(PrWgf(1, 0, LaTijdvak, S)) <> 0 Then
                                NogTerug = True
                            ElseIf S = 3 Then
                                Fase = 1002
                                ' Example: slots 1 and 2 have zero wage and premium and slot 3 is
                                ' also zero, so slot 3 is still written, giving at least one Wgf
                                ' block.
                                If Val(GrWgf(1, 0, LaTijdvak, 1)) = 0 And Val(PrWgf(1, 0, LaTijdvak, 1)) = 0 And
                                    Val(GrWgf(1, 0, LaTijdvak, 2)) = 0 And Val(PrWgf(1, 0, LaTijdvak, 2)) = 0 Then NogTerug = True
                            ElseIf sectRisCode(S + 1) <> "" And Val(Strings.Right(sectRisCode(S), 2)) <> Val(Strings.Right(sectRisCode(S + 1), 2)) And
                                    Int(PrWgf(1, 0, LaTijdvak, S + 1)) = 0 Then
                                ' Example: code in slot S ends in "01" and slot S+1 ends in "02"
                                ' with zero premium, so slot S is written even with zero amounts.
                                ' This reads sectRisCode(S + 1), so the array must reach past
                                ' WgfSrTeller.
                                Fase = 1003
                                NogTerug = True
                            Else
                                Fase = 1004
                                ' With a single sector slot it is always written, even when all
                                ' its amounts are zero.
                                If WgfSrTeller = 1 Then NogTerug = True
                            End If
                            Fase = 1005
                            If NogTerug Then
                                Fase = 1006
                                WgfGedaan = True
                                X = vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<Wgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                                ErBnaam = sectRisCode(S)
                                ' The first three characters of the code give the sector number
                                ' and the last two give the risk group. Val drops leading zeros,
                                ' so an ending of "02" becomes 2 before it is written as RisGrp.
                                minSecRis = ConvertToInt32(Strings.Left(sectRisCode(S), 3))
                                Oude = DoubleToString(Val(Strings.Right(sectRisCode(S), 2)))
                                Fout = 0
                                Fase = 1007
                                ' Sectors outside the listed set are always written with risk
                                ' group "1". For listed sectors the own group is kept but checked:
                                ' most must be at most 2, sector 9 must be exactly 3. A failed
                                ' check leaves the sector number in Fout.
                                If minSecRis <> 1 And minSecRis <> 3 And minSecRis <> 9 And minSecRis <> 33 And minSecRis <> 52 And minSecRis <> 54 And
                                    minSecRis <> 56 And minSecRis <> 64 And minSecRis <> 67 Then
                                    Oude = "1"
                                ElseIf minSecRis = 1 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 3 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 9 And Val(Oude) <> 3 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 33 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 52 And (Val(Oude) < 7 Or Val(Oude) > 11) Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 54 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 56 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 64 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                ElseIf minSecRis = 67 And Val(Oude) > 2 Then
                                    Fout = minSecRis
                                End If
                                Fase = 1008
                                ' A failed check marks the declaration fatal and adds to the first
                                ' 20 kept errors. The Wgf block is still written in full with the
                                ' checked group.
                                If Fout > 0 Then
                                    LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " & IntegerToString(minSecRis)
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                    FataalFout = True
                                    Pft += 1
                                    If Pft <= 20 Then
                                        PrFouten(Pft) = LTe
                                    End If
                                End If
                                Fase = 1009
                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                ' RisGrp, then the wage (GrWgf) and the premium (PrWgf) of this
                                ' slot close the Wgf block.
                                X = X & "<RisGrp>" & Oude & "</RisGrp>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                                Fase = 76
                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<PrLnWgf>" & DoubleToString(Afkap(GrWgf(1, 0, LaTijdvak, S), 0)) & "</PrLnWgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                                Fase = 78
                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<PrWgf>" & DoubleToString(Afkap(PrWgf(1, 0, LaTijdvak, S), 0)) & "</PrWgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                                Fase = 80
                                X = vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "</Wgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                            Else
                                ' A skipped slot leaves Oude empty.
                                Oude = ""
                            End If
                        Next
                        ' Second try when the first pass wrote no block at all. It uses the same
                        ' rules, except that Int replaces Val, so fractions below 1 count as zero,
                        ' and slot 3 always qualifies.
                        If WgfGedaan = False Then
                            For S = 1 To WgfSrTeller
                                NogTerug = False
                                If Int(GrWgf(1, 0, LaTijdvak, S)) <> 0 Or Int(PrWgf(1, 0, LaTijdvak, S)) <> 0 Then
                                    NogTerug = True
                                ElseIf S = 3 Then
                                    NogTerug = True
                                ElseIf sectRisCode(S + 1) <> "" And Val(Strings.Right(sectRisCode(S), 2)) <> Val(Strings.Right(sectRisCode(S + 1), 2)) And
                                        Int(PrWgf(1, 0, LaTijdvak, S + 1)) = 0 Then
                                    NogTerug = True
                                ElseIf WgfSrTeller = 1 Then
                                    NogTerug = True
                                End If
                                If NogTerug Then
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                                    X = X & "<Wgf>"
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                    ' Same sector and risk-group split and checks as in the first
                                    ' pass, with the same fatal handling.
                                    minSecRis = ConvertToInt32(Strings.Left(sectRisCode(S), 3))
                                    Oude = DoubleToString(Val(Strings.Right(sectRisCode(S), 2)))
                                    Fout = 0
                                    If minSecRis <> 1 And minSecRis <> 3 And minSecRis <> 9 And minSecRis <> 33 And minSecRis <> 52 And minSecRis <> 54 And
                                        minSecRis <> 56 And minSecRis <> 64 And minSecRis <> 67 Then
                                        ' Sectors outside the listed set are written with risk
                                        ' group "1".
                                        Oude = "1"
                                    ElseIf minSecRis = 1 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 3 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 9 And Val(Oude) <> 3 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 33 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 52 And (Val(Oude) < 7 Or Val(Oude) > 11) Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 54 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 56 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 64 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    ElseIf minSecRis = 67 And Val(Oude) > 2 Then
                                        Fout = minSecRis
                                    End If
                                    ' The fatal flag and error list are set exactly as in the
                                    ' first pass.
                                    If Fout > 0 Then
                                        LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " & IntegerToString(minSecRis)
                                        If LaSerie = False Then LL.Items.Add(LTe)
                                        FataalFout = True
                                        Pft += 1
                                        If Pft <= 20 Then
                                            PrFouten(Pft) = LTe
                                        End If
                                    End If
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                    X = X & "<RisGrp>" & Oude & "</RisGrp>"
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                    Fase = 76
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                    X = X & "<PrLnWgf>" & DoubleToString(Afkap(GrWgf(1, 0, LaTijdvak, S), 0)) & "</PrLnWgf>"
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                    Fase = 78
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                    X = X & "<PrWgf>" & DoubleToString(Afkap(PrWgf(1, 0, LaTijdvak, S), 0)) & "</PrWgf>"
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                    Fase = 80
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                                    X = X & "</Wgf>"
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                Else
                                    ' A skipped slot leaves Oude empty.
                                    Oude = ""
                                End If
                            Next
                        End If
                    End If
                    ' After whichever premium branch was taken, the Zvw amounts and the total due
                    ' are always written before the collective element closes.
                    Fase = 82
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<IngBijdrZvw>" & DoubleToString(Afkap(BijdrZvw(1, 0, LaTijdvak), 0)) & "</IngBijdrZvw>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 82
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<TotWghZvw>" & DoubleToString(Afkap(WghZvw(1, 0, LaTijdvak), 0)) & "</TotWghZvw>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 86
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<TotTeBet>" & DoubleToString(Afkap(TotTeBet(1, LaTijdvak), 0)) & "</TotTeBet>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 90
                    X = vbTab & vbTab & vbTab
                    X = X & "</CollectieveAangifte>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 100
                    ' First employee pass, which handles employees whose EmpsDone entry is False
                    ' together with those named in a withdrawal. Its totals include AantVerlU,
                    ' unlike the second pass.
                    For LN = 1 To EmpLaatste
                        Fase = 102
                        ' EN is the number used to index the amount arrays, while EmpNr keeps the
                        ' first four characters of the EmpDex entry.
                        EN = ConvertToInt32(EmpDex(LN))
                        EmpNr = Strings.Left(EmpDex(LN), 4)
                        TotNwTv = IngLbPh(1, EN, LaTijdvak) + PrWAOAof(1, EN, LaTijdvak) + PrWgaWhk(1, EN, LaTijdvak) + PrAwf(1, EN, LaTijdvak) + BijdrZvw(1, EN, LaTijdvak) +
                            LnLbPh(1, EN, LaTijdvak) + AantVerlU(1, EN, LaTijdvak)
                        ' Adds the four sector-risk premium slots of this employee to the new
                        ' total.
                        For S = 1 To 4 'sectorrisico
                            TotNwTv += PrWgf(1, EN, LaTijdvak, S)
                        Next
                        Fase = 104
                        TotOudTv = IngLbPh(0, EN, LaTijdvak) + PrWAOAof(0, EN, LaTijdvak) + PrWgaWhk(0, EN, LaTijdvak) + PrAwf(0, EN, LaTijdvak) + BijdrZvw(0, EN, LaTijdvak) +
                            LnLbPh(0, EN, LaTijdvak) + AantVerlU(0, EN, LaTijdvak)
                        ' The same four slots are summed for the old values.
                        For S = 1 To 4 'sectorrisico
                            TotOudTv += PrWgf(0, EN, LaTijdvak, S)
                        Next
                        Fase = 105
                        Fase = 1051
                        ' When the full totals match, the comparison narrows to LnLbPh alone, so
                        ' offsetting changes still show. Example: old and new totals both 100, but
                        ' LnLbPh old 50 and new 60, so the values compared become 60 against 50
                        ' and still differ.
                        If TotNwTv = TotOudTv Then
                            TotNwTv = LnLbPh(1, EN, LaTijdvak)
                            TotOudTv = LnLbPh(0, EN, LaTijdvak)
                        End If
                        Fase = 1052
                        NogWatIn = False
                        'Intrekking beoordelen
                        If IntrekTeller(LaTijdvak) > 0 Then
                            For S = 1 To IntrekTeller(LaTijdvak)
                                If Val(Strings.Right(IntrekP(LaTijdvak, S), 4)) = EN Then
                                    NogWatIn = True
                                End If
                            Next
                        End If
                        ' An employee not yet done is always flagged.
                        If EmpsDone(ConvertToInt32(EmpDex(LN))) = False Then NogWatIn = True
                        Fase = 106
                        ' Equal rounded totals with no flag means the employee is left alone; the
                        ' Then branch is empty on purpose of the structure.
                        If Math.Round(TotNwTv, 0) = Math.Round(TotOudTv, 0) And NogWatIn = False Then
                        Else
                            EmpT = LN
                            ' Only employees not yet done are written in this pass; the rest wait
                            ' for the second pass.
                            If EmpsDone(ConvertToInt32(EmpDex(LN))) = False Then
                                ' Clearing the flag makes this employee count as a new initial
                                ' declaration during the calls below.
                                JeZitInCorr = False ''t Is echt een neu initieel
                                ' Loads the employee data into Emp for the entry selected by EmpT,
                                ' which must be set first.
                                LeesEmpStam()
                                Oude = Emp(1)
                                GoedGegaan = False
                                ' A nonzero new total is enough to include the employee; otherwise
                                ' the date tests decide.
                                If TotNwTv <> 0 Then
                                    GoedGegaan = True
                                Else
                                    Fase = 210
                                    If GoedGegaan = False Then
                                        Fase = 220
                                        NogTerug = True
                                        ' DateDiff in minutes from the period end to Emp(14). A
                                        ' positive result means Emp(14) lies after the period, so
                                        ' the employee is excluded. Example: one day later gives
                                        ' 1440.
                                        Getal = DateDiff("n", CDatum(LaTV(LaTijdvak, 1), "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                                        If Getal > 0 Then NogTerug = False
                                        Fase = 230
                                        If NogTerug = True Then
                                            ' When Emp(19) holds a valid date before the period
                                            ' start, DateDiff is negative and the employee is
                                            ' excluded; a non-date Emp(19) is ignored.
                                            If IsDatum(Emp(19)) Then
                                                Getal = DateDiff("n", CDatum(LaTV(LaTijdvak, 0), "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                                                If Getal < 0 Then NogTerug = False
                                            End If
                                        End If
                                        Fase = 240
                                        If NogTerug = True Then
                                            GoedGegaan = True
                                        End If
                                    End If
                                End If
                                If GoedGegaan Then
                                    Fase = 108
                                    LTe = "Initiele Correctie van " & EmpDex(LN)
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                    Fase = 6611
                                    ' The income-relation record and then the named record are
                                    ' written for this period, always in this order.
                                    LaInkVerhInit(LaTijdvak)
                                    Fase = 6622
                                    LaNominatief(LaTijdvak)
                                End If
                            End If
                        End If
                    Next
                    Fase = 100
                    ' Second employee pass over everyone. Its totals now include WghZvw and LnSV
                    ' in place of AantVerlU, so an employee can differ here while it matched in
                    ' the first pass.
                    For LN = 1 To EmpLaatste
                        Fase = 102
                        EN = ConvertToInt32(EmpDex(LN))
                        EmpNr = Strings.Left(EmpDex(LN), 4)
                        TotNwTv = IngLbPh(1, EN, LaTijdvak) + PrWAOAof(1, EN, LaTijdvak) + PrWgaWhk(1, EN, LaTijdvak) + PrAwf(1, EN, LaTijdvak) + BijdrZvw(1, EN, LaTijdvak) + WghZvw(1, EN, LaTijdvak) +
                            LnLbPh(1, EN, LaTijdvak) + LnSV(1, EN, LaTijdvak)
                        For S = 1 To 4 'sectorrisico
                            TotNwTv += PrWgf(1, EN, LaTijdvak, S)
                        Next
                        Fase = 104
                        TotOudTv = IngLbPh(0, EN, LaTijdvak) + PrWAOAof(0, EN, LaTijdvak) + PrWgaWhk(0, EN, LaTijdvak) + PrAwf(0, EN, LaTijdvak) + BijdrZvw(0, EN, LaTijdvak) + WghZvw(0, EN, LaTijdvak) +
                            LnLbPh(0, EN, LaTijdvak) + LnSV(0, EN, LaTijdvak)
                        For S = 1 To 4 'sectorrisico
                            TotOudTv += PrWgf(0, EN, LaTijdvak, S)
                        Next
                        Fase = 105
                        Getal = PrWgf(1, EN, LaTijdvak, 1)
                        Getal = PrWgf(1, EN, LaTijdvak, 2)
                        Getal = PrWgf(1, EN, LaTijdvak, 3)
                        Getal = PrWgf(1, EN, LaTijdvak, 4)
                        Getal = PrWgf(0, EN, LaTijdvak, 1)
                        Getal = PrWgf(0, EN, LaTijdvak, 2)
                        Getal = PrWgf(0, EN, LaTijdvak, 3)
                        Getal = PrWgf(0, EN, LaTijdvak, 4)
                        If EN = 3441 Then
                            Fase = 106
                        End If
                        Fase = 106
                        ' Restores the correction flag that the first pass may have cleared.
                        JeZitInCorr = True

                        ' A different rounded total is a correction, but records are written here
                        ' only for employees whose EmpsDone entry is True.
                        If Math.Round(TotNwTv, 0) <> Math.Round(TotOudTv, 0) Then
                            'Correctie
                            Fase = 108
                            LTe = "Correctie van " & EmpDex(LN)
                            If LaSerie = False Then LL.Items.Add(LTe)
                            EmpT = LN
                            LeesEmpStam()
                            If EmpsDone(ConvertToInt32(EmpDex(LN))) Then
                                Fase = 6611
                                LaInkVerhInit(LaTijdvak)
                                Fase = 6622
                                LaNominatief(LaTijdvak)
                            End If
                        ElseIf TeKorrigerenTV(LaTijdvak) = 4 Then
                            Fase = 110
                            EmpT = LN
                            LeesEmpStam()
                            GoedGegaan = False
                            EN = ConvertToInt32(EmpDex(LN))
                            TotNwTv = 0
                            ' This total holds only the tax, premiums and Zvw amounts, without the
                            ' wage columns, so only a nonzero premium part counts.
                            TotNwTv = IngLbPh(1, EN, LaTijdvak) + PrWAOAof(1, EN, LaTijdvak) + PrWgaWhk(1, EN, LaTijdvak) + PrAwf(1, EN, LaTijdvak) + BijdrZvw(1, EN, LaTijdvak) + WghZvw(1, EN, LaTijdvak)
                            For S = 1 To 4 'sectorrisico
                                TotNwTv += PrWgf(1, EN, LaTijdvak, S)
                            Next
                            If TotNwTv <> 0 Then
                                GoedGegaan = True
                            End If
                            Fase = 210
                            If GoedGegaan = False Then
                                Fase = 220
                                NogTerug = True
                                ' Same date tests as in the first pass: Emp(14) after the period
                                ' end, or a valid Emp(19) before the period start, excludes the
                                ' employee.
                                Getal = DateDiff("n", CDatum(LaTV(LaTijdvak, 1), "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                                If Getal > 0 Then NogTerug = False
                                Fase = 230
                                If NogTerug = True Then
                                    If IsDatum(Emp(19)) Then
                                        Getal = DateDiff("n", CDatum(LaTV(LaTijdvak, 0), "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                                        If Getal < 0 Then NogTerug = False
                                    End If
                                End If
                                Fase = 240
                                If NogTerug = True Then
                                    GoedGegaan = True
                                End If
                            End If
                            Fase = 300
                            If GoedGegaan Then 'Komt in de correctie
                                ' Records are written here only when EmpsDone is True for this
                                ' employee.
                                If EmpsDone(ConvertToInt32(EmpDex(LN))) Then
                                    Fase = 310
                                    LTe = EmpDex(EmpT) & " Wordt gecorrigeerd/aangegeven in dit tijdvak"
                                    If LaSerie = False Then
                                        LL.Items.Add(LTe)
                                        Refresh()
                                    End If
                                    Fase = 312
                                    LaInkVerhInit(LaTijdvak)
                                    Fase = 314
                                    LaNominatief(LaTijdvak)
                                End If
                            Else
                                Fase = 320
                                ' The message is the only output for an employee that fails both
                                ' tests.
                                LTe = EmpDex(EmpT) & " Wordt niet gecorr. aangegeven in dit tijdvak"
                                If LaSerie = False Then LL.Items.Add(LTe)
                            End If
                        End If
                        ' Scrolls the list box to its last entry after every employee, whether
                        ' LaSerie is set or not.
                        LL.SelectedIndex = LL.Items.Count - 1
                    Next

                    Fase = 91
                    ' Processes the withdrawals stored for this period, from entry 1 up to
                    ' IntrekTeller.
                    If IntrekTeller(LaTijdvak) > 0 Then
                        S = 0
                        Do
                            S += 1
                            Fout = 0
                            ' An entry is skipped when an earlier entry, down to index 0, has the
                            ' same number (by Val), the same IntrekS and the same IntrekP.
                            ' Example: entries 1 and 2 identical means only entry 1 reaches
                            ' DoeIntrekking.
                            For SO = S - 1 To 0 Step -1
                                If Val(IntrekN(LaTijdvak, S)) = Val(IntrekN(LaTijdvak, SO)) And IntrekS(LaTijdvak, S) = IntrekS(LaTijdvak, SO) And IntrekP(LaTijdvak, S) = IntrekP(LaTijdvak, SO) Then
                                    Fout = 1
                                End If
                            Next
                            If Fout = 0 Then
                                DoeIntrekking(IntrekN(LaTijdvak, S), IntrekS(LaTijdvak, S), IntrekP(LaTijdvak, S))
                            End If
                        Loop Until S = IntrekTeller(LaTijdvak)
                        Fase = 94
                    End If
                    Fase = 400
                    ' Closes the period element opened at the start of this iteration.
                    X = vbTab & vbTab
                    X = X & "</TijdvakCorrectie>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            Next
            ' Takes back the extra period added for JaarCorr.
            If JaarCorr Then AangifteTijdvak -= 1
            JeZitInCorr = False
        Catch ex As Exception
            ' Any exception ends the remaining periods. The module name is recorded for the error
            ' report and ErPres is called, while Fase still holds the last step reached.
            ErModule = "LA(dn) - FrmLog3 - Sub XmlCorr"
            ErPres()
        End Try
    End Sub


End Class
