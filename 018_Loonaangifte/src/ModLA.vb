' Holds the shared state of the wage-tax return and the helpers the forms call: period tables,
' per-employee counters, warnings, XML reading, reference building and a SEPA payment file.
' LeesXML reads a declared return line by line into Ber; ZoekInX and XWaarde pick tag values out
' of those lines; EindhTellen stores them as declared amounts for one period. AlleVarLeeg resets
' most of this state, so a new return starts after it runs. The reference layout in XKenmerk feeds
' Betaalkenmerk and decides which files Indexeer picks up.
Imports System.IO
Imports LogiSal.GeneralFunctions

''' <summary>
''' Globale gegevens en hulproutines van de loonaangifte. Arrays met eerste index 0 = aangegeven
''' (historie), 1 = huidige boekingen; daarna werknemer (0 = totaal) en tijdvak.
''' </summary>
Public Module ModLA
    'tijdvak en keuzes
    Public AangifteTijdvak As Integer
    Public XmlAangTijdvak As String = ""
    Public XmlAangTijdvakCorr As String = ""
    Public XOpslagVolgNr As String = ""
    Public JaarCorr, AllTheWay, L1Fataal, XMLBapi, XMLmaken, Officieel As Boolean
    ''' <summary>
    ''' LaTV(period, 0) is the start date and LaTV(period, 1) the end date, both as dd-mm-jjjj.
    ''' Periods 0 to 12 allow up to thirteen four-week periods.
    ''' </summary>
    Public LaTV(12, 1) As String
    Public tijdVak(13), vla(12), HJ(2) As String
    Public JaarWasJ As String = ""
    Public DatAanvTv As String = ""
    Public DatEindTv As String = ""
    ''' <summary>
    ''' XLHs uses slots 1 to 100; slot 0 stays unused.
    ''' </summary>
    Public XLHs(100) As String
    Public XLHlaatste As Integer
    Public LaPaKeuze As String = ""
    Public CumulatiefLA, JopBel, VanHist, LaSerie As Boolean
    Public JopWgLaatste As Integer
    Public Jaar As String = ""
    Public WgNaam As String = ""

    'fouten en meldingen
    Public FataalFout, VermoedFout, TellingFout As Boolean
    ''' <summary>
    ''' Pft counts every warning, but PrFouten keeps only the first 20, in slots 1 to 20.
    ''' </summary>
    Public Pft As Integer
    Public PrFouten(20) As String
    Public LTe As String = ""
    Public Oude2 As String = ""
    Public MessKop As String = ""
    Public MessBody As String = ""
    Public Antw As System.Windows.Forms.DialogResult
    Public InpBoxDefault As String = ""
    Public InpBoxAntw As String = ""
    Public SjowLevNiet, LaXmlGemaakt, Tweedekeer, VerschilTell, NULversie As Boolean
    Public ErIsEenVerz, DezeEmpIsUitDienst, EmpIsVerz, JeZitInCorr, HistTelCorr, VasteLbTab As Boolean

    'tellers per werknemer en tijdvak
    Public LnLbPh(1, 9999, 12), LnSV(1, 9999, 12), LnTabBB(1, 9999, 12), VakBsl(1, 9999, 12) As Double
    Public OpgRchtVakbsl(1, 9999, 12), ExtrSal(1, 9999, 12), VerstrAanv(1, 9999, 12), OpgRchtExtrSal(1, 9999, 12) As Double
    Public LnInGld(1, 9999, 12), WrdLn(1, 9999, 12), LnOwrk(1, 9999, 12), IngLbPh(1, 9999, 12) As Double
    Public PrWAOAof(1, 9999, 12), PrWgaWhk(1, 9999, 12), PrAwf(1, 9999, 12), GrWAOAof(1, 9999, 12) As Double
    Public GrPMA(1, 9999, 12), GrWgaWhk(1, 9999, 12), GrAwf(1, 9999, 12), PrUFO(1, 9999, 12), GrUFO(1, 9999, 12) As Double
    Public BijdrZvw(1, 9999, 12), GrBijdrZvw(1, 9999, 12), WghZvw(1, 9999, 12), LvLpReg(1, 9999, 12) As Double
    Public LvLpRegToeg(1, 9999, 12), PrGebrAut(1, 9999, 12), Reisk(1, 9999, 12), VerrArbKrt(1, 9999, 12) As Double
    Public AantVerlU(1, 9999, 12), CtrctLn(1, 9999, 12), AantCtrctUrenPWk(1, 9999, 12), BedrRntKstvPersl(1, 9999, 12) As Double
    Public WrknBijdrAut(1, 9999, 12) As Double
    ''' <summary>
    ''' The last index of the Wgf arrays holds five sub-amounts, 0 to 4, which FrmPr1 adds together.
    ''' </summary>
    Public PrWgf(1, 9999, 12, 4), GrWgf(1, 9999, 12, 4) As Double
    Public EHVUT(1, 13), EHwerk(1, 13), EHPublUitk(1, 13), EHGebrAuto(1, 13), AVZeev(1, 13), VrlAVSO(1, 13), AVArboNP(1, 13) As Double
    Public TotTeBet(1, 12), CorrSaldo(12) As Double
    Public TotGen As Double
    Public TeKorrigerenTV(12) As Integer
    Public DivCod(1, 9999, 12) As String
    Public Did(9999, 12), DuitD(9999, 12) As String
    Public EN, EmpT, Tn, Gt As Integer
    Public sectRisCode(5) As String
    Public WgfSrTeller As Integer
    Public SRcodeWG As String = ""
    Public ReserveSRcode As String = ""
    Public SofiDex(9999) As String
    Public SofIV(10000) As String
    Public SofIVlaatste As Integer
    Public Pri1(9999) As Boolean
    Public XEmpsMetCijfers, Leeftijd As Integer
    Public VutHeffing As Double
    Public EHB(1000, 15), SB(1000, 15) As String
    Public EHBlaatste, SBlaatste As Integer
    Public Twee(10), Drie(15) As Double
    Public Naamdex(10000) As String

    'historie teruglezen
    Public P1, P2, Z, Z1, Z2, Z3, Z4, TA1, TA2, Co1, Co2, Ct, CorrX, J1, Xnr As Integer
    Public PerX, EmpX, EmpY, EmpZ As Integer
    Public ZoekSofi As String = ""
    Public getal1 As Double
    Public EmpsDone(9999) As Boolean
    Public IntrekTeller(13) As Integer
    Public IntrekP(13, 101), IntrekS(13, 101), IntrekN(13, 101) As String

    'cumulatief
    Public ATotTeBet(12), ATotGen(12), Acorr(12), BetaaldPP(12, 99) As Double
    ''' <summary>
    ''' Each list starts with 13 zeros, so periods 0 to 12 can be indexed directly. Calling Clear on
    ''' a list would empty it and make those indexes throw.
    ''' </summary>
    Public Ainglbph As New List(Of Double)(New Double(12) {})
    Public Aprwaoaof As New List(Of Double)(New Double(12) {})
    Public Aprwgawhk As New List(Of Double)(New Double(12) {})
    Public Aprawf As New List(Of Double)(New Double(12) {})
    Public Aprwgf As New List(Of Double)(New Double(12) {})
    Public ATotWghZvw As New List(Of Double)(New Double(12) {})
    Public AIngBijdrZvw As New List(Of Double)(New Double(12) {})
    Public ATotLnLbPh As New List(Of Double)(New Double(12) {})
    Public ATotLnSv As New List(Of Double)(New Double(12) {})
    Public ApkAgh As New List(Of Double)(New Double(12) {})
    Public ApkNw As New List(Of Double)(New Double(12) {})
    Public ApkOud As New List(Of Double)(New Double(12) {})
    Public ApkJong As New List(Of Double)(New Double(12) {})
    Public TAinglbph, TAprwaoaof, TAprwgawhk, TAprawf, TAprwgf, TATotWghZvw, TAIngBijdrZvw, TATotLnLbPh, TATotLnSv As Double
    Public TAPkAgh, TAPkNw, TAPkoud, TATotTeBet, TATotGen, TAcorr As Double
    Public taEHGebrAuto, taEHVUT, taEHwerk, taEHPublUitk, taAVArboNP, taAVZeev, taVrlAVSO As Double
    Public Einglbph, Eprwaoaof, Eprwgawhk, Eprawf, Eprwgf, Ewghzvw, Ezvwbeiden, ELnLbPh As Double

    'xml
    Public X As Object
    Public XmlMessId As String = ""
    Public XmlTijdstip As String = ""
    Public xContPers As String = ""
    Public xTelnr As String = ""
    Public XKantoornaam As String = ""
    Public BetKenmerk As String = ""
    Public AangifteZien As String = ""
    Public XKenmerk As String = ""
    Public XJaarCorrKenmerk As String = ""
    Public Xom As String = ""
    Public XMLopslag As String = ""
    Public Const IbanBeldienstNorm As String = "NL86INGB0002445588"
    Public Const BicBeldienstNorm As String = "INGBNL2A"
    Public Const IbanBeldienstGrek As String = ""
    Public Const BicBeldienstGrek As String = ""
    Public GTV As Integer
    Public ETIngLbPh, ETPrWaoAof, ETPrWgaWhk, ETPrAwf, ETPrWgf, ETBijdrZvw, ETWghZvw As Double
    Public WgIngLbPh, WgPrWaoAof, WgPrWgaWhk, WgPrAwf, WgPrWgf, WgBijdrZvw, WgWghZvw As Double

    'serie
    Public Scri(500) As String
    Public ScriLa As Integer
    Public ScriptKop(5) As String
    Public OptBulkKeuze As Integer
    Public DoelPad As String = ""
    Public LasTler, BuT, BuY As Integer
    Public VanLaad As Boolean

    ''' <summary>Eerste regel van Ber(Vanaf..Tot) met Veld, of 0; zet P1/P2 om de waarde: Mid(Ber(n), P1, P2 - P1).</summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        Try
            For i As Integer = Math.Max(Vanaf, 0) To Math.Min(Tot, BerLaatste)
                If InStr(Ber(i), Veld) > 0 Then
                    ' Example: for "<IngLbPh>123.45</IngLbPh>", P1 = 10, just after the first '>',
                    ' and P2 = 16, the next '<'. Mid(Ber(i), P1, P2 - P1) then gives "123.45".
                    P1 = InStr(Ber(i), ">") + 1
                    P2 = InStr(P1, Ber(i), "<")
                    Return i
                End If
            Next
            ' Both "not found" and any error return 0, which callers treat as an absent tag.
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>Leest een aangifte in Ber(1..BerLaatste), zonder inspringing; alleenKop leest de eerste 10 regels.</summary>
    Public Sub LeesXML(ByVal bestand As String, ByVal alleenKop As Boolean)
        Try
            Fase = 0
            ErBnaam = bestand
            BerLaatste = 0
            Using sr As New StreamReader(bestand)
                ' Reading stops at the capacity of Ber, so lines beyond it are not read.
                Do While Not sr.EndOfStream And BerLaatste < UBound(Ber)
                    BerLaatste += 1
                    ' Leading tabs and spaces are stripped, so each line starts with its tag.
                    Ber(BerLaatste) = sr.ReadLine.TrimStart(Chr(9), " "c)
                    If alleenKop And BerLaatste = 10 Then Exit Do
                Loop
            End Using
            ' Slots past the last read line are blanked, so lines from a previous, longer file
            ' cannot remain.
            For i As Integer = BerLaatste + 1 To UBound(Ber)
                Ber(i) = ""
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - LeesXML"
            ErPres()
        End Try
    End Sub

    ''' <summary>Meldt een teken in X buiten ISO-8859-1 als vermoedelijke fout.</summary>
    Public Sub CheckIso8859()
        Dim regel As String = CStr(X)
        For Each c As Char In regel
            ' Tab (9) is allowed, while other characters below 32 and anything above 255 are
            ' flagged. Only the first such character in the line is reported.
            If AscW(c) > 255 Or (AscW(c) < 32 And AscW(c) <> 9) Then
                LTe = "WAARSCHUWING: TEKEN " & AscW(c) & " HOORT NIET IN DE XML: " & regel.Trim
                VermoedFout = True
                Pft += 1
                ' Pft keeps counting past 20 so the total stays right, while PrFouten stops
                ' storing new messages.
                If Pft <= 20 Then PrFouten(Pft) = LTe
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Zet de gegevens van de vorige aangifte op nul/leeg.</summary>
    Public Sub AlleVarLeeg()
        Try
            Fase = 0
            JaarCorr = False : AllTheWay = False : L1Fataal = False
            FataalFout = False : VermoedFout = False : TellingFout = False
            LaXmlGemaakt = False : Tweedekeer = False : VerschilTell = False : JeZitInCorr = False : HistTelCorr = False
            Pft = 0
            ' Array.Clear over the full Length clears every element, including those of
            ' multi-dimensional arrays.
            Array.Clear(PrFouten, 0, PrFouten.Length)
            Array.Clear(TeKorrigerenTV, 0, TeKorrigerenTV.Length)
            Array.Clear(CorrSaldo, 0, CorrSaldo.Length)
            Array.Clear(TotTeBet, 0, TotTeBet.Length)
            Array.Clear(EmpsDone, 0, EmpsDone.Length)
            Array.Clear(Pri1, 0, Pri1.Length)
            Array.Clear(SofiDex, 0, SofiDex.Length)
            Array.Clear(Did, 0, Did.Length)
            Array.Clear(DuitD, 0, DuitD.Length)
            Array.Clear(sectRisCode, 0, sectRisCode.Length)
            ' Putting the arrays in one Array() list lets a single loop clear arrays of different
            ' rank.
            For Each a As Array In New Array() {LnLbPh, LnSV, LnTabBB, VakBsl, OpgRchtVakbsl, ExtrSal, VerstrAanv, OpgRchtExtrSal, LnInGld, WrdLn, LnOwrk, IngLbPh,
                    PrWAOAof, PrWgaWhk, PrAwf, GrWAOAof, GrPMA, GrWgaWhk, GrAwf, PrUFO, GrUFO, BijdrZvw, GrBijdrZvw, WghZvw, LvLpReg, LvLpRegToeg, PrGebrAut,
                    Reisk, VerrArbKrt, AantVerlU, CtrctLn, AantCtrctUrenPWk, BedrRntKstvPersl, WrknBijdrAut, PrWgf, GrWgf, EHVUT, EHwerk, EHPublUitk, EHGebrAuto,
                    AVZeev, VrlAVSO, AVArboNP, ATotTeBet, ATotGen, Acorr, BetaaldPP}
                Array.Clear(a, 0, a.Length)
            Next
            ' These lists are zeroed element by element rather than cleared, so they keep their 13
            ' slots for period indexing.
            For Each l As List(Of Double) In {Ainglbph, Aprwaoaof, Aprwgawhk, Aprawf, Aprwgf, ATotWghZvw, AIngBijdrZvw, ATotLnLbPh, ATotLnSv}
                For i As Integer = 0 To 12
                    l(i) = 0
                Next
            Next
            TAinglbph = 0 : TAprwaoaof = 0 : TAprwgawhk = 0 : TAprawf = 0 : TAprwgf = 0 : TATotWghZvw = 0 : TAIngBijdrZvw = 0 : TATotLnLbPh = 0 : TATotLnSv = 0
            TAPkAgh = 0 : TAPkNw = 0 : TAPkoud = 0 : TATotTeBet = 0 : TATotGen = 0 : TAcorr = 0
            taEHGebrAuto = 0 : taEHVUT = 0 : taEHwerk = 0 : taEHPublUitk = 0 : taAVArboNP = 0 : taAVZeev = 0 : taVrlAVSO = 0
            TotGen = 0 : WgfSrTeller = 0 : SofIVlaatste = 0
            ' The period codes and references are emptied too, so an earlier XKenmerk cannot carry
            ' over into the next return.
            XmlAangTijdvak = "" : XmlAangTijdvakCorr = "" : XKenmerk = "" : XJaarCorrKenmerk = "" : AangifteZien = ""
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - AlleVarLeeg"
            ErPres()
        End Try
    End Sub

    ''' <summary>XLHs(1..XLHlaatste): de gesorteerde namen van de ingediende aangiften (*.XLH) van de werkgever.</summary>
    Public Sub Indexeer()
        Try
            Fase = 0
            ErBnaam = Pad & WgNr
            Dim namen As New List(Of String)
            If Directory.Exists(Pad & WgNr) Then
                For Each f As String In Directory.GetFiles(Pad & WgNr)
                    Dim naam As String = Path.GetFileName(f)
                    ' Three tests pick the files: a length over 22, the .XLH extension and "LA" at
                    ' characters 17-18. Together they match names that begin with a reference
                    ' built like XKenmerk: "LOGI", 12 characters, then "LA".
                    If naam.Length > 22 AndAlso naam.ToUpper.EndsWith(".XLH") AndAlso naam.Substring(16, 2).ToUpper = "LA" Then namen.Add(naam)
                Next
            End If
            ' Because the parts sit at fixed positions, an ordinal sort orders the names by tax
            ' number, then year, period code and sequence number.
            namen.Sort(StringComparer.Ordinal)
            ' At most 100 names are kept. The remaining slots are emptied so names from an earlier
            ' employer do not linger.
            XLHlaatste = Math.Min(namen.Count, 100)
            For i As Integer = 1 To 100
                XLHs(i) = If(i <= XLHlaatste, namen(i - 1), "")
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Indexeer"
            ErPres()
        End Try
    End Sub

    ''' <summary>LaTV (dd-mm-jjjj), tijdVak, vla en HJ uit WG(21): teken 1 = 0 maand, 1 vier weken, 2 halfjaar, 3 jaar.</summary>
    Public Sub VulTijdvakken()
        Try
            Fase = 0
            Dim maanden() As String = {"", "Januari", "Februari", "Maart", "April", "Mei", "Juni", "Juli", "Augustus", "September", "Oktober", "November", "December"}
            ' Clearing first leaves unused periods as Nothing, which Left later turns into empty
            ' text.
            Array.Clear(LaTV, 0, LaTV.Length)
            For m As Integer = 1 To 12
                tijdVak(m) = maanden(m)
            Next
            ' Val of an empty or non-numeric first character gives 0, which falls through to the
            ' monthly Case Else.
            Select Case Val(Strings.Left(WG(21), 1))
                Case 1
                    For a As Integer = 0 To 12
                        ' For four-week periods, WG(21) holds 10 characters per period after its
                        ' first character: start dd/mm, then end dd/mm. Example: the block
                        ' "01/0128/01" gives "01-01-" and "28-01-", each followed by Jaar.
                        LaTV(a, 0) = Mid(WG(21), 2 + a * 10, 5).Replace("/", "-") & "-" & Jaar
                        LaTV(a, 1) = Mid(WG(21), 7 + a * 10, 5).Replace("/", "-") & "-" & Jaar
                    Next
                Case 2
                    LaTV(0, 0) = "01-01-" & Jaar : LaTV(0, 1) = "30-06-" & Jaar
                    LaTV(1, 0) = "01-07-" & Jaar : LaTV(1, 1) = "31-12-" & Jaar
                Case 3
                    LaTV(0, 0) = "01-01-" & Jaar : LaTV(0, 1) = "31-12-" & Jaar
                Case Else
                    For m As Integer = 1 To 12
                        LaTV(m - 1, 0) = "01-" & m.ToString("00") & "-" & Jaar
                        ' DaysInMonth accounts for leap years, so February then ends on 29.
                        ' Monthly periods use slots 0 to 11.
                        LaTV(m - 1, 1) = Date.DaysInMonth(ConvertToInt32(Jaar), m).ToString("00") & "-" & m.ToString("00") & "-" & Jaar
                    Next
            End Select
            For a As Integer = 0 To 12
                ' Each entry shows the 1-based period number with day and month only. Periods that
                ' were not filled give an entry without dates.
                vla(a) = DoubleToString(a + 1) & " = " & Strings.Left(LaTV(a, 0), 5) & " tm " & Strings.Left(LaTV(a, 1), 5)
            Next
            HJ(1) = "0101 tm 3006"
            HJ(2) = "0107 tm 3112"
            JaarWasJ = "0101 tm 3112"
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - VulTijdvakken"
            ErPres()
        End Try
    End Sub

    ''' <summary>ReserveSRcode: de eerste sector/risicogroep (SRCODE=) in de WNSWA-blokken van de werkgever.</summary>
    Public Sub ReserveSRcodeVaststellen()
        Try
            Fase = 0
            ReserveSRcode = ""
            ' Scans ten blocks of 30 WG entries, at 350, 380 and so on up to 620. The block type
            ' sits at L1 + 2 and the text holding "SRCODE=" at L1 + 28.
            For L1 As Integer = 350 To 620 Step 30
                Dim p As Integer = InStr(WG(L1 + 28), "SRCODE=")
                If WG(L1 + 2) = "WNSWA*" And p > 0 Then
                    ' The code is the five characters after "SRCODE=". The padding keeps Mid from
                    ' running short on a code that ends the text.
                    ReserveSRcode = Mid(WG(L1 + 28) & "     ", p + 7, 5)
                    ' The search stops at the first code with a positive numeric value. If there
                    ' is none, the last code found stays in ReserveSRcode.
                    If Val(ReserveSRcode) > 0 Then Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - ReserveSRcodeVaststellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest eindheffingen, afdrachtverminderingen en totalen van een collectieve aangifte (Ber(van..tot)) in als aangegeven (index 0) voor tijdvak per.</summary>
    Public Sub EindhTellen(ByVal van As Integer, ByVal tot As Integer, ByVal per As Integer)
        Try
            Fase = 0
            ' Each XWaarde call uses only the first matching line in van..tot, and a missing tag
            ' yields 0.
            EHPublUitk(0, per) = XWaarde("<EHPubUitk>", van, tot)
            EHVUT(0, per) = XWaarde("<EHVUT>", van, tot)
            EHwerk(0, per) = XWaarde("<EhOvsFrfWrkkstrg>", van, tot)
            EHGebrAuto(0, per) = XWaarde("<EHGebrAuto>", van, tot)
            AVZeev(0, per) = XWaarde("<AVZeev>", van, tot)
            VrlAVSO(0, per) = XWaarde("<VrlAVSO>", van, tot)
            Ainglbph(per) = XWaarde("<IngLbPh>", van, tot)
            Aprwaoaof(per) = XWaarde("<PrWAOAof>", van, tot)
            Aprwgawhk(per) = XWaarde("<TotPrGediffWhk>", van, tot)
            Aprawf(per) = XWaarde("<PrAWF>", van, tot)
            ATotWghZvw(per) = XWaarde("<TotWghZvw>", van, tot)
            AIngBijdrZvw(per) = XWaarde("<IngBijdrZvw>", van, tot)
            ATotLnLbPh(per) = XWaarde("<TotLnLbPh>", van, tot)
            ATotLnSv(per) = XWaarde("<TotLnSV>", van, tot)
            Aprwgf(per) = 0
            ' PrWgf can occur on several lines, so every occurrence is summed. The search restarts
            ' one line past each hit until ZoekInX returns 0.
            Dim r As Integer = ZoekInX("<PrWgf>", van, tot)
            Do While r > 0
                Aprwgf(per) += Val(Mid(Ber(r), P1, P2 - P1))
                r = ZoekInX("<PrWgf>", r + 1, tot)
            Loop
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - EindhTellen"
            ErPres()
        End Try
    End Sub

    Private Function XWaarde(ByVal tag As String, ByVal van As Integer, ByVal tot As Integer) As Double
        Dim r As Integer = ZoekInX(tag, van, tot)
        If r = 0 Then Return 0
        ' Val always reads a period as the decimal point, whatever the culture, which matches the
        ' number format in the XML.
        Return Val(Mid(Ber(r), P1, P2 - P1))
    End Function

    ''' <summary>Code aard arbeidsverhouding (2 tekens) bij de dienstverband-code van de werknemer (4 stagiair, 6 uitzendkracht).</summary>
    Public Function AardArbeidsverhouding(ByVal code As String) As String
        ' Val reads the leading number, so "4" and "04" both give "07". An empty code or any other
        ' value gives "01".
        Select Case Val(code)
            Case 4 : Return "07"
            Case 6 : Return "11"
            Case Else : Return "01"
        End Select
    End Function

    Public Function PuntenWeg(ByVal tekst As String) As String
        ' Example: "1234.56.789.L01" becomes "123456789L01".
        Return Trim(tekst).Replace(".", "")
    End Function

    ''' <summary>Alleen de cijfers van een BSN.</summary>
    Public Function SofiLeeg(ByVal tekst As String) As String
        ' Every non-digit is dropped, e.g. "123.456.782" gives "123456782".
        Return New String(Trim(tekst).Where(Function(c) Char.IsDigit(c)).ToArray)
    End Function

    ''' <summary>Elfproef van een BSN (9 cijfers); Fout = 0 goed, 1 fout.</summary>
    Public Sub sofiCheck(ByVal bsn As String)
        Dim som As Integer = 0
        ' Fout starts at 1, so input of the wrong length or that is not numeric counts as failing.
        Fout = 1
        If bsn.Length <> 9 Or Not IsNumeric(bsn) Then Exit Sub
        For i As Integer = 0 To 7
            ' Example: for "123456782" the weighted sum is 9x1 + 8x2 + 7x3 + 6x4 + 5x5 + 4x6 + 3x7
            ' + 2x8 = 156. Subtracting the last digit 2 gives 154 = 14 x 11, so Fout becomes 0.
            som += (9 - i) * Val(bsn.Substring(i, 1))
        Next
        som -= Val(bsn.Substring(8, 1))
        If som Mod 11 = 0 Then Fout = 0
    End Sub

    Public Function Mooigetal(ByVal getal As Double) As String
        ' The result always has two decimals, a period and no group separator, e.g. 1234.5 gives
        ' "1234.50".
        Return getal.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Telefoonnummer als ten hoogste 10 cijfers.</summary>
    Public Function TelNrTien(ByVal tekst As String) As String
        ' Appending "" turns Nothing into empty text. Example: "06-12345678" gives "0612345678",
        ' and a longer run of digits keeps only its first 10.
        Return Strings.Left(New String((tekst & "").Where(Function(c) Char.IsDigit(c)).ToArray), 10)
    End Function

    Public Function AanhalingstekensWeg(ByVal tekst As String) As String
        ' Every double quote is removed; Nothing becomes empty text.
        Return (tekst & "").Replace("""", "")
    End Function

    ''' <summary>Maakt van het loonheffingennummer in BetKenmerk het betalingskenmerk van de aangifte in XKenmerk.</summary>
    Public Sub Betaalkenmerk()
        ' BetKenmerk must already hold the tax number, and XKenmerk must already be built by
        ' BeginXml. Characters 19-20 of XKenmerk are the year and 21-22 the period code.
        BetKenmerk = MaakBetaalkenmerk(PuntenWeg(BetKenmerk), Mid(XKenmerk, 19, 2), Mid(XKenmerk, 21, 2))
    End Sub

    ''' <summary>Het betalingskenmerk uit het kenmerk van een aangifte ("LOGI" + loonheffingennummer + "LA" + jj + tijdvak ...).</summary>
    Public Function BetaalkenmerkNieuw(ByVal kenmerk As String) As String
        ' Characters 5-16 of the reference are the 12-character tax number, of which only the
        ' first 9 are used.
        Return MaakBetaalkenmerk(Mid(kenmerk, 5, 12), Mid(kenmerk, 19, 2), Mid(kenmerk, 21, 2))
    End Function

    ''' <summary>16 cijfers: controlecijfer, fiscaal nummer (9), middel 6, laatste cijfer jaar, tijdvakcode (2), 00.</summary>
    Private Function MaakBetaalkenmerk(ByVal lhNr As String, ByVal jaar2 As String, ByVal tijdvak As String) As String
        ' Example: tax number "123456789L01", jaar2 "24" and period "03" give the basis
        ' "123456789640300".
        Dim basis As String = Strings.Left(lhNr, 9) & "6" & Strings.Right(jaar2, 1) & tijdvak & "00"
        ' Any basis that is not 15 digits, e.g. one built from a one-character period code,
        ' returns the tax number unchanged.
        If basis.Length <> 15 Or Not IsNumeric(basis) Then Return lhNr
        Dim gewichten() As Integer = {2, 4, 8, 5, 10, 9, 7, 3, 6, 1, 2, 4, 8, 5, 10}
        Dim som As Integer = 0
        ' The weights are applied from the rightmost digit leftward. For the example basis the sum
        ' is 323.
        For i As Integer = 0 To 14
            som += Val(basis.Substring(14 - i, 1)) * gewichten(i)
        Next
        ' 323 mod 11 = 4, so the check digit is 7 and the result is "7123456789640300". A
        ' remainder of 1 gives 10, mapped to 1; a remainder of 0 gives 11, mapped to 0.
        Dim controle As Integer = 11 - (som Mod 11)
        If controle = 10 Then controle = 1
        If controle = 11 Then controle = 0
        Return controle.ToString & basis
    End Function

    ''' <summary>Schrijft de SEPA-overboeking (pain.001.001.03) van bedrag naar de belastingdienst met het kenmerk.</summary>
    Public Function MaakSepa(ByVal bestand As String, ByVal bedrag As String, ByVal datum As String, ByVal kenmerk As String) As Boolean
        Try
            Fase = 0
            ErBnaam = bestand
            Dim iban As String = AddCharToString(WG(11), " ", 34, StartPosition.Left, 0).Trim
            ' The name comes from WG(35) when it has more than 2 characters after trimming, and
            ' otherwise from WG(1).
            Dim naam As String = If(WG(35).Trim.Length > 2, WG(35).Trim, WG(1).Trim)
            ' Val expects a period as the decimal sign, and the amount is written with two
            ' decimals and a period.
            Dim som As String = Val(bedrag).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
            Dim nu As String = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
            ' datum is read by position as dd-mm-yyyy and written as yyyy-mm-dd. Both the group
            ' header and the payment block declare one transaction, with the single amount as
            ' control sum.
            Dim regels As New List(Of String) From {
                "<?xml version=""1.0"" encoding=""UTF-8""?>",
                "<Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">",
                "<CstmrCdtTrfInitn><GrpHdr><MsgId>LA" & WgNr & "-" & nu & "</MsgId><CreDtTm>" & nu & "</CreDtTm><NbOfTxs>1</NbOfTxs><CtrlSum>" & som & "</CtrlSum>",
                "<InitgPty><Nm>" & naam & "</Nm></InitgPty></GrpHdr>",
                "<PmtInf><PmtInfId>Loonaangifte " & kenmerk & "</PmtInfId><PmtMtd>TRF</PmtMtd><NbOfTxs>1</NbOfTxs><CtrlSum>" & som & "</CtrlSum>",
                "<PmtTpInf><SvcLvl><Cd>SEPA</Cd></SvcLvl></PmtTpInf><ReqdExctnDt>" & Mid(datum, 7, 4) & "-" & Mid(datum, 4, 2) & "-" & Mid(datum, 1, 2) & "</ReqdExctnDt>",
                "<Dbtr><Nm>" & naam & "</Nm></Dbtr><DbtrAcct><Id><IBAN>" & iban & "</IBAN></Id></DbtrAcct>",
                "<DbtrAgt><FinInstnId><BIC>" & New LogiSal.objBicNummer().GetBicNummer(iban) & "</BIC></FinInstnId></DbtrAgt><ChrgBr>SLEV</ChrgBr>",
                "<CdtTrfTxInf><PmtId><EndToEndId>" & kenmerk & "</EndToEndId></PmtId><Amt><InstdAmt Ccy=""EUR"">" & som & "</InstdAmt></Amt>",
                "<CdtrAgt><FinInstnId><BIC>" & BicBeldienstNorm & "</BIC></FinInstnId></CdtrAgt><Cdtr><Nm>Belastingdienst</Nm></Cdtr>",
                "<CdtrAcct><Id><IBAN>" & IbanBeldienstNorm & "</IBAN></Id></CdtrAcct>",
                "<RmtInf><Strd><CdtrRefInf><Tp><CdOrPrtry><Cd>SCOR</Cd></CdOrPrtry><Issr>BDNL</Issr></Tp><Ref>" & kenmerk & "</Ref></CdtrRefInf></Strd></RmtInf>",
                "</CdtTrfTxInf></PmtInf></CstmrCdtTrfInitn></Document>"}
            ' WriteAllLines writes UTF-8 without a byte order mark, which matches the declared
            ' encoding. Any existing file is overwritten.
            File.WriteAllLines(bestand, regels)
            Return True
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - MaakSepa"
            ErPres()
            ' False tells the caller the file could not be written, after the error has been
            ' reported.
            Return False
        End Try
    End Function
End Module
