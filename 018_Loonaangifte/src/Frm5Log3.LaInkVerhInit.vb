Imports LogiSal.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LaInkVerhInit writes the lines of one employee's income-relationship section for
    ''' employee EN and period index Gtv to myStreamWriter, one element per line, in the fixed
    ''' order the steps below follow. Every value comes from shared state: the Emp field array,
    ''' the per-employee/per-period arrays in ModLA (Did, DuitD, LaTV, DivCod and the amounts),
    ''' and sociaalInformatie. A problem found along the way is logged and the element is
    ''' usually still written, so the file is always produced and ModLA.FataalFout or
    ''' ModLA.VermoedFout tells the caller how far to trust it.
    ''' </summary>
    Public Sub LaInkVerhInit(ByVal Gtv As Integer)
        ' Any exception ends the method at once and goes to ErPres. Lines already written stay
        ' in the stream and none of the closing tags after that point are written, so the
        ' section is left open.
        Try
            Dim N As Integer
            Dim Vr As Boolean
            Dim I As Integer
            Dim Ulk As Integer
            Dim Posit As Integer
            Dim CdZvW As String
            Dim BA As String
            Dim De12 As String
            Dim Be As Boolean
            Dim AN, MN As String

            ' De12 ends up holding the two-digit income code written as SrtIV. It stays empty
            ' until the Inkomstenperiode part, where it is derived from Emp(70).
            De12 = ""
            ModLA.JeZitInCorr = False
            ' Fase is only assigned in this method. Its values are step markers that are
            ' neither sequential nor unique, so to find a step, read the code around the
            ' assignment rather than relying on the number.
            Fase = 2
            ' The tab count sets the nesting depth: four for the section element, five for its
            ' children, six inside NatuurlijkPersoon and Inkomstenperiode, and seven inside an
            ' address. Each line is rebuilt from scratch in the shared ModLA.X.
            ModLA.X = vbTab + vbTab + vbTab + vbTab

            ' This test of JeZitInCorr together with TeKorrigerenTV(Gtv) <> 4 recurs below to
            ' choose which blocks are written. Every copy has to stay identical, or opening
            ' and closing elements written by different branches stop matching.
            If ModLA.JeZitInCorr And ModLA.TeKorrigerenTV(Gtv) <> 4 Then
                ModLA.X = ModLA.X + "<InkomstenverhoudingCorrectie>"
            Else
                ModLA.X = ModLA.X + "<InkomstenverhoudingInitieel>"
            End If
            ' Every WriteLine in this method is followed by ModLA.CheckIso8859. Keep that
            ' pairing when adding an element.
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            Fase = 3

            Oude = ""
            ' NumIV source. When Emp(37) is blank it is filled from EmpDex(ModLA.EmpT) and
            ' SchrijfEmpStam is called, and that value is used untrimmed. Otherwise only the
            ' last four characters are kept and leading zeros are stripped. For example
            ' "000123" keeps "0123" and becomes "123".
            If Trim(Emp(37)) = "" Then
                Emp(37) = EmpDex(ModLA.EmpT)
                SchrijfEmpStam()
                Oude = Emp(37)
            Else
                Oude = Trim(Emp(37))
                If Len(Oude) > 4 Then Oude = Strings.Right(Oude, 4)
                ' The Len > 1 guard keeps at least one character, so an Emp(37) of "0000"
                ' gives NumIV "0" rather than an empty element.
                While Strings.Left(Oude, 1) = "0" And Len(Oude) > 1
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
            End If


            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<NumIV>"
            ModLA.X = ModLA.X + Oude
            ModLA.X = ModLA.X + "</NumIV>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            ' The start and end dates of the relationship and the age calculation are handled
            ' only outside the correction condition. In correction mode this whole block is
            ' skipped.
            If ModLA.JeZitInCorr And ModLA.TeKorrigerenTV(Gtv) <> 4 Then
            Else
                Dim PeilDatum As String

                ' PeilDatum is the reference date for Leeftijd. It starts as the period end
                ' LaTV(Gtv, 1) and is moved back to Emp(19) when that is a valid date lying
                ' before it.
                PeilDatum = ModLA.LaTV(Gtv, 1)
                If IsDatum(Emp(19)) Then
                    I = ConvertToInt32(DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(PeilDatum, "00/00/0000")))
                    If I > 0 Then PeilDatum = Emp(19)
                End If
                ' correctie ahv bij korte LH mnd moet leeftijd op eind van kort tijdvak zijn. Jan22 ging mis
                Leeftijd = LeeftijdOpDatum(Emp(10), PeilDatum) ' mnd74
                Fase = 6

                ' Did(EN, Gtv) is overwritten with Emp(14) when it holds no valid date. Every
                ' later use of Did in this method, including the Inkomstenperiode start, sees
                ' that replacement.
                If Not IsDatum(Did(EN, Gtv)) Then Did(EN, Gtv) = Emp(14)

                '  checkke op formaat als datum alswel
                Oude = Strings.Right(Did(EN, Gtv), 4) + "-" + Mid(Did(EN, Gtv), 4, 2) + "-" + Strings.Left(Did(EN, Gtv), 2)
                ' The dd/mm/yyyy string is rearranged purely by character position into
                ' yyyy-mm-dd. A value not in exactly that layout is written garbled rather
                ' than rejected, and the fatal check below only reports it.
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                ModLA.X = ModLA.X + "<DatAanv>"
                ModLA.X = ModLA.X + Oude ' jj-mm-dd
                ModLA.X = ModLA.X + "</DatAanv>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
                Fase = 63

                ' The logging pattern used throughout: LTe holds the message, which is shown
                ' in LL only when not running LaSerie. FataalFout or VermoedFout is raised,
                ' and Pft counts every problem.
                If Not IsDatum(Did(EN, Gtv)) Then
                    ModLA.LTe = "FATAAL: DATUM IN DIENST KLOPT NIET: " + EN.ToString + "/" + Gtv.ToString + "/" + Did(EN, Gtv)
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    ModLA.FataalFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    ' Only the first 20 problems are kept in PrFouten, each prefixed with the
                    ' employee key EmpDex(ModLA.EmpT). Pft keeps counting past 20.
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                    Refresh()
                End If

                Fase = 67
                If IsDatum(Did(EN, Gtv)) Then
                    I = ConvertToInt32(DateDiff("d", CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(ModLA.LaTV(Gtv, 1), "00/00/0000")))
                    If I < 0 Then
                        ModLA.LTe = "FOUT: DATUM IN DIENST LIGT NA DATUM EINDE TIJDVAK"
                        If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                        ModLA.VermoedFout = True
                        ModLA.Pft = ModLA.Pft + 1
                        If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                    End If
                End If

                Fase = 7
                ' IVIDatumEinde records whether a DatEind element was written. The FsIndFZ
                ' step further down is skipped when it is set.
                IVIDatumEinde = False
                If IsDatum(ModLA.DuitD(EN, Gtv)) Then

                    Fase = 71
                    ' I >= 0 means the exit date lies on or before the period end. Only then
                    ' are DatEind and the exit-before-start check produced; an exit date after
                    ' the period end is left out.
                    I = ConvertToInt32(DateDiff("d", CDatum(ModLA.DuitD(ModLA.EN, Gtv), "00/00/0000"), CDatum(ModLA.LaTV(Gtv, 1), "00/00/0000")))
                    Fase = 72
                    If I >= 0 Then
                        ' datum uitdienst ligt na eind tijdvak. Moet blijkbaar toch ingevuld
                        ModLA.LTe = "Datum uit dienst opnemen " + ModLA.DuitD(ModLA.EN, Gtv)
                        If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                        Oude = Strings.Right(ModLA.DuitD(EN, Gtv), 4) + "-" + Mid(ModLA.DuitD(EN, Gtv), 4, 2) + "-" + Strings.Left(ModLA.DuitD(EN, Gtv), 2)
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                        ModLA.X = ModLA.X + "<DatEind>"
                        ModLA.X = ModLA.X + Oude ' jj-mm-dd
                        ModLA.X = ModLA.X + "</DatEind>"
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                        IVIDatumEinde = True
                        If IsDatum(ModLA.DuitD(EN, Gtv)) Then
                            Fase = 76
                            ' N is the number of days from the exit date to the start date. A
                            ' positive N means the employee left before starting, which is
                            ' fatal, though DatEind has already been written by then.
                            N = ConvertToInt32(DateDiff("d", CDatum(ModLA.DuitD(ModLA.EN, Gtv), "00/00/0000"), CDatum(ModLA.Did(EN, Gtv), "00/00/0000")))
                            If N > 0 Then
                                ModLA.LTe = "FATAAL: DATUM UITDIENST LIGT VOOR DATUM IN DIENST: "
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                                Refresh()
                            End If
                        End If
                    End If
                End If
            End If
            Fase = 8
            ' PersNr is WgNr, then "EM", then the employee key, cut to 35 characters. It is
            ' written in every mode.
            Oude = WgNr + "EM" + EmpDex(ModLA.EmpT)
            If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
            ModLA.X = ModLA.X + "<PersNr>"
            ModLA.X = ModLA.X + Oude
            ModLA.X = ModLA.X + "</PersNr>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            ' LbTab holds characters 2 to 4 of DivCod(1, EN, Gtv). The exemption lists below
            ' compare against it, so it must be set before the BSN, name, birth date and
            ' address checks.
            LbTab = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 2, 3)
            ' In this branch only an empty NatuurlijkPersoon pair is written, and an "Anoniem"
            ' note is shown with the PersNr value.
            If LbTab = "apekop" Then
                ModLA.LTe = "Anoniem: " + Oude
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                ModLA.X = ModLA.X + "<NatuurlijkPersoon>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                ModLA.X = ModLA.X + "</NatuurlijkPersoon>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            Else
                ' Correction-mode BSN: only SofiNr is written here, at depth five, with no
                ' NatuurlijkPersoon wrapper around it.
                If ModLA.JeZitInCorr And ModLA.TeKorrigerenTV(Gtv) <> 4 Then
                    Fout = 0
                    Oude = PuntenWeg(Emp(9))
                    Oude = SofiLeeg(Oude)
                    ' An eight-character number that does not start with "0" gets a leading
                    ' zero. For example "12345678" becomes "012345678".
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                    ' Appending "000" makes an empty or very short value compare as "000", so
                    ' a missing BSN and one starting with three zeros both set Fout to 1
                    ' without calling sofiCheck.
                    If Strings.Left(Oude + "000", 3) = "000" Then
                        Fout = 1
                    Else
                        ModLA.sofiCheck(Oude)
                    End If
                    ' Fout is read after sofiCheck has run. Any nonzero value triggers the
                    ' warning, except when LbTab is 221, 224, 225 or 940, where the problem is
                    ' passed over silently.
                    If Fout <> 0 Then ' fout of niks ingevuld
                        LbTab = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 2, 3)
                        If LbTab = "221" Or LbTab = "224" Or LbTab = "225" Or LbTab = "940" Then
                        Else
                            If Oude.Trim = "" Then Oude = "veld is leeg"
                            ModLA.LTe = "WAARSCHUWING: BSN KLOPT NIET: " + Oude
                            If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            ModLA.LTe = "BSN WORDT NIET OPGENOMEN." + Oude
                            If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            ModLA.VermoedFout = True
                            ModLA.Pft = ModLA.Pft + 1
                            If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            Refresh()
                        End If
                    End If

                    ' Only Fout = 1 suppresses the element. Any other nonzero Fout still
                    ' writes SofiNr even though a warning was just logged.
                    If Fout <> 1 Then ' of niks ingevuld
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                        ModLA.X = ModLA.X + "<SofiNr>"
                        ModLA.X = ModLA.X + Oude
                        ModLA.X = ModLA.X + "</SofiNr>"
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                    End If
                End If

                ' Full person block, written outside the correction condition:
                ' NatuurlijkPersoon holding BSN, initials, prefix, name, birth date,
                ' nationality, sex and address, closed after the address.
                If ModLA.JeZitInCorr And ModLA.TeKorrigerenTV(Gtv) <> 4 Then
                Else
                    Fase = 10
                    ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                    ModLA.X = ModLA.X + "<NatuurlijkPersoon>"
                    myStreamWriter.WriteLine(ModLA.X)
                    ModLA.CheckIso8859()
                    Fase = 12
                    Fout = 0
                    ' The same normalisation and exemptions as the correction-mode block. The
                    ' only difference is that SofiNr is written one level deeper, inside
                    ' NatuurlijkPersoon.
                    Oude = PuntenWeg(Emp(9))
                    Oude = SofiLeeg(Oude)
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                    If Strings.Left(Oude + "000", 3) = "000" Then
                        Fout = 1
                    Else
                        ModLA.sofiCheck(Oude)
                    End If
                    If Fout <> 0 Then ' fout of niks ingevuld
                        LbTab = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 2, 3)
                        If LbTab = "221" Or LbTab = "224" Or LbTab = "225" Or LbTab = "940" Then
                        Else
                            If Oude.Trim = "" Then Oude = "veld is leeg"
                            ModLA.LTe = "WAARSCHUWING: BSN KLOPT NIET: " + Oude
                            If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            ModLA.LTe = "BSN WORDT NIET OPGENOMEN." + Oude
                            If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            ModLA.VermoedFout = True
                            ModLA.Pft = ModLA.Pft + 1
                            If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            Refresh()
                        End If
                    End If

                    If Fout <> 1 Then ' of niks ingevuld
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        ModLA.X = ModLA.X + "<SofiNr>"
                        ModLA.X = ModLA.X + Oude
                        ModLA.X = ModLA.X + "</SofiNr>"
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                    End If

                    Fase = 14
                    ' Initials come from the first ten characters of Emp(2). The field is
                    ' padded to ten first so the Left call always has ten characters to take,
                    ' and whatever follows position ten is used as the prefix below.
                    Oude = Emp(2)
                    While Len(Oude) < 10
                        Oude = Oude + " "
                    End While
                    Oude = Strings.Left(Oude, 10)
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    Oude2 = ""
                    ' Spaces are removed here and hyphens in the next loop. For example "A
                    ' B-C" becomes "AB-C" and then "ABC".
                    For Posit = 1 To Len(Oude)
                        If Mid(Oude, Posit, 1) <> " " Then Oude2 = Oude2 + Mid$(Oude, Posit, 1)
                    Next
                    Oude = Oude2
                    Oude2 = ""
                    For Posit = 1 To Len(Oude)
                        If Mid$(Oude, Posit, 1) <> "-" Then Oude2 = Oude2 + Mid$(Oude, Posit, 1)
                    Next
                    ' The result is cut to at most six characters and upper-cased when
                    ' written. The TekenCheck limit passed with it is also 6.
                    If Len(Oude2) > 6 Then Oude2 = Strings.Left(Oude2, 6)
                    ' Empty initials are logged as a suspected error, except when LbTab is
                    ' 940, and then the Voorl element is simply left out.
                    If Len(Oude2) = 0 Then
                        If LbTab <> "940" Then
                            ModLA.LTe = "FOUT: Geen voorletters. " + Oude2
                            If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            ModLA.VermoedFout = True
                            ModLA.Pft = ModLA.Pft + 1
                            If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            Refresh()
                        End If
                    Else
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        ModLA.X = ModLA.X + "<Voorl>"
                        ModLA.X = ModLA.X + UCase(Oude2)
                        ModLA.X = ModLA.X + "</Voorl>"
                        ModLA.X = TekenCheck(ModLA.X, 6)
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                    End If
                    Fase = 16
                    Oude = ""
                    ' The prefix (Voorv) is taken from Emp(2) after position ten by default.
                    ' An Emp(39) longer than 25 characters overrides it with its own tail, and
                    ' a blank tail then clears the prefix even if Emp(2) had one.
                    If Len(Emp(2)) > 10 Then Oude = Strings.Right(Emp(2), Len(Emp(2)) - 10)
                    If Len(Trim(Emp(39))) > 0 And Len(Emp(39)) > 25 Then
                        If Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25)) <> "" Then
                            Oude = Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25))
                        Else
                            Oude = ""
                        End If
                    End If
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    If Len(Oude) > 0 Then
                        ' The prefix is cut to ten characters, matching the limit passed to
                        ' TekenCheck.
                        If Len(Oude) > 10 Then Oude = Strings.Left(Oude, 10)
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        ModLA.X = ModLA.X + "<Voorv>"
                        ModLA.X = ModLA.X + Oude
                        ModLA.X = ModLA.X + "</Voorv>"
                        ModLA.X = TekenCheck(ModLA.X, 10)
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                    End If
                    Fase = 18
                    ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    ModLA.X = ModLA.X + "<SignNm>"
                    Oude = ""

                    ' Emp(39) is padded in place to at least 25 characters, so the shared
                    ' array keeps the padded value after this call.
                    If Len(Emp(39)) < 25 Then Emp(39) = Strings.Left(Emp(39) + Space(25), 25)
                    ' SignNm uses the first 25 characters of Emp(39) when they are not blank.
                    ' Otherwise it falls back to the trimmed Emp(1).
                    If Trim(Strings.Left(Emp(39), 25)) <> "" Then
                        Oude = Trim(Strings.Left(Emp(39), 25)) ' namen totaal
                    Else
                        Oude = Trim(Emp(1))
                    End If

                    ' The name is capped at 200 characters. An empty name is fatal unless
                    ' LbTab is 940, but the SignNm element is written even when empty.
                    If Len(Oude) > 200 Then Oude = Strings.Left(Oude, 200)
                    If Len(Oude) = 0 And LbTab <> "940" Then
                        ModLA.LTe = "FATAAL: GEEN NAAM "
                        If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                        ModLA.FataalFout = True
                        ModLA.Pft = ModLA.Pft + 1
                        If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                    End If
                    ModLA.X = ModLA.X + Oude
                    ModLA.X = ModLA.X + "</SignNm>"
                    ModLA.X = TekenCheck(ModLA.X, 200)
                    myStreamWriter.WriteLine(ModLA.X)
                    ModLA.CheckIso8859()
                    Fase = 20
                    ' Gebdat is left out only when Emp(10) is not a valid date and LbTab is
                    ' 940. For any other LbTab an invalid Emp(10) is still rearranged and
                    ' written.
                    Vr = True
                    If Not IsDatum(Emp(10)) Then
                        If LbTab = "940" Then Vr = False
                    End If
                    If Vr Then
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        ModLA.X = ModLA.X + "<Gebdat>"
                        ' The same positional dd/mm/yyyy to yyyy-mm-dd conversion as the start
                        ' date.
                        Oude = Strings.Right(Emp(10), 4) + "-" + Mid(Emp(10), 4, 2) + "-" + Strings.Left(Emp(10), 2)
                        ModLA.X = ModLA.X + Oude
                        ModLA.X = ModLA.X + "</Gebdat>"
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                    End If
                    Fase = 22
                    Vr = True
                    ' Nationality is characters 3 to 6 of Emp(11), and is read only when
                    ' Emp(11) has more than six characters. A value of "0000" with LbTab 940
                    ' suppresses the element.
                    If Len(Emp(11)) > 6 Then
                        Oude = Mid(Emp(11), 3, 4)
                        If Oude = "0000" And LbTab = "940" Then Vr = False
                    End If
                    If Vr Then
                        ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        ModLA.X = ModLA.X + "<Nat>"
                        If Len(Emp(11)) > 6 Then
                            Oude = Mid(Emp(11), 3, 4)
                            ' A zero, non-numeric or short nationality code is written as "1".
                            If Val(Oude) = 0 Then Oude = "1"
                        Else
                            Oude = "1"
                        End If

                        ModLA.X = ModLA.X + Trim(Oude)
                        ModLA.X = ModLA.X + "</Nat>"
                        ModLA.X = TekenCheck(ModLA.X, 4)
                        myStreamWriter.WriteLine(ModLA.X)
                        ModLA.CheckIso8859()
                    End If

                    Fase = 24
                    ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    ModLA.X = ModLA.X + "<Gesl>"
                    ' Sex is character 2 of Emp(11): V gives 2, M gives 1, any other letter
                    ' gives 0. A field of one character or less gives 9.
                    If Len(Emp(11)) > 1 Then
                        Oude = Mid(Emp(11), 2, 1)
                        If UCase(Oude) = "V" Then
                            Oude = "2"
                        ElseIf UCase(Oude) = "M" Then
                            Oude = "1"
                        Else
                            Oude = "0"
                        End If
                    Else
                        Oude = "9"
                    End If
                    Fase = 26
                    ModLA.X = ModLA.X + Trim(Oude)
                    ModLA.X = ModLA.X + "</Gesl>"
                    myStreamWriter.WriteLine(ModLA.X)
                    ModLA.CheckIso8859()

                    ' The address is treated as domestic when the upper-cased Emp(7) contains
                    ' NEDERLAND or "NL -". Anything else goes to the foreign branch, where the
                    ' first two characters of Emp(7) become the country code.
                    If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then
                        ' Adres Binnenland
                        BA = ""
                        Vr = True
                        ' Only for LbTab 940 does an empty street, house number, postcode or
                        ' city drop the whole address block. For every other LbTab the block
                        ' is written and the gaps are logged.
                        If Emp(3).Trim.Length = 0 And LbTab = "940" Then Vr = False 'Straat is leeg
                        If Emp(4).Trim.Length = 0 And LbTab = "940" Then Vr = False 'Huisnr is leeg
                        If Emp(5).Trim.Length = 0 And LbTab = "940" Then Vr = False ' pc is leeg
                        If Emp(6).Trim.Length = 0 And LbTab = "940" Then Vr = False ' woonpl is leeg
                        ' For LbTab 940 a malformed postcode also drops the block. The format
                        ' test is the same one applied after the Pc line below.
                        If Vr And LbTab = "940" Then
                            Oude2 = ""
                            For Posit = 1 To Len(Emp(5))
                                If Mid(Emp(5), Posit, 1) <> " " Then Oude2 = Oude2 + Mid(Emp(5), Posit, 1)
                            Next
                            Oude2 = Oude2 + "      "
                            Oude2 = Strings.Left(Oude2, 6)
                            Fout = 0
                            If Strings.Left(Oude2, 1) = "0" Then Fout = 1
                            For Posit = 1 To 4
                                ' Characters 1 to 4 must be ASCII digits (48 to 57) and 5 to 6
                                ' letters (65 to 90 after upper-casing), and the first digit
                                ' may not be 0. For example "1234 ab" passes as "1234ab",
                                ' while "0123AB" and "123ABC" fail.
                                If Asc(Mid$(Oude2, Posit, 1)) < 48 Or Asc(Mid$(Oude2, Posit, 1)) > 57 Then Fout = 1 ' not numeriek
                            Next
                            For Posit = 5 To 6
                                If Asc(UCase(Mid$(Oude2, Posit, 1))) < 65 Or Asc(UCase(Mid$(Oude2, Posit, 1))) > 90 Then Fout = 1 ' not aphabetisch
                            Next

                            If Fout = 1 Then Vr = False ' pc foutief
                        End If

                        If Vr Then
                            Fase = 28
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "<AdresBinnenland>"
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            ' naar 1.1.15 Fout in binnenl+nAdres
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ' Street is cut to 24 characters with a note in LL. The empty and
                            ' too-short checks that follow test the uncut Emp(3), not the
                            ' truncated value.
                            Oude = Emp(3)
                            If Len(Oude) > 24 Then
                                ModLA.LTe = "<Str> te lang (max 24). " + Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            End If
                            ModLA.X = ModLA.X + "<Str>" + Oude + "</Str>"
                            ModLA.X = TekenCheck(ModLA.X, 24)
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            If Len(Emp(3)) = 0 Then
                                ModLA.LTe = "FATAAL: GEEN STRAAT " + Emp(3)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            ElseIf Len(Emp(3)) < 2 Then
                                ModLA.LTe = "VERMOEDELIJK FOUT <Str> " + Emp(3)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.VermoedFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            ' Emp(4) is trimmed in place, so the shared array keeps the
                            ' trimmed house number.
                            Emp(4) = Trim$(Emp(4))
                            ' The separator is the first "-". A space is used only if there is
                            ' no hyphen, and "/" only if there is neither.
                            I = InStr(Emp(4), "-")
                            If I < 1 Then
                                I = InStr(Emp(4), " ")
                                If I < 1 Then I = InStr(Emp(4), "/")
                            End If
                            Oude = Emp(4)
                            Oude2 = ""
                            ' A separator at position 1 or not found leaves the whole field in
                            ' Oude with no suffix. Otherwise the part before the separator is
                            ' the number and the part after it is the suffix.
                            If I > 1 Then
                                Oude = Strings.Left(Emp(4), I - 1)
                                Oude2 = Strings.Right(Emp(4), Len(Emp(4)) - I)
                            End If
                            AN = ""
                            MN = ""
                            For I = 1 To Len(Oude)
                                If Asc(Mid(Oude, I, 1)) >= 48 And Asc(Mid(Oude, I, 1)) <= 57 Then
                                    AN = AN + Mid(Oude, I, 1) ' alle tekens lezen t/m spatie
                                Else
                                    MN = MN + Mid(Oude, I, 1)
                                End If
                            Next I
                            Oude = AN
                            ' The collected non-digits become the suffix only when the
                            ' separator gave none. For example "12bis" gives HuisNr 12 and
                            ' HuisNrToev bis, while "12-A" gives 12 and A.
                            If Oude2 = "" Then Oude2 = MN ' zet hnr toev gelijk. Voorbeeld  huisnummer = 12huisnummer toevoeging = bis
                            Fase = 30
                            ' The digit string is cut to five characters only outside LaSerie.
                            If Len(Oude) > 5 Then
                                ModLA.LTe = "<Huisnr> te lang (max 5). " + Oude
                                If Not ModLA.LaSerie Then
                                    Oude = Strings.Left(Oude, 5)
                                    LL.Items.Add(ModLA.LTe)
                                End If
                            End If
                            Fase = 31
                            ' Val(Oude) = 0 covers both no digits and a number of zero. In
                            ' that case the raw Emp(4) goes into LocOms instead of HuisNr, or,
                            ' if Emp(4) is empty, nothing is written and a suspected error is
                            ' logged.
                            If Val(Oude) <> 0 Then
                                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                                ModLA.X = ModLA.X + "<HuisNr>" + Oude + "</HuisNr>"
                                ModLA.X = TekenCheck(ModLA.X, 4)
                                myStreamWriter.WriteLine(ModLA.X)
                                ModLA.CheckIso8859()
                                Fase = 31
                                ' The suffix is capped at four characters and written only
                                ' when non-empty, after HuisNr.
                                If Len(Oude2) > 4 Then
                                    ModLA.LTe = "<HuisNrToev> te lang (max 4). " + Oude2
                                    Oude2 = Strings.Left(Oude2, 4)
                                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                End If
                                If Len(Oude2) > 0 Then
                                    ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                                    ModLA.X = ModLA.X + "<HuisNrToev>" + Oude2 + "</HuisNrToev>"
                                    ModLA.X = TekenCheck(ModLA.X, 4)
                                    myStreamWriter.WriteLine(ModLA.X)
                                    ModLA.CheckIso8859()
                                End If
                            Else
                                If Len(Emp(4)) > 0 Then
                                    ' geen huisnr. toev; nur straat
                                    Oude = Emp(4)
                                    If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
                                    ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                                    ModLA.X = ModLA.X + "<LocOms>" + Oude + "</LocOms>"
                                    ModLA.X = TekenCheck(ModLA.X, 35)
                                    myStreamWriter.WriteLine(ModLA.X)
                                    ModLA.CheckIso8859()
                                Else
                                    ModLA.LTe = "<Huisnr> heeft waarde NUL. Wordt overgeslagen. " + Oude
                                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                    ModLA.VermoedFout = True
                                    ModLA.Pft = ModLA.Pft + 1
                                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                                End If
                            End If

                            Fase = 32
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ' Spaces are removed from the postcode, which is then padded or
                            ' cut to exactly six characters and written upper-cased. The
                            ' format check runs after the line is written, so a bad postcode
                            ' is still in the file.
                            Oude2 = ""
                            For Posit = 1 To Len(Emp(5))
                                If Mid(Emp(5), Posit, 1) <> " " Then Oude2 = Oude2 + Mid(Emp(5), Posit, 1)
                            Next
                            Oude2 = Oude2 + "      "
                            Oude2 = Strings.Left(Oude2, 6)
                            ModLA.X = ModLA.X + "<Pc>" + UCase(Oude2) + "</Pc>"
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()

                            ' crct pc
                            Fase = 33
                            Fout = 0
                            ' Same rule as the check for LbTab 940, but a failure here is
                            ' fatal instead of dropping the block.
                            If Strings.Left(Oude2, 1) = "0" Then Fout = 1
                            For Posit = 1 To 4
                                If Asc(Mid$(Oude2, Posit, 1)) < 48 Or Asc(Mid$(Oude2, Posit, 1)) > 57 Then Fout = 1 ' not numeriek
                            Next
                            For Posit = 5 To 6
                                If Asc(UCase(Mid$(Oude2, Posit, 1))) < 65 Or Asc(UCase(Mid$(Oude2, Posit, 1))) > 90 Then Fout = 1 ' not aphabetisch
                            Next
                            If Fout = 1 Then
                                ModLA.LTe = "FATAAL: Postcode = " + Oude2
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            Fase = 34
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ' City is cut to 24 characters. An empty city is fatal, but the
                            ' Woonpl element is still written empty.
                            Oude = Emp(6)
                            If Len(Oude) > 24 Then
                                ModLA.LTe = "<Woonpl> te lang (max 24). " + Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            End If
                            If Len(Oude) = 0 Then
                                ModLA.LTe = "FATAAL: GEEN WOONPLAATS "
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            Fase = 35
                            ModLA.X = ModLA.X + "<Woonpl>" + Oude + "</Woonpl>"
                            ModLA.X = TekenCheck(ModLA.X, 24)
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            Fase = 36
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "</AdresBinnenland>"
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                        End If

                    Else
                        ' Adres buitenland
                        BA = ""
                        ' The same presence rule as the domestic branch. The foreign address
                        ' has no postcode format check.
                        Vr = True
                        If Emp(3).Trim.Length = 0 And LbTab = "940" Then Vr = False 'Straat is leeg
                        If Emp(4).Trim.Length = 0 And LbTab = "940" Then Vr = False 'Huisnr is leeg
                        If Emp(5).Trim.Length = 0 And LbTab = "940" Then Vr = False ' pc is leeg
                        If Emp(6).Trim.Length = 0 And LbTab = "940" Then Vr = False ' woonpl is leeg
                        If Vr Then
                            Fase = 40
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "<AdresBuitenland>"
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            ' naar 1.1.15 Fout in binnenl+nAdres
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            Oude = Emp(3)

                            If Len(Oude) > 24 Then
                                ModLA.LTe = "<Str> te lang (max 24). " + Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            End If
                            ' Fatal only when the street is empty. The foreign branch has no
                            ' too-short check.
                            If Len(Emp(3)) = 0 Then
                                ModLA.LTe = "FATAAL: GEEN STRAAT " + Emp(3)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            ModLA.X = ModLA.X + "<Str>" + Oude + "</Str>"
                            ModLA.X = TekenCheck(ModLA.X, 24)
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            ' The foreign house number is the raw Emp(4), up to nine
                            ' characters, with no split into number and suffix.
                            Oude = Emp(4)
                            If Len(Oude) > 9 Then
                                ModLA.LTe = "<Huisnr> te lang (max 9). " + Oude
                                Oude = Strings.Left(Oude, 9)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            End If
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "<HuisNr>" + Oude + "</HuisNr>"
                            ModLA.X = TekenCheck(ModLA.X, 9)
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            Fase = 42
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ' The foreign postcode is the raw Emp(5), up to nine characters,
                            ' not upper-cased and not format-checked.
                            Oude = Emp(5)
                            If Len(Oude) > 9 Then
                                ModLA.LTe = "<Pc> te lang (max 9). " + Oude
                                Oude = Strings.Left(Oude, 9)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            End If
                            ModLA.X = ModLA.X + "<Pc>" + Oude + "</Pc>"
                            ModLA.X = TekenCheck(ModLA.X, 9)
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            Fase = 44
                            Oude = Emp(6)
                            If Len(Oude) > 24 Then
                                ModLA.LTe = "<Woonpl> te lang (max 24). " + Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                            End If
                            If Len(Emp(6)) = 0 Then
                                ModLA.LTe = "FATAAL: GEEN WOONPLAATS " + Emp(6)
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "<Woonpl>" + Oude + "</Woonpl>"
                            ModLA.X = TekenCheck(ModLA.X, 24)
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                            ' The country code is the first two characters of Emp(7),
                            ' upper-cased and padded with spaces.
                            Oude = UCase(Strings.Left(Emp(7) + "  ", 2))
                            If Oude = "CS" Then ' servie en montenegro is gesplitst
                                ModLA.LTe = "FOUT <LandCd> " + Oude + " Servie en Montenegro gesplitst"
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.VermoedFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            ' AN is replaced by BQ before the check and before writing.
                            If Oude = "AN" Then Oude = "BQ"
                            ' Because of the padding, Oude always has two characters, so this
                            ' fires when the first two characters of Emp(7) are blank. A blank
                            ' LandCd element is still written.
                            If Len(Oude) <> 2 Or Oude = "  " Then
                                ModLA.LTe = "FATAAL: FOUTE OF GEEN LANDCODE " + Oude
                                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                                ModLA.FataalFout = True
                                ModLA.Pft = ModLA.Pft + 1
                                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                            End If
                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "<LandCd>" + UCase(Oude) + "</LandCd>"
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()

                            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                            ModLA.X = ModLA.X + "</AdresBuitenland>"
                            myStreamWriter.WriteLine(ModLA.X)
                            ModLA.CheckIso8859()
                        End If
                    End If
                    ' Closes the person element opened at the start of the full person block.
                    ' The address was either written completely or left out entirely.
                    Fase = 50
                    ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
                    ModLA.X = ModLA.X + "</NatuurlijkPersoon>"
                    myStreamWriter.WriteLine(ModLA.X)
                    ModLA.CheckIso8859()
                End If
            End If
            ' ga hiermee door naar 1.1.41
            Fase = 52

            ' Inkomstenperiode is written in every mode, including correction and the
            ' anonymous case.
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
            ModLA.X = ModLA.X + "<Inkomstenperiode>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            Fase = 54
            Vr = True
            ' als datum uit dienst leeg is, dan moet een datum in dienst = later dan eind tv
            Getal = DateDiff("n", CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(ModLA.LaTV(Gtv, 0), "00/00/0000"))
            ' This DateDiff counts minutes, so only the sign matters. A positive Getal means
            ' the start date lies before the period start LaTV(Gtv, 0).
            If Getal > 0 Then Vr = False
            If Vr Then
                Getal = DateDiff("n", CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(ModLA.LaTV(Gtv, 1), "00/00/0000"))
                If Getal < 0 Then Vr = False ' beide naar binnen(oud en nieuw)
            End If
            ' DatAanv is the employment start date when it lies inside the period, and the
            ' period start otherwise. For example, a start on day 15 of a period running from
            ' day 1 to day 31 gives day 15, and a start in an earlier period gives day 1.
            If Vr Then
                Oude = Strings.Right(Did(EN, Gtv), 4) + "-" + Mid(Did(EN, Gtv), 4, 2) + "-" + Strings.Left(Did(EN, Gtv), 2)
            Else
                Oude = Strings.Right(ModLA.LaTV(Gtv, 0), 4) + "-" + Mid(ModLA.LaTV(Gtv, 0), 4, 2) + "-" + Strings.Left(ModLA.LaTV(Gtv, 0), 2)
            End If

            Fase = 56
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab   ' correct lijn nu
            ModLA.X = ModLA.X + "<DatAanv>" + Oude + "</DatAanv>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            ' The income code comes from Emp(70) as an integer, is turned into a string, and
            ' 12 is mapped to 15.
            I = ConvertToInt32(Emp(70))
            De12 = IntegerToString(I)
            If De12 = "12" Then De12 = "15"

            Fase = 581
            ' FOUT and Fout are the same variable. It starts at 1 and is cleared only when
            ' De12 is in CheckLijst6.
            FOUT = 1

            Dim CheckLijst6() As String = {"11", "13", "14", "15", "17", "18",
                "21", "22", "23", "24", "31", "32", "33", "34", "35",
                "36", "37", "38", "39", "40", "42", "43", "44", "45",
                "46", "50", "52", "54", "55", "56", "57", "58", "59",
                "60", "61", "62", "63"}
            If CheckLijst6.Contains(De12) Then FOUT = 0
            Fase = 56
            ' Any code outside CheckLijst6, including 0 from an empty Emp(70), falls back to
            ' 15.
            If Fout = 1 Then ' combinate niet gevonden in de lijst
                De12 = "15"
                Fout = 0
            End If

            Fase = 571

            ' 1.1.5 nieuw
            If De12 = "17" Or De12 = "22" Or De12 = "23" Or De12 = "24" Or De12 = "31" Or De12 = "32" _
                Or De12 = "33" Or De12 = "34" Or De12 = "35" Or De12 = "36" Or De12 = "37" Or
                        De12 = "38" Or De12 = "39" Or De12 = "40" Or De12 = "42" Or De12 = "43" Or
                        De12 = "45" Or De12 = "46" Or De12 = "50" Or De12 = "52" Or De12 = "54" Or
                        De12 = "55" Or De12 = "56" Or De12 = "57" Or De12 = "58" Or De12 = "59" Or
                        De12 = "60" Or De12 = "61" Or De12 = "62" Or De12 = "63" Then
                ' Conditie1512 and Conditie1513 are set together from the same code list. They
                ' suppress CdAard and CdBepTd below.
                Conditie1512 = True
                Conditie1513 = True
            Else
                Conditie1512 = False
                Conditie1513 = False
            End If

            Fase = 572
            If De12 = "21" Or
                        De12 = "23" Or De12 = "24" Or De12 = "31" Or De12 = "32" Or
                        De12 = "33" Or De12 = "34" Or De12 = "35" Or De12 = "36" Or De12 = "37" Or
                        De12 = "38" Or De12 = "39" Or De12 = "40" Or De12 = "42" Or De12 = "43" Or
                        De12 = "45" Or De12 = "46" Or De12 = "50" Or De12 = "52" Or De12 = "54" Or
                        De12 = "55" Or De12 = "56" Or De12 = "57" Or De12 = "58" Or De12 = "59" Or
                        De12 = "60" Or De12 = "61" Or De12 = "62" Or De12 = "63" Then
                ' Conditie1514 suppresses the CAO element.
                Conditie1514 = True
            Else
                Conditie1514 = False
            End If
            ' begin 1.1.34
            'Conditie 1704
            ' leg opbrengsten overwerk vast
            Fase = 573
            ' Overtime for the period is accepted only with codes 11, 13, 15 or 17. Any other
            ' code is fatal and sets Conditie1704, which this method only ever sets to True.
            If ModLA.LnOwrk(1, ModLA.EN, Gtv) > 0 Then
                If De12 = "11" Or De12 = "13" Or De12 = "15" Or De12 = "17" Then
                    ' jammer geen goede foutmelding
                Else
                    Conditie1704 = True
                    ModLA.LTe = "FATAAL. Er is overwerk bij Inkomenscode  " + De12
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    ModLA.FataalFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                End If
            End If


            ' tot 1.1.41
            Fase = 574
            ' Be marks codes for which insurance flags set to J in DivCod produce the L0057,
            ' L0058 and L0059 warnings further on. Be is never assigned False, so it keeps its
            ' default when no code matches.
            If De12 = "17" Or De12 = "34" Or De12 = "36" Or De12 = "37" _
                Or De12 = "42" Or De12 = "43" Or De12 = "45" Or _
                De12 = "52" Or De12 = "21" Or De12 = "22" Or De12 = "23" _
                Or De12 = "24" Or De12 = "55" Or De12 = "56" Or De12 = "57" Or De12 = "59" _
                Or De12 = "60" Or De12 = "61" Then
                Be = True
            End If

            '  begin 1.1.37
            Fase = 575
            ' A carried amount in VerrArbKrt with a code other than 11, 13, 15, 17, 31 or 33
            ' is only a warning. VermoedFout is raised either way.
            If ModLA.VerrArbKrt(1, ModLA.EN, Gtv) > 0 Then
                If Not (De12 = "11" Or De12 = "13" Or De12 = "15" Or De12 = "17" Or De12 = "31" Or De12 = "33") Then
                    ModLA.LTe = "WAARSCHUWING C1730: Combinatie Inkomenscode (" + De12 + ") en arbeidskorting (" + ModLA.Mooigetal(ModLA.VerrArbKrt(1, ModLA.EN, Gtv)) + ") mag niet. Dit wordt binnenkort afgekeurd."
                    If Not ModLA.LaSerie Then
                        LL.Items.Add(ModLA.LTe)
                        ModLA.VermoedFout = True
                    End If
                    ModLA.VermoedFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe

                End If
            End If
            Fase = 579
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ' SrtIV is written only after De12 has been normalised, so the file never holds a
            ' code outside CheckLijst6.
            ModLA.X = ModLA.X + "<SrtIV>" + De12 + "</SrtIV>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            Fase = 58 'nieuwe correcties 16/2/1015
            ' CdAardArbVerh stays "0" when Conditie1512 is set, and that also keeps the
            ' FsIndFZ step from running.
            CdAardArbVerh = "0"
            If Not Conditie1512 Then
                CdAardArbVerh = AardArbeidsverhouding(Emp(40))
                ' A two-character result with a leading zero loses it, so "01" becomes "1" and
                ' "11" stays "11".
                If CdAardArbVerh.Substring(0, 1) = "0" And CdAardArbVerh.Length = 2 Then CdAardArbVerh = CdAardArbVerh.Substring(1)

                Fase = 59
                ' For codes 17 and 13 the value is forced to 1 after a note. For 13 the note
                ' wording is the same as for 17.
                If De12 = "17" And CdAardArbVerh <> "1" Then
                    ModLA.LTe = "Fout. Voor een directeur mag alleen Code Aard Arbeidsverhouding 1 aangegeven worden.  Dit wordt aangepast."
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    CdAardArbVerh = "1" ' was geen
                End If
                Fase = 61
                If De12 = "13" And CdAardArbVerh <> "1" Then
                    ModLA.LTe = "Fout. Voor een directeur mag alleen Code Aard Arbeidsverhouding 1 aangegeven worden.  Dit wordt aangepast."
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    CdAardArbVerh = "1" ' was geen
                End If
                Fase = 60
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<CdAard>" + CdAardArbVerh + "</CdAard>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 62

            ' waf & waz & ww
            I = sociaalInformatie.invloedVerzekeringsPlicht
            ' invloedVerzekeringsPlicht maps 1, 2, 4 and 5 to A, B, D and E. Any other value
            ' gives X, which suppresses CdInvlVpl.
            Oude = ""
            If I = 1 Then Oude = "A"
            If I = 2 Then Oude = "B"
            If I = 4 Then Oude = "D"
            If I = 5 Then Oude = "E"
            If Oude = "" Then Oude = "X"
            If EN = 3 Then Fase = 123
            ' DivCod characters 27 to 28 and 29 to 30 are read as numbers. Unless the first
            ' pair is 11 or 15, a second pair of 7 or 79 also suppresses the element.
            If Val(Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 27, 2)) <> 11 And Val(Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 27, 2)) <> 15 Then
                If Val(Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 29, 2)) = 7 Or Val(Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 29, 2)) = 79 Then Oude = "X"
            End If
            Fase = 64 'was 60
            If Oude <> "X" Then
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<CdInvlVpl>" + Oude + "</CdInvlVpl>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 66
            'nieuwe correcties 16/2/1015
            If Not Conditie1513 Then
                ' cdbeptd correcte duur bep. tijd BEP of ONB
                If sociaalInformatie.contractDuur = 1 Then
                    ' contractDuur 1 gives B and any other value gives O. The element is
                    ' written only when Conditie1513 is not set.
                    Oude = "B"
                Else
                    Oude = "O"
                End If

                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<CdBepTd>" + Oude + "</CdBepTd>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If

            Fase = 68
            'nieuwe correcties 16/2/1015
            If CdAardArbVerh = "11" And Not IVIDatumEinde Then
                ' FsIndFZ applies only when CdAard is 11 and no DatEind was written. Emp(42)
                ' values 0 to 6 pass through unchanged, 7 to 9 become 17 to 19, and 10 to 13
                ' become 38, 40, 41 and 42. Anything above 13 becomes 0, so 10 is written as
                ' 38.
                I = ConvertToInt32(Emp(42))
                Ulk = 0
                If I < 7 Then Ulk = I
                If I = 7 Then Ulk = 17
                If I = 8 Then Ulk = 18
                If I = 9 Then Ulk = 19
                If I = 10 Then Ulk = 38
                If I = 11 Then Ulk = 40
                If I = 12 Then Ulk = 41
                If I = 13 Then Ulk = 42
                If Ulk < 0 Then Ulk = 0
                Oude = IntegerToString(Ulk)
                ' A zero phase is fatal, yet FsIndFZ is still written with 0.
                If Val(Oude) = 0 Then
                    ModLA.LTe = "FATAAL. CODE Fase Indeling F&Z is 0.  "
                    ModLA.LTe = ModLA.LTe + "Vul bij werknemer deze waarde in. DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    ModLA.FataalFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                End If
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<FsIndFZ>" + Oude + "</FsIndFZ>"

                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If

            ' waarom nog deel cao nummer uit defwhn melden?
            If Not Conditie1514 Then
                Fase = 72
                ' CAO source is the trimmed Emp(45). When a hyphen sits past position 2, the
                ' code is cut to end two characters before it, which drops the space in front
                ' of the hyphen.
                Dim S1 As String = Trim(Emp(45))
                I = InStr(S1, "-")
                ' For example, in "1234 - text" the hyphen is at position 6, so Left(S1, 4)
                ' gives "1234".
                If I > 2 Then
                    S1 = Strings.Left(S1, I - 2)
                End If
                ' An empty field gives 9999, which is written without a lookup.
                If S1.Length = 0 Then S1 = "9999"
                If S1 <> "9999" Then
                    I = 0
                    FOUT = 1
                    ' A linear search of Cao(1) to Cao(CaoLaatste) by prefix. The code is
                    ' accepted when any entry starts with it, so a short code can match a
                    ' longer entry.
                    While I < CaoLaatste
                        I = I + 1
                        If Strings.Left(Cao(I), Len(S1)) = S1 Then
                            FOUT = 0
                            Exit While
                        End If
                    End While
                    If FOUT = 1 Then
                        ' An unknown code is only a warning and is replaced by 9999.
                        ' VermoedFout is not raised here.
                        ModLA.LTe = "WAARSCHUWING: Code CAO bestaat niet (meer). Gezet op 9999."
                        If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                        ModLA.Pft = ModLA.Pft + 1
                        If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                        S1 = "9999"
                    End If
                End If
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<CAO>" + S1 + "</CAO>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 104
            ' Characters 23 to 26 of DivCod are four on/off flags. This block runs when any of
            ' them is "1", and each check can clear all four by overwriting them with "0000"
            ' in DivCod itself.
            If InStr(Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 23, 4), "1") > 0 Then ' c1828-1831 loonkostenvoordeel check

                Fase = 1829

                ' The flags are cleared when the code is not 11, 13, 15 or 31 and none of
                ' DivCod characters 5, 6 or 7 is J.
                If De12 <> "11" And De12 <> "13" And De12 <> "15" _
                              And De12 <> "31" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 7, 1) <> "J" _
                              And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 6, 1) <> "J" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 5, 1) <> "J" Then

                    ' The change is made in ModLA.DivCod, so the writes below and any later
                    ' reader of DivCod see the cleared flags. These CONTROLE notes go to LL
                    ' even in LaSerie.
                    ModLA.DivCod(1, ModLA.EN, Gtv) = VervangDeelString(ModLA.DivCod(1, ModLA.EN, Gtv), 23, "0000")
                    ModLA.LTe = "CONTROLE L1829 zet loonkostenvoordeel uit."
                    LL.Items.Add(ModLA.LTe)
                End If
                Fase = 1830
                ' AowerBijInDienst is called with an empty argument and then with the period
                ' start. A True result from either call clears all four flags.
                If AowerBijInDienst("") Then
                    ModLA.DivCod(1, ModLA.EN, Gtv) = VervangDeelString(ModLA.DivCod(1, ModLA.EN, Gtv), 23, "0000")
                    ModLA.LTe = "CONTROLE L1830 zet loonkostenvoordeel uit: Aower op datum in dienst."
                    LL.Items.Add(ModLA.LTe)
                End If
                '1831
                Fase = 1831
                Oude = Emp(10)
                If AowerBijInDienst(ModLA.LaTV(Gtv, 0)) Then
                    ModLA.DivCod(1, ModLA.EN, Gtv) = VervangDeelString(ModLA.DivCod(1, ModLA.EN, Gtv), 23, "0000")
                    ModLA.LTe = "CONTROLE L1831 zet loonkostenvoordeel uit: Aower op datum aanvang tijdvak."
                    LL.Items.Add(ModLA.LTe)
                End If
            End If
            Fase = 108
            '1828
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 23, 1) = "1" And LeeftijdOpDatum(Emp(10), Emp(14)) < 56 Then
                ModLA.DivCod(1, ModLA.EN, Gtv) = VervangDeelString(ModLA.DivCod(1, ModLA.EN, Gtv), 23, "0")
                ModLA.LTe = "CONTROLE L1828 zet loonkostenvoordeel uit: leeftijd bij indiensttreding < 56."
                LL.Items.Add(ModLA.LTe)
            End If
            Fase = 154

            ' The four indicators are written only after all clearing checks, so a cleared
            ' flag produces no element.
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 23, 1) = "1" Then
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<IndAvrLkvOudrWn>J</IndAvrLkvOudrWn>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 156
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 24, 1) = "1" Then
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<IndAvrLkvAgWn>J</IndAvrLkvAgWn>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 158
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 25, 1) = "1" Then
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<IndAvrLkvDgBafSb>J</IndAvrLkvDgBafSb>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 160
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 26, 1) = "1" Then
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                ModLA.X = ModLA.X + "<IndAvrLkvHpAgWn>J</IndAvrLkvHpAgWn>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If
            Fase = 76
            '1.1.23
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ' IndLhKort is J when the first character of DivCod is J, and N for anything else.
            If Strings.Left(ModLA.DivCod(1, ModLA.EN, Gtv), 1) = "J" Then
                Oude = "J"
            Else
                Oude = "N"
            End If
            ModLA.X = ModLA.X + "<IndLhKort>" + Oude + "</IndLhKort>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            Fase = 80
            ' 1.1.17.4 afbouw vo
            Oude = Strings.Left(Emp(58), 1)
            ' The shifts run from 6 down to 4 so that each value moves up only once. In the
            ' opposite order, a 4 would become 5, then 6, then 7.
            If Oude = "6" Then Oude = "7"
            If Oude = "5" Then Oude = "6"
            If Oude = "4" Then Oude = "5"

            ' afbouw vo   1.1.7 drop down
            If Val(Oude) > 0 And Val(Oude) <> 4 And Val(Oude) < 8 _
                And ModLA.PrGebrAut(1, ModLA.EN, Gtv) = 0 Then
                ' CdRdnGnBijt is written only for a value between 1 and 7 other than 4, and
                ' only when PrGebrAut for the period is zero.
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab  ' de eerste lijn
                ModLA.X = ModLA.X + "<CdRdnGnBijt>" + Oude + "</CdRdnGnBijt>"       ' van dit deel
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            End If

            Fase = 82
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ' LbTab is read again from DivCod before being written, so it does not depend on
            ' the anonymous and BSN branches above having run.
            LbTab = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 2, 3)
            ModLA.X = ModLA.X + "<LbTab>" + LbTab + "</LbTab>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            ' EmpIsVerz is cleared here and raised when any of the WAO, WW or ZW characters
            ' (DivCod 5, 6, 7) is J.
            ModLA.EmpIsVerz = False
            Fase = 84
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ' ww wao zw
            ModLA.X = ModLA.X + "<IndWAO>" + Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 5, 1) + "</IndWAO>"
            ' Each insurance flag set to J with a Be code is only a warning. The flag is
            ' written as it stands in DivCod.
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 5, 1) = "J" And Be Then
                ModLA.LTe = "WAARSCHUWING L0057: Inkomenscode " + De12 + " en wel verzekerd WAO mag niet. Dit wordt binnenkort afgekeurd."
                If Not ModLA.LaSerie Then
                    LL.Items.Add(ModLA.LTe)
                    ModLA.VermoedFout = True
                End If
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            ' Character 22 of DivCod equal to A together with a J flag gives a warning that
            ' names the case as possibly correct.
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 5, 1) = "J" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 22, 1) = "A" Then
                ModLA.LTe = "WAARSCHUWING: Aower en verzekerd Wao staat aan. (kan goed zijn in maand waarin aow-er wordt)"
                If Not ModLA.LaSerie Then
                    LL.Items.Add(ModLA.LTe)
                    ModLA.VermoedFout = True
                End If
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 5, 1) = "J" Then ModLA.EmpIsVerz = True
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            Fase = 87
            'IndSectorpremie
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<IndWW>" + Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 6, 1) + "</IndWW>"
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 6, 1) = "J" And Be Then
                ModLA.LTe = "WAARSCHUWING L0058: Inkomenscode " + De12 + " en wel verzekerd Sectorpremie mag niet. Dit wordt binnenkort afgekeurd."
                If Not ModLA.LaSerie Then
                    LL.Items.Add(ModLA.LTe)
                    ModLA.VermoedFout = True
                End If
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 6, 1) = "J" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 22, 1) = "A" Then
                ModLA.LTe = "WAARSCHUWING: Aower en verzekerd Awf staat aan. (kan goed zijn in maand waarin aow-er wordt)"
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 6, 1) = "J" Then ModLA.EmpIsVerz = True
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            ' WAO and WW set to J while ZW is N is warned about. The period number is shown as
            ' Gtv + 1.
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 6, 1) = "J" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 5, 1) = "J" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 7, 1) = "N" Then
                ModLA.LTe = "WAARSCHUWING: Periode " + (Gtv + 1).ToString + " Wao en Awf (ww) staan aan en ZW staat uit.  Dat kan haast niet goed zijn. Controleer bij Werknemer > Instelling > Werknemersverz. En doe de boeking over. "
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            Fase = 88
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<IndZW>" + Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 7, 1) + "</IndZW>"

            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 7, 1) = "J" And Be Then
                ModLA.LTe = "WAARSCHUWING L0059: Inkomenscode " + De12 + " en wel verzekerd ZW mag niet. Dit wordt binnenkort afgekeurd."
                If Not ModLA.LaSerie Then
                    LL.Items.Add(ModLA.LTe)
                    ModLA.VermoedFout = True
                End If
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If

            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 7, 1) = "J" Then ModLA.EmpIsVerz = True
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            '1736
            Fase = 88
            'einde ZW
            Fase = 90

            ' The Zvw code is character 8 of DivCod, upper-cased. A letter outside A, B, G, H,
            ' I, K, L, M, N is warned about, and the raw character is still written.
            Oude = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 8, 1)
            Oude = UCase(Oude)

            If Oude <> "A" And Oude <> "B" And Oude <> "G" And Oude <> "H" And
                            Oude <> "I" And Oude <> "K" And Oude <> "K" And
                            Oude <> "L" And Oude <> "M" And Oude <> "N" Then
                ModLA.LTe = "WAARSCHUWING. CODE ZVW IS ONGELDIG: " + Oude
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.VermoedFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            ' correcties
            If Oude = "G" Then
                ' Code G is accepted only with LbTab 221, 224 or 225, and code H only with
                ' 220. Any other combination is fatal.
                LbTab = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 2, 3)
                If LbTab <> "221" And LbTab <> "224" And LbTab <> "225" Then
                    ModLA.LTe = "FATAAL. CODE ZVW-M IN COMBINATIE MET CODE TABEL IS ONGELDIG:  " + LbTab
                    ModLA.LTe = ModLA.LTe + "DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    ModLA.FataalFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                End If
            ElseIf Oude = "H" Then
                LbTab = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 2, 3)
                If LbTab <> "220" Then
                    ModLA.LTe = "FATAAL. CODE ZVW-N IN COMBINATIE MET CODE TABEL IS ONGELDIG:  " + LbTab
                    ModLA.LTe = ModLA.LTe + "DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    ModLA.FataalFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                End If
            End If

            ' A nonzero BijdrZvw is allowed only with code M, and a nonzero WghZvw only with a
            ' code other than M. Both nonzero at once is fatal in any case.
            If Mid$(UCase(ModLA.DivCod(1, ModLA.EN, Gtv)), 8, 1) <> "M" And ModLA.BijdrZvw(1, ModLA.EN, Gtv) <> 0 Then
                ModLA.LTe = "FATAAL. BIJ CODE ZVW ONGELIJK AAN M KAN GEEN BIJDRAGE ZVW (bijv DGA met WgHeffingZvw)" + CStr(ModLA.BijdrZvw(1, ModLA.EN, Gtv))
                ModLA.LTe = ModLA.LTe + "  DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.FataalFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe

            End If
            If Mid$(UCase(ModLA.DivCod(1, ModLA.EN, Gtv)), 8, 1) = "M" And ModLA.WghZvw(1, ModLA.EN, Gtv) <> 0 Then
                ModLA.LTe = "FATAAL. BIJ CODE ZVW-M KAN GEEN WGHEFFING ZVW (bijv DGA kan geen WgHeffingZvw)" + CStr(ModLA.WghZvw(1, ModLA.EN, Gtv))
                ModLA.LTe = ModLA.LTe + "  DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.FataalFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If
            If ModLA.WghZvw(1, ModLA.EN, Gtv) <> 0 And ModLA.BijdrZvw(1, ModLA.EN, Gtv) <> 0 Then
                ModLA.LTe = "FATAAL. Tegelijk ZvwBijdrage " + CStr(ModLA.BijdrZvw(1, ModLA.EN, Gtv))
                ModLA.LTe = ModLA.LTe + "  en Wgdeel Zvw kan niet. " + CStr(ModLA.WghZvw(1, ModLA.EN, Gtv))
                If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                ModLA.FataalFout = True
                ModLA.Pft = ModLA.Pft + 1
                If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
            End If

            Fase = 901
            ' For codes K, L, M and N, LbTab must start with 0, 3 or 7, or be one of the
            ' listed values. Otherwise it is fatal, with the employee and period number in the
            ' message.
            CdZvW = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 8, 1)
            If CdZvW = "K" Or CdZvW = "L" Or CdZvW = "M" Or CdZvW = "N" Then
                If LbTab.Substring(0, 1) <> "0" And LbTab.Substring(0, 1) <> "3" And LbTab.Substring(0, 1) <> "7" _
                        And LbTab <> "210" And LbTab <> "226" And LbTab <> "250" And LbTab <> "940" And LbTab <> "950" _
                        And LbTab <> "999" Then
                    ModLA.LTe = "FATAAL. Code Zvw = K of L of M of N en dat combineert niet met de Code LBtabel (foutcode 0019): " _
                    + " Lbtab= " + LbTab + " Emp=" + EN.ToString + " Periode= " + (Gtv + 1).ToString
                    ModLA.LTe = ModLA.LTe + " Advies: controleer Werknemer > Fiscaal > Bijz Instellingen > Bijz Categorien. Bij B mag geen Zvw."
                    If Not ModLA.LaSerie Then LL.Items.Add(ModLA.LTe)
                    ModLA.FataalFout = True
                    ModLA.Pft = ModLA.Pft + 1
                    If ModLA.Pft <= 20 Then ModLA.PrFouten(Pft) = EmpDex(ModLA.EmpT) + "  " + ModLA.LTe
                End If
            End If
            'EINDE ZVWP
            Fase = 91
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<CdZvw>" + Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 8, 1) + "</CdZvw>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()
            Fase = 92
            ' For periods ending after the fixed cutoff date, IndVakBn is always N. Before it,
            ' the value is character 10 of DivCod.
            If CDatum(ModLA.LaTV(Gtv, 1), "00/00/0000") > CDatum("22/05/2016", "00/00/0000") Then
                Oude = "N"
            Else
                Oude = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 10, 1) ' IndWgaVakBn B
            End If

            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<IndVakBn>" + Oude + "</IndVakBn>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            Fase = 94
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ' IndSA71 and IndSA72 are always written as N, with no input consulted.
            ModLA.X = ModLA.X + "<IndSA71>N</IndSA71>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            Fase = 96
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<IndSA72>N</IndSA72>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            Fase = 100
            ' IndSA03 is character 16 of DivCod, written as it stands.
            Oude = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 16, 1)
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ModLA.X = ModLA.X + "<IndSA03>" + Oude + "</IndSA03>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

            Fase = 102
            ' CdIncInkVerm is written from character 9 of DivCod unless that character is "-"
            ' or "B".
            If Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 9, 1) <> "-" And Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 9, 1) <> "B" Then
                Oude = Mid$(ModLA.DivCod(1, ModLA.EN, Gtv), 9, 1)
                ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab 'zelfde lijn
                ModLA.X = ModLA.X + "<CdIncInkVerm>" + Oude + "</CdIncInkVerm>"
                myStreamWriter.WriteLine(ModLA.X)
                ModLA.CheckIso8859()
            Else
                Oude = ""
            End If
            Fase = 199
            ' Closes Inkomstenperiode. The enclosing section element opened at the start is
            ' not closed in this method.
            ModLA.X = vbTab + vbTab + vbTab + vbTab + vbTab		  ' correct lijn nu
            ModLA.X = ModLA.X + "</Inkomstenperiode>"
            myStreamWriter.WriteLine(ModLA.X)
            ModLA.CheckIso8859()

        Catch ex As Exception
            ' ErModule names this routine for ErPres.
            ErModule = "LA(dn) - FrmLog3 - Sub LaInkVerhInit"
            ErPres()
        End Try
    End Sub

End Class
