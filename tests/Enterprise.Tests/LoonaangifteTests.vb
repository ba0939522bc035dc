' Drives the Loonaangifte payroll-tax module end to end through its own Windows Forms, starting at
' the employer picker, against a scratch folder of employer, employee and slip files built by
' Opzet. The helpers find forms by name in Application.OpenForms, pump the message loop until a
' form or a done flag appears, press buttons, and reach private handlers, properties and fields by
' reflection. Most tests run inside MetAntwoord and then check the texts gathered in Beantwoord,
' the files written under the folder, and the module's shared global arrays and flags. Those
' globals outlive each test, so Opzet resets them before every scenario.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports System.Text.RegularExpressions
Imports Loonaangifte

''' <summary>
''' Loonaangifte (018) via zijn eigen vensters, vanaf de werkgeverskeuze: tijdvak, telling, tussenprint, vergelijking
''' met ingediende aangiften, XML, print, pdf, mail, sepa, historie, serie, cumulatief, jaarloonopgaaf en
''' pensioenaangifte; wat achter de licentie- of democontrole ligt, begint achter die controle.
''' </summary>
Public Class LoonaangifteTests
    ''' <summary>
    ''' NonPublic is included so the helpers can reach the forms' private handlers, fields and
    ''' properties.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' Each line is wrapped in double quotes, the quoted-line format these data files use.
    ''' </summary>
    Private Shared Sub Regels(bestand As String, regels As IEnumerable(Of String))
        File.WriteAllLines(bestand, regels.Select(Function(r) """" & r & """"))
    End Sub

    ''' <summary>
    ''' Invariant culture keeps a point as decimal separator whatever culture the thread has: 3000
    ''' becomes "3000.00" even after Kies switches to nl-NL.
    ''' </summary>
    Private Shared Function Bedrag(v As Double) As String
        Return v.ToString("0.00", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Eén boeking (slip) van een maand: loon, loonheffing en de premies met hun kenmerk.</summary>
    Private Shared Function Slip(per As Integer, datum As String, loon As Double, lh As Double, geboren As String) As IEnumerable(Of String)
        ' Rows are keyed by 1-based position; rows 1 to 19 missing from the dictionary come out as
        ' 15 empty quoted fields, so each filled row keeps its fixed place.
        Dim rij As New Dictionary(Of Integer, String()) From {
            {1, {"STARTSLIP", per.ToString, datum}}, {2, {"J-311JJ", "", "", "1111000000100000000000000000001"}},
            {4, {"", "", "45", "", "", "", "", "", "000000000"}}, {5, {"150.00", "", "", "160"}}, {6, {"", "", "", "", Bedrag(loon)}},
            {8, {"", "", "", "", "0.00"}}, {11, {"", "", "", "", "", "", "", "15", "1"}}, {12, {"NNNN"}},
            {17, {"", "", "", "000000", String.Concat(Enumerable.Repeat(Bedrag(loon) & "*", 7))}}, {18, {"", geboren}}, {19, {"", "1111"}}}
        Dim r = Enumerable.Range(1, 19).Select(Function(i) If(rij.ContainsKey(i), rij(i), New String() {})).ToList
        ' Code 100 carries the wage and code 410 the loonheffing as a negative amount, e.g.
        ' loonheffing 450 gives "-450.00".
        r.Add({"100", "", Bedrag(loon)})
        r.Add({"410", "", Bedrag(-lh)})
        ' Premium rows 710 to 714 carry wage times rate plus the premium code named in the
        ' employer blocks; for Jansen's 3000 that is 180.00, 81.00, 45.00, 198.00 and 30.00.
        For Each p In {(710, 0.06, "WNSWAOBASIS*"), (711, 0.027, "WNSWE*"), (712, 0.015, "WNSWA* SRCODE=03302"), (713, 0.066, "WNSZVW*"), (714, 0.01, "WNSWHK*")}
            r.Add({p.Item1.ToString, "", Bedrag(loon * p.Item2), "", p.Item3})
        Next
        r.Add({"EINDESLIP"})
        ' Every row is padded to 15 quoted fields joined by semicolons; fields past index 14 would
        ' be dropped.
        Return r.Select(Function(v) String.Join(";", Enumerable.Range(0, 15).Select(Function(k) """" & If(k < v.Length, v(k), "") & """")))
    End Function

    ''' <summary>
    ''' Pad met werkgevers 001 en 002 (maandaangifte, sector 33 risicogroep 02), elk met Jansen (3000, loonheffing 450)
    ''' en Pietersen (2500, 320) met boekingen in januari en februari 2026.
    ''' </summary>
    Private Shared Function Opzet(Optional keuzeMenu As String = "") As String
        ' Each scenario gets a fresh folder; the percentage and day tables are copied from the
        ' test output directory.
        Dim map = NieuwePad(), basis = AppDomain.CurrentDomain.BaseDirectory
        For Each f In {"algperc.fix", "DAGEN.FIX"}
            File.Copy(Path.Combine(basis, f), map & f)
        Next
        Dim lic = File.ReadAllLines(Path.Combine(basis, "LICGEG.KOP"))
        ' Entries 2, 3 and 17 (zero-based) of the licence file get a contact name, a phone number
        ' and the exp folder; the contact name later appears as ContPers in the XML.
        lic(2) = """A. Boekhouder""" : lic(3) = """020-7654321""" : lic(17) = """" & map & "exp"""
        File.WriteAllLines(map & "LICGEG.KOP", lic)
        instellingen.keuzeMenu = keuzeMenu
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        Directory.CreateDirectory(map & "exp")
        Regels(map & "dexwg.kop", {"001 Bakkerij De Korst", "002 Garage Snel"})
        For Each nr In {"001", "002"}
            Dim b = map & nr & "/" & nr
            Directory.CreateDirectory(map & nr)
            ' The employer record is 1-based: index 0 is skipped on writing, so w(i) lands on line
            ' i of wg.dat.
            Dim w(950) As String
            For i = 0 To 950 : w(i) = "" : Next
            w(1) = If(nr = "001", "Bakkerij De Korst", "Garage Snel") : w(10) = "wg" & nr & "@example.nl" : w(11) = "NL91ABNA0417164300"
            ' A leading "0" in w(21) selects the standard calendar periods;
            ' TijdvakkenUitDeWerkgever shows the "1" form with own periods, and a bare "0" is
            ' rejected as a faulty employer file.
            w(12) = If(nr = "001", "123456782L01", "111222333L01") : w(21) = "0" & New String("0"c, 130) : w(36) = map & "exp/"
            ' w(378) encodes sector 33 risk group 02 as SRCODE=03302; the sector-52 test
            ' overwrites it.
            w(40) = New String("0"c, 39) & "1" : w(43) = "000000000" : w(378) = "SRCODE=03302"
            ' Each premium block gets "J" one place past its start and the premium code two places
            ' past it, matching the codes on the slip rows.
            For Each blok In {(50, "WNSWAOBASIS*"), (80, "WNSWE*"), (110, "WNSWHK*"), (140, "WNSZVW*"), (350, "WNSWA*")}
                w(blok.Item1 + 1) = "J" : w(blok.Item1 + 2) = blok.Item2
            Next
            Regels(b & "wg.dat", w.Skip(1))
            Regels(b & "emdex.dat", {"0001 Jansen", "0002 Pietersen"})
            ' One wage component line followed by 99 empty ones gives a 100-line component file.
            Regels(b & "lk.dat", {"0;Salaris;01;00001000010000000000000000000W00;1;50;1.0000;"}.Concat(Enumerable.Repeat("0;;;" & New String("0"c, 30) & ";;;;", 99)))
            Regels(b & "reser.dat", Enumerable.Repeat("", 270))
            ' Tuple fields are number, name, BSN, birth date, monthly wage and loonheffing.
            For Each wn In {("0001", "Jansen", "111222333", "15-03-1980", 3000.0, 450.0), ("0002", "Pietersen", "123456782", "02-07-1975", 2500.0, 320.0)}
                Dim e(211) As String
                For i = 0 To 211 : e(i) = "" : Next
                e(1) = wn.Item2 : e(2) = "J.        " : e(3) = "Dorpsstraat" : e(4) = "12" : e(5) = "1234 AB" : e(6) = "Utrecht" : e(7) = "NL - NEDERLAND"
                ' e(9) and e(10) carry the BSN and birth date; the same birth date goes into slip
                ' row 18.
                e(9) = wn.Item3 : e(10) = wn.Item4 : e(11) = " M0001" : e(14) = "01-01-2020" : e(37) = "1" : e(40) = "1" : e(42) = "1" : e(58) = "00001" & New String("0"c, 25)
                e(60) = "1" : e(67) = "J" : e(70) = "15" : e(71) = "1" : e(77) = "1" : e(80) = "NNNN" : e(94) = "1111000000100000000000000000000"
                Regels(b & "EM" & wn.Item1 & ".dat", e.Skip(1))
                ' Two identical slips per employee, January and February 2026, so one month totals
                ' 5500 wage and 450 + 320 = 770 loonheffing.
                File.WriteAllLines(b & "SL" & wn.Item1 & ".dat", Slip(1, "31/01/2026", wn.Item5, wn.Item6, wn.Item4).Concat(Slip(2, "28/02/2026", wn.Item5, wn.Item6, wn.Item4)))
            Next
        Next
        For n = 1 To 5
            ' Script 1 lists both employers, script 2 only 001, and scripts 3 to 5 none; Serie
            ' picks a script through OptBulkKeuze plus its number.
            Regels(map & "SCRIPT" & n & ".KOP", {"Script " & n, "", "", ""}.Concat(If(n = 1, {"001", "002"}, If(n = 2, {"001"}, {}))))
        Next
        ' The employer index and percentage table are loaded into globals once the files exist;
        ' AlleVarLeeg and the flag resets clear whatever an earlier test left behind.
        LeesWgDex()
        LeesAlgpercFix()
        AlleVarLeeg()
        LaSerie = False : CumulatiefLA = False : JopBel = False : VanHist = False : LaPaKeuze = "" : XLHlaatste = 0 : quitingApplication = False
        ' Cleared so the assertions see only the messages of this scenario.
        Beantwoord.Clear()
        Return map
    End Function

    Private Shared Function Venster(naam As String) As Form
        ' Looks a form up by its Name and returns Nothing when no such form is open.
        Return Application.OpenForms(naam)
    End Function

    Private Shared Function Knop(frm As Form, naam As String) As Control
        ' Searches all nested controls; index (0) throws when the name is not found, failing the
        ' test at once.
        Return frm.Controls.Find(naam, True)(0)
    End Function

    Private Shared Sub Roep(frm As Form, methode As String, Optional sender As Object = Nothing)
        ' Calls a handler by name with the form itself as sender unless another is given, so
        ' private Click handlers run without their button; an unknown name throws.
        frm.GetType.GetMethod(methode, Vlag).Invoke(frm, {If(sender, frm), EventArgs.Empty})
    End Sub

    ''' <summary>Laat de vensters hun werk doen (Shown) tot venster naam open is.</summary>
    Private Shared Function Wacht(naam As String) As Form
        ' Polls for up to 100 seconds, running DoEvents so queued Shown handlers can progress; on
        ' timeout it returns Nothing and the caller's next step fails.
        Dim tot = Date.Now.AddSeconds(100)
        Do While Venster(naam) Is Nothing AndAlso Date.Now < tot
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        ' One more DoEvents lets the new form handle its pending messages before the caller
        ' touches it.
        Application.DoEvents()
        Return Venster(naam)
    End Function

    ''' <summary>Het startscherm in nl-NL, zoals bij de gebruikers: kiest de werkgever op regel en drukt op knop.</summary>
    Private Shared Sub Kies(knopNaam As String, Optional regel As Integer = 0)
        ' nl-NL makes amounts print with a decimal comma, as in the 3000,00 that the tussenprint
        ' test matches.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("nl-NL")
        Dim frm As New Frm0WgKies
        frm.Show()
        ' The default row 0 selects the first employer, 001.
        CType(Knop(frm, "lst_WerkGevers"), ListBox).SelectedIndex = regel
        CType(Knop(frm, knopNaam), Button).PerformClick()
    End Sub

    ''' <summary>Kiest in Frm1Tijdvak regel tijdvak en drukt op de knop (cmdOK Volgende, CmdSnel Voltooi).</summary>
    Private Shared Sub Tijdvak(regel As Integer, knopNaam As String)
        Dim f1 = Venster("Frm1Tijdvak")
        ' In these tests index 1 is January (XmlAangTijdvak becomes "01") and index 2 February.
        CType(Knop(f1, "lstTV"), ListBox).SelectedIndex = regel
        CType(Knop(f1, knopNaam), Button).PerformClick()
    End Sub

    ''' <summary>Januari voor 001 met Voltooi: tot en met de preview (Frm6PrLA).</summary>
    Private Shared Function NaarPrint() As Form
        Kies("cmdAangifte")
        Tijdvak(1, "CmdSnel")
        Return Wacht("Frm6PrLA")
    End Function

    Private Shared Function Tekst(frm As Form) As String
        ' CP is a property of the preview forms whose Tekst method returns the printed text; both
        ' are reached by reflection.
        Dim cp = frm.GetType.GetProperty("CP", Vlag).GetValue(frm)
        Return CStr(cp.GetType.GetMethod("Tekst", Vlag).Invoke(cp, Nothing))
    End Function

    Private Shared Function Log(frm As Form) As String
        ' Joins the log list items with "|" so one Contains or Matches can search the whole log.
        Return String.Join("|", CType(Knop(frm, "LL"), ListBox).Items.Cast(Of Object))
    End Function

    ''' <summary>Laat frm zijn werk (Shown) afmaken: tot veld (Act1Gedaan, Act2Gedaan) gezet is.</summary>
    Private Shared Sub Klaar(frm As Form, veld As String)
        Dim tot = Date.Now.AddSeconds(100)
        ' Stops when the Boolean field turns true or after 100 seconds; an unknown field name
        ' throws.
        Do Until CBool(frm.GetType.GetField(veld, Vlag).GetValue(frm)) OrElse Date.Now > tot
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Application.DoEvents()
    End Sub

    ''' <summary>Voor MetAntwoord: drukt in een modaal venster op de eerste knop met een van deze teksten.</summary>
    Private Shared Function Klik(ParamArray teksten() As String) As Func(Of Form, Boolean)
        Return Function(f)
                   ' Button texts are compared without the "&" mnemonic marker, so "&Save" matches
                   ' "Save".
                   Dim k = Alle(f).OfType(Of Button).FirstOrDefault(Function(b) teksten.Contains(b.Text.Replace("&", "")))
                   ' False tells the caller this window has none of the wanted buttons.
                   If k Is Nothing Then Return False
                   ' A matching button that cannot take focus is not clicked but still counts as
                   ' found.
                   If k.CanSelect Then k.PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Xlh(map As String, nr As String) As String()
        ' Sorted by name, where the tijdvak digits precede the date, so January's file comes
        ' before February's; the correction test takes index 1 as February.
        Return Directory.GetFiles(map & nr, "*.XLH").OrderBy(Function(f) f).ToArray
    End Function

    ''' <summary>De serie voor tijdvak (regel in de lijst) over de werkgevers van script.</summary>
    Private Shared Function Serie(regel As Integer, script As Integer) As Form
        ' Reuses an open series form so a second call continues in the same window.
        If Venster("FrmLaSerie") Is Nothing Then Kies("cmdSerie")
        Dim se = Venster("FrmLaSerie")
        ' The radio button number picks the employer list from the matching SCRIPT file.
        CType(Knop(se, "OptBulkKeuze" & script), RadioButton).Checked = True
        CType(Knop(se, "lstTV"), ListBox).SelectedIndex = regel
        CType(Knop(se, "cmdOK"), Button).PerformClick()
        Return se
    End Function

    <Fact>
    Public Sub TijdvakKiezenEnTellenPerWerknemer()
        Opzet()
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Dim f2 = Wacht("Frm2Log1")
                        Klaar(f2, "Act1Gedaan")
                    End Sub)
        Assert.Equal("01", XmlAangTijdvak)
        Assert.Equal(0, AangifteTijdvak)
        Assert.Equal("0001", XOpslagVolgNr)
        ' Per-employee figures come from the January slips: Jansen 3000, Pietersen 2500, and
        ' loonheffing 450 + 320 = 770.
        Assert.Equal(3000, LnLbPh(1, 1, 0))
        Assert.Equal(2500, LnLbPh(1, 2, 1))
        Assert.Equal(770, IngLbPh(1, 0, 0))
        Assert.Equal(3000, LnInGld(1, 1, 0))
        Assert.StartsWith("J311JJJ", DivCod(1, 1, 0))
        ' An empty Beantwoord means no dialog appeared during the count.
        Assert.Empty(Beantwoord)
    End Sub

    <Fact>
    Public Sub TweedeTijdvakZonderSleutelBlijftDicht()
        Opzet()
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        ' February needs a licence key this setup lacks: the next form never opens
                        ' and the message comes from cmdOK_click.
                        Tijdvak(2, "cmdOK")
                        Application.DoEvents()
                        Assert.Null(Venster("Frm2Log1"))
                    End Sub)
        Assert.Contains("cmdOK_click", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub VoltooiMaaktDeXmlEnToontDePrint()
        Dim map = Opzet()
        Dim t As String = ""
        MetAntwoord(Sub() t = Tekst(NaarPrint()))
        Dim xml = File.ReadAllText(map & "001/tempxml.tmp")
        ' The expected 1748 equals 770 + 330 + 148 + 82 + 363 + 55: loonheffing plus the slip
        ' premiums on 5500 at 6%, 2.7%, 1.5%, 6.6% and 1%, with 148.5 and 82.5 counted as 148 and
        ' 82.
        Assert.Contains("<TotTeBet>1748</TotTeBet>", xml)
        Assert.Contains("<IngLbPh>770</IngLbPh>", xml)
        ' One initial income relation per employee.
        Assert.Equal(2, Regex.Matches(xml, "<InkomstenverhoudingInitieel>").Count)
        Assert.Contains("<SofiNr>111222333</SofiNr>", xml)
        Assert.Contains("<LnInGld>3000.00</LnInGld>", xml)
        Assert.Contains("<ContPers>A. Boekhouder</ContPers>", xml)
        ' The kenmerk is LOGI, the loonheffingennummer, LA, two-digit year, two-digit tijdvak,
        ' four-digit volgnummer and today's date as yyMMdd.
        Assert.Equal("LOGI123456782L01LA26010001" & Date.Now.ToString("yyMMdd"), XKenmerk)
        ' The preview shows the payment reference derived from that kenmerk.
        Assert.Contains("8123456782660100", t)
        Assert.Contains("1748", t)
        Assert.Empty(Beantwoord)
    End Sub
    <Fact>
    Public Sub TussenprintToontDeTellingEnGaatDoor()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Dim f2 = Wacht("Frm2Log1")
                        Klaar(f2, "Act1Gedaan")
                        CType(Knop(f2, "cmdTusPrint"), Button).PerformClick()
                        Dim pr = Wacht("FrmPr1")
                        t = Tekst(pr)
                        CType(Knop(pr, "cmdOK"), Button).PerformClick()
                        Assert.NotNull(Wacht("Frm3Log2"))
                    End Sub)
        ' Jansen's line shows wage, taxable wage and loonheffing (3000, 3000, 450); the totals are
        ' 5500, 5500 and 770.
        Assert.Matches("0001\s+3000,00\s+3000,00\s+450,00", t)
        Assert.Matches("Totaal\s+5500,00\s+5500,00\s+770,00", t)
    End Sub

    <Fact>
    Public Sub AfzenderBouwtHetKenmerkVanDeAangifte()
        Opzet()
        WgNr = "001" : LeesWgStam()
        ' The single-digit tijdvak "3" is padded to "03"; the year-correction kenmerk uses tijdvak
        ' "81" with the same volgnummer.
        Jaar = "2026" : XmlAangTijdvak = "3" : XOpslagVolgNr = "0007" : JaarCorr = True : XmlAangTijdvakCorr = "81"
        Dim af As New Frm4Afzender
        af.BeginXml()
        Dim datum = Date.Now.ToString("yyMMdd")
        Assert.Equal("LOGI123456782L01LA26030007" & datum, XKenmerk)
        Assert.Equal("LOGI123456782L01LA26810007" & datum, XJaarCorrKenmerk)
        ' With JopBel set, BeginXml puts tijdvak 98 in the main kenmerk.
        JopBel = True
        af.BeginXml()
        Assert.Equal("LOGI123456782L01LA26980007" & datum, XKenmerk)
        ' January volgnummer 1 and February volgnummer 2 give references that differ only in the
        ' leading digit and in the tijdvak digits.
        Assert.Equal(BetaalkenmerkNieuw("LOGI123456782L01LA26010001" & datum), "8123456782660100")
        Assert.Equal(BetaalkenmerkNieuw("LOGI123456782L01LA26020002" & datum), "0123456782660200")
    End Sub

    <Fact>
    Public Sub LoonheffingskortingInDeXml()
        Dim map = Opzet()
        ' Pietersen's slips switch from J- to N-, so the XML must carry J for Jansen, then N for
        ' Pietersen.
        File.WriteAllText(map & "001/001SL0002.dat", File.ReadAllText(map & "001/001SL0002.dat").Replace("""J-311JJ""", """N-311JJ"""))
        MetAntwoord(Sub() NaarPrint())
        Dim xml = File.ReadAllText(map & "001/tempxml.tmp")
        Assert.Equal({"J", "N"}, Regex.Matches(xml, "<IndLhKort>(.)</IndLhKort>").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Sub

    <Fact>
    Public Sub CorrectieAchterafTotInDeHistorie()
        Opzet()
        MetAntwoord(Sub()
                        ' Script 2 files January for 001 only, giving a history entry to correct.
                        Serie(1, 2)
                        CType(Knop(Venster("FrmLaSerie"), "cmdTerug"), Button).PerformClick()
                        Kies("cmdAangifte")
                        Dim f1 = CType(Venster("Frm1Tijdvak"), Frm1Tijdvak)
                        CType(Knop(f1, "lstTV"), ListBox).SelectedIndex = 13
                        ' achter de licentiecontrole van cmdOK: wat cmdOK daarna doet
                        XmlAangTijdvak = "13" : AllTheWay = True
                        f1.KnopOkClick()
                        Call New Frm2Log1().Show()
                        f1.Close()
                        Dim pr = Wacht("Frm6PrLA")
                        pr.GetType.GetMethod("XLHmaken").Invoke(pr, Nothing) ' achter de democontrole van de indienknoppen
                        CType(Knop(pr, "cmdTerug"), Button).PerformClick()
                        Kies("cmdHist")
                        Dim hi = Wacht("FrmHist")
                        Dim lijst = CType(Knop(hi, "lstHist"), ListBox)
                        ' Selects the first year correction in the history; FindIndex gives -1 if
                        ' it is missing, which leaves nothing selected.
                        lijst.SelectedIndex = lijst.Items.Cast(Of String).ToList.FindIndex(Function(r) r.Contains("Jaarcorrectie nr.1"))
                        CType(Knop(hi, "cmdZien"), Button).PerformClick()
                    End Sub, DialogResult.Yes)
        ' Yes answers the dialogs; the expected message names tijdvak 2 with 1748.
        Assert.Contains("Tijdvak 2 = 1748", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub PrintenZonderFout()
        Opzet()
        MetAntwoord(Sub() CType(Knop(NaarPrint(), "cmdPrint"), Button).PerformClick())
        Assert.Empty(Beantwoord)
    End Sub

    <Fact>
    Public Sub PdfMetHetWachtwoordVanDeWerkgever()
        Dim map = Opzet()
        ' WG(39) holds the PDF password and is written back before the print form reads the
        ' employer.
        WgNr = "001" : LeesWgStam() : WG(39) = "geheim" : SchrijfWgStam()
        MetAntwoord(Sub() CType(Knop(NaarPrint(), "cmdPDF"), Button).PerformClick(), invullen:=Klik("Save"))
        ' An encrypted PDF carries an /Encrypt entry, so the raw file text is searched for it.
        Assert.Contains("/Encrypt", File.ReadAllText(map & "exp/001Loonaangifte01.pdf"))
    End Sub

    <Fact>
    Public Sub MailAlsPdfViaLogiMail()
        Dim map = Opzet()
        MetAntwoord(Sub() CType(Knop(NaarPrint(), "cmdEmail"), Button).PerformClick())
        Assert.True(File.Exists(map & "001/LMail001Loonaangifte.pdf"))
        Dim mail = File.ReadAllText(map & "emeel.txt")
        Assert.Contains("wg001@example.nl", mail)
        Assert.Contains("LMail001Loonaangifte.pdf", mail)
        Assert.Contains("LogiMail.exe", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub IndienenBlijftAchterDeDemocontrole()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim pr = NaarPrint()
                        ' Each of the five submit buttons must stop at the demo check with its own
                        ' message, leaving no XLH or export file.
                        For Each k In {"cmdXml", "cmdCentraal", "cmdXmlBapi", "cmdLis", "cmdWebLA"}
                            CType(Knop(pr, k), Button).PerformClick()
                        Next
                    End Sub)
        Assert.Equal(5, Beantwoord.Where(Function(b) b.Contains("demoversie")).Count)
        Assert.Empty(Xlh(map, "001"))
        Assert.Empty(Directory.GetFiles(map & "exp"))
    End Sub

    <Fact>
    Public Sub AchterDeControleHistorieKopieEnWebspecificatie()
        Dim map = Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Dim pr = NaarPrint()
                        ' XLHmaken is invoked directly; the assertions show it copies tempxml.tmp
                        ' to the kenmerk-named XLH and sets LaXmlGemaakt.
                        pr.GetType.GetMethod("XLHmaken").Invoke(pr, Nothing)
                        Dim web As New FrmPrWebLA
                        web.Show()
                        t = Tekst(web)
                    End Sub)
        Assert.Equal(File.ReadAllText(map & "001/tempxml.tmp"), File.ReadAllText(map & "001/" & XKenmerk & ".XLH"))
        Assert.True(LaXmlGemaakt)
        Assert.Contains("123456782L01", t)
        Assert.Contains("Pietersen", t)
    End Sub

    <Fact>
    Public Sub VersleutelenMetDeGegevenSleutel()
        Dim map = NieuwePad()
        File.WriteAllText(map & "a.xml", "<Loonaangifte/>")
        ' The third argument picks the direction: False encrypts a.xml into lhcrypt.a.xml, True
        ' decrypts it back.
        Assert.True(lhCryptor.RobsCrypt(map, "a.xml", False, "sleutel"))
        Assert.DoesNotContain("Loonaangifte", File.ReadAllText(map & "lhcrypt.a.xml"))
        File.Delete(map & "a.xml")
        ' With the plaintext removed, a wrong key returns False and only the right key restores
        ' the original text.
        Assert.False(lhCryptor.RobsCrypt(map, "a.xml", True, "andere"))
        Assert.True(lhCryptor.RobsCrypt(map, "a.xml", True, "sleutel"))
        Assert.Equal("<Loonaangifte/>", File.ReadAllText(map & "a.xml"))
    End Sub

    <Fact>
    Public Sub SepaVoorHetBedragVanDeAangifte()
        Dim map = Opzet()
        ' Klik answers the save dialog and the OK box that follow.
        MetAntwoord(Sub() CType(Knop(NaarPrint(), "btnSepa"), Button).PerformClick(), invullen:=Klik("Save", "OK"))
        Dim sepa = File.ReadAllText(Directory.GetFiles(map & "exp", "SEPA001loonaangifte*.XML").Single)
        ' The SEPA file holds 1748.00, the betaalkenmerk as reference, the employer IBAN from
        ' w(11) and IbanBeldienstNorm.
        Assert.Contains("<InstdAmt Ccy=""EUR"">1748.00</InstdAmt>", sepa)
        Assert.Contains("<Ref>8123456782660100</Ref>", sepa)
        Assert.Contains("<IBAN>NL91ABNA0417164300</IBAN>", sepa)
        Assert.Contains("<IBAN>" & IbanBeldienstNorm & "</IBAN>", sepa)
    End Sub

    <Fact>
    Public Sub HistorieToontEnVerwijdertEenAangifte()
        Dim map = Opzet()
        Dim lijst As String = "", t As String = ""
        MetAntwoord(Sub()
                        Dim pr = NaarPrint()
                        pr.GetType.GetMethod("XLHmaken").Invoke(pr, Nothing)
                        CType(Knop(pr, "cmdTerug"), Button).PerformClick()
                        Kies("cmdHist")
                        Dim hi = Wacht("FrmHist")
                        lijst = String.Join("|", CType(Knop(hi, "lstHist"), ListBox).Items.Cast(Of Object))
                        CType(Knop(hi, "cmdZien"), Button).PerformClick()
                        t = Tekst(Wacht("Frm6PrLA"))
                        ' CmdWeg_Click deletes the shown filing once Yes confirms it; afterwards
                        ' no XLH remains and a single .KIL file does.
                        Roep(hi, "CmdWeg_Click")
                    End Sub, DialogResult.Yes)
        Assert.Contains("Januari LOGI123456782L01LA2601", lijst)
        Assert.Contains("1748", t)
        Assert.Empty(Xlh(map, "001"))
        Assert.Single(Directory.GetFiles(map & "001", "*.KIL"))
    End Sub

    <Fact>
    Public Sub SerieMaaktDeAangiftenEnDeMaillijst()
        Dim map = Opzet()
        Dim scriptPad As String = ""
        MetAntwoord(Sub()
                        ' Script 1 covers both employers; cmdScrippie then runs the scripts step.
                        Dim se = Serie(1, 1)
                        CType(Knop(se, "cmdScrippie"), Button).PerformClick()
                        scriptPad = Pad
                    End Sub)
        ' Each employer gets one export XML named by its own kenmerk, and 002 also an XLH in its
        ' folder.
        Assert.Single(Directory.GetFiles(map & "exp", "LOGI123456782L01LA2601*.XML"))
        Assert.Single(Directory.GetFiles(map & "exp", "LOGI111222333L01LA2601*.XML"))
        Assert.Single(Xlh(map, "002"))
        Dim lijst = File.ReadAllLines(map & "LogiMailLa.tmp")
        Assert.Equal(2, lijst.Length)
        ' LogiMailLa.tmp holds one line per employer; 001's carries reference, amount and address.
        Assert.Contains("8123456782660100;1748;wg001@example.nl", lijst(0))
        Assert.Contains("Klaar. Er zijn geen bijzonderheden.", String.Join("|", Beantwoord))
        Assert.Contains("Scripts loonaangifte in serie", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub GewijzigdTijdvakWordtGecorrigeerd()
        Dim map = Opzet()
        Dim logboek As String = ""
        MetAntwoord(Sub()
                        Serie(1, 2)
                        Dim jan = Xlh(map, "001").Single
                        ' Lowering January's filed LnLbPh to 2900 makes the filing differ from the
                        ' slips, so the February run must add a correction for January.
                        File.WriteAllText(jan, File.ReadAllText(jan).Replace("<LnLbPh>3000.00</LnLbPh>", "<LnLbPh>2900.00</LnLbPh>"))
                        logboek = Log(Serie(2, 2))
                    End Sub)
        Assert.Contains("Correctie tijdvak 01-01-2026 tm 31-01-2026", logboek)
        Dim feb = File.ReadAllText(Xlh(map, "001")(1))
        Assert.Contains("<TijdvakCorrectie>", feb)
        ' The correction block must start at 1 January 2026.
        Assert.Contains("<DatAanvTv>2026-01-01</DatAanvTv>", feb.Substring(feb.IndexOf("<TijdvakCorrectie>")))
    End Sub

    <Fact>
    Public Sub CumulatiefTeltDeAangiftenVanHetJaar()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        ' January and February are filed first so the cumulative view has two
                        ' filings.
                        Serie(1, 2)
                        Serie(2, 2)
                        CType(Knop(Venster("FrmLaSerie"), "cmdTerug"), Button).PerformClick()
                        Kies("cmdCumulatief")
                        Dim f3 = Wacht("Frm3Log2")
                        Klaar(f3, "Act2Gedaan")
                        CType(Knop(f3, "cmdOK"), Button).PerformClick()
                        t = Tekst(Wacht("Frm6PrLA"))
                    End Sub)
        ' Jansen over two months: loonheffing 900 = 2 × 450 and WAO premium 360 = 2 × 180; 6000,00
        ' is his total wage and February's row shows 770.
        Assert.Matches("Jansen\s+900,00\s+360,00", t)
        Assert.Contains("6000,00", t)
        Assert.Matches("Februari\s+770", t)
    End Sub

    <Fact>
    Public Sub JaarloonopgaafWordtEenCorrectieVanHetJaar()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Kies("cmdJop")
                        Tijdvak(1, "cmdOK")
                        ' The sender form's OK builds the XML for the annual statement.
                        CType(Knop(Wacht("Frm4Afzender"), "cmdOK"), Button).PerformClick()
                        Assert.NotNull(Wacht("Frm6PrLA"))
                    End Sub)
        Dim xml = File.ReadAllText(map & "001/tempxml.tmp")
        Assert.Contains("<Jaarloonopgaaf xmlns", xml)
        Assert.Contains("<TijdvakCorrectie>", xml)
        ' The annual statement is written as a correction without TotGen, and its kenmerk carries
        ' tijdvak 98.
        Assert.DoesNotContain("<TotGen>", xml)
        Assert.Contains("LA2698", XKenmerk)
    End Sub

    <Fact>
    Public Sub PensioenaangifteVanuitHetMenu()
        ' keuzeMenu "72" switches the module to the pension-fund filing.
        Opzet("72")
        Dim uitleg As String = "", titel As String = "", mailKnop As Boolean = True
        MetAntwoord(Sub()
                        Dim pr = NaarPrint()
                        pr.GetType.GetMethod("XLHmaken").Invoke(pr, Nothing)
                        CType(Knop(pr, "cmdTerug"), Button).PerformClick()
                        Kies("cmdHist")
                        Dim hi = Wacht("FrmHist")
                        uitleg = Knop(hi, "label3").Text
                        ' In this mode the history's delete button is disabled and the preview
                        ' hides its mail button.
                        Assert.False(Knop(hi, "CmdWeg").Enabled)
                        CType(Knop(hi, "cmdZien"), Button).PerformClick()
                        Dim pe = Wacht("Frm6PrLA")
                        titel = pe.Text
                        mailKnop = Knop(pe, "cmdEmail").Visible
                    End Sub)
        Assert.Contains("RECREATIE", uitleg)
        Assert.Equal("Loonaangifte naar pensioenfonds Recreatie 2026", titel)
        Assert.False(mailKnop)
    End Sub

    <Fact>
    Public Sub SlipVanEenAnderJaarStoptDeTelling()
        Dim map = Opzet()
        ' Moving Pietersen's slip dates to 2025 must stop the count with a boekjaar message and
        ' set quitingApplication.
        File.WriteAllText(map & "001/001SL0002.dat", File.ReadAllText(map & "001/001SL0002.dat").Replace("/2026""", "/2025"""))
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Dim tot = Date.Now.AddSeconds(30)
                        ' Polls for up to 30 seconds until the message arrives, with DoEvents
                        ' keeping the count running.
                        Do Until Beantwoord.Any(Function(b) b.Contains("boekjaar")) OrElse Date.Now > tot
                            Application.DoEvents()
                        Loop
                    End Sub)
        Assert.Contains("niet van dit boekjaar", String.Join("|", Beantwoord))
        Assert.True(quitingApplication)
    End Sub

    <Fact>
    Public Sub FoutWerkgeversbestandSluitDeModule()
        Dim map = Opzet()
        ' A bare "0" in WG(21) lacks the period data, so the employer file is rejected as soon as
        ' the module starts.
        WgNr = "001" : LeesWgStam() : WG(21) = "0" : SchrijfWgStam()
        MetAntwoord(Sub() Kies("cmdAangifte"))
        Assert.Contains("werkgeversbestand lijkt niet correct", String.Join("|", Beantwoord))
        Assert.True(quitingApplication)
    End Sub

    <Fact>
    Public Sub TekensInDeXml()
        ' TekenCheck escapes &, ', < and > inside the element and keeps the tabs; with a limit of
        ' 3 it cuts the content to ABC.
        Assert.Equal(vbTab & "<NmIP>A &amp; B&apos;s &lt;1&gt;</NmIP>", TekenCheck(vbTab & "<NmIP>A & B's <1></NmIP>", 200))
        Assert.Equal("<Voorl>ABC</Voorl>", TekenCheck("<Voorl>ABCDEFG</Voorl>", 3))
        ' The euro sign, code 8364, lies outside ISO-8859-1, so CheckIso8859 sets VermoedFout and
        ' reports the code in PrFouten.
        X = vbTab & "<SignNm>Jansen" & ChrW(8364) & "</SignNm>"
        Pft = 0 : VermoedFout = False
        CheckIso8859()
        Assert.True(VermoedFout)
        Assert.Contains("8364", PrFouten(1))
    End Sub

    <Fact>
    Public Sub BsnElfproef()
        ' Elfproef: 9·1 + 8·1 + 7·1 + 6·2 + 5·2 + 4·2 + 3·3 + 2·3 − 1·3 = 66, divisible by 11, so
        ' Fout stays 0; ending in 4 gives 65 and Fout 1.
        sofiCheck("111222333")
        Assert.Equal(0, Fout)
        sofiCheck("111222334")
        Assert.Equal(1, Fout)
        ' An eight-digit number fails; SofiLeeg strips spaces and dots.
        sofiCheck("12345678")
        Assert.Equal(1, Fout)
        Assert.Equal("123456782", SofiLeeg(" 123.456.782 "))
    End Sub

    <Fact>
    Public Sub TijdvakkenUitDeWerkgever()
        Opzet()
        WgNr = "001" : LeesWgStam() : Jaar = "2026"
        ' With the standard periods, index 1 is February: 01-02 to 28-02.
        VulTijdvakken()
        Assert.Equal("01-02-2026", LaTV(1, 0))
        Assert.Equal("28-02-2026", LaTV(1, 1))
        ' A leading "1" and 13 ten-character "DD-MMDD-MM" segments define own periods; Mid at 12
        ' replaces the second segment, since position 1 holds the flag and the first segment fills
        ' 2 to 11.
        WG(21) = "1" & String.Concat(Enumerable.Range(0, 13).Select(Function(a) "01-0128-01"))
        Mid(WG(21), 12, 10) = "29-0125-02"
        VulTijdvakken()
        Assert.Equal("29-01-2026", LaTV(1, 0))
        Assert.Equal("25-02-2026", LaTV(1, 1))
        Assert.Equal("2 = 29-01 tm 25-02", vla(1))
    End Sub

    <Fact>
    Public Sub HistorieLezenEnZoeken()
        Dim map = Opzet()
        WgNr = "001"
        ' Only names with a full kenmerk count: kort.XLH is skipped, so XLHlaatste is 2 and XLHs,
        ' 1-based and sorted, starts with January.
        File.WriteAllText(map & "001/LOGI123456782L01LA26020002261218.XLH", "<?xml?>" & vbLf & vbTab & vbTab & "<LhNr>123456782L01</LhNr>" & vbLf & vbTab & "<TotTeBet>1748</TotTeBet>")
        File.WriteAllText(map & "001/LOGI123456782L01LA26010001261218.XLH", "")
        File.WriteAllText(map & "001/kort.XLH", "")
        Indexeer()
        Assert.Equal(2, XLHlaatste)
        Assert.StartsWith("LOGI123456782L01LA2601", XLHs(1))
        ' LeesXML splits the file into lines in Ber, here 3; ZoekInX returns the line holding the
        ' tag and sets P1 and P2 around its value, or returns 0 when the tag is absent.
        LeesXML(map & "001/" & XLHs(2), False)
        Assert.Equal(3, BerLaatste)
        Dim r = ZoekInX("<TotTeBet>", 1, BerLaatste)
        Assert.Equal(3, r)
        Assert.Equal("1748", Mid(Ber(r), P1, P2 - P1))
        Assert.Equal(0, ZoekInX("<TotGen>", 1, BerLaatste))
    End Sub

    <Fact>
    Public Sub NieuweRunBegintBijNul()
        ' Values planted in several arrays and one total must all be zero after AlleVarLeeg.
        LnLbPh(1, 1, 0) = 5 : WrknBijdrAut(1, 1, 0) = 3 : TAinglbph = 7 : Ainglbph(2) = 4 : TeKorrigerenTV(1) = 2
        AlleVarLeeg()
        Assert.Equal(0, LnLbPh(1, 1, 0))
        Assert.Equal(0, WrknBijdrAut(1, 1, 0))
        Assert.Equal(0, TAinglbph)
        Assert.Equal(0, Ainglbph(2))
        Assert.Equal(0, TeKorrigerenTV(1))
    End Sub

    ''' <summary>Een aangifte voor januari 2026 van 001 in de historie (bij het kiezen telt alleen de naam).</summary>
    Private Shared Sub JanuariIngediend(map As String)
        File.WriteAllText(map & "001/LOGI123456782L01LA26010001261218.XLH", "")
    End Sub

    <Fact>
    Public Sub ReedsIngediendTijdvakAfwijzenLaatDeKeuzeOpen()
        ' No refuses a tijdvak already filed: the tijdvak form stays open and Frm2Log1 does not
        ' open.
        JanuariIngediend(Opzet())
        Dim keuzeOpen As Boolean
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Application.DoEvents()
                        keuzeOpen = Venster("Frm1Tijdvak") IsNot Nothing AndAlso Venster("Frm2Log1") Is Nothing
                    End Sub, DialogResult.No)
        Assert.Contains("reeds een aangifte ingediend", String.Join("|", Beantwoord))
        Assert.True(keuzeOpen)
    End Sub

    <Fact>
    Public Sub ReedsIngediendTijdvakTochIndienenGaatDoor()
        JanuariIngediend(Opzet())
        Dim startZichtbaar As Boolean = True, f3 As Form = Nothing
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Dim f2 = Wacht("Frm2Log1")
                        Klaar(f2, "Act1Gedaan")
                        ' Yes goes on past the warning; after OK the start screen is hidden while
                        ' Frm3Log2 is shown.
                        CType(Knop(f2, "cmdOK"), Button).PerformClick()
                        f3 = Wacht("Frm3Log2")
                        startZichtbaar = Application.OpenForms.OfType(Of Frm0WgKies).Any(Function(f) f.Visible)
                    End Sub, DialogResult.Yes)
        Assert.NotNull(f3)
        Assert.False(startZichtbaar)
    End Sub

    <Fact>
    Public Sub EindheffingVanEenAndereCategorieStoptHetProgrammaNiet()
        Dim map = Opzet()
        ' Two eindheffing records: category 2C triggers a "KAN NIET" message, but the count still
        ' finishes and books 100.
        File.WriteAllLines(map & "001/001EINDH.DAT", {"2C Vrij", "2G Tijdelijke knelpunten"}.Select(
                           Function(c) String.Join(",", {"1", "31/01/2026", "", "Reis", "100", c, "", "", "", "", "", "0", "100", "", ""}.Select(Function(v) """" & v & """"))))
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Klaar(Wacht("Frm2Log1"), "Act1Gedaan")
                    End Sub)
        Assert.Contains("EINDHEFFING 2C Vrij KAN NIET", String.Join("|", Beantwoord))
        Assert.Equal(100, EHPublUitk(1, 0))
    End Sub

    <Fact>
    Public Sub Sector52MetRisicogroepBuiten7Tot11IsFataal()
        Opzet()
        ' Sector 52 with risk group 02, outside groups 7 to 11, must be logged as fatal and set
        ' FataalFout.
        WgNr = "001" : LeesWgStam() : WG(378) = "SRCODE=05202" : SchrijfWgStam()
        Dim logboek As String = ""
        MetAntwoord(Sub()
                        Kies("cmdAangifte")
                        Tijdvak(1, "cmdOK")
                        Dim f2 = Wacht("Frm2Log1")
                        Klaar(f2, "Act1Gedaan")
                        logboek = Log(f2)
                    End Sub)
        Assert.Contains("FATAAL: RISICOGROEP > 2 BIJ SECTOR 52", logboek)
        Assert.True(FataalFout)
    End Sub

    <Fact>
    Public Sub AwfGrondslagZonderPremieIsFataalInDeSerie()
        Dim map = Opzet()
        For Each f In Directory.GetFiles(map & "001", "001SL*.dat")
            ' Without the WNSWE premium rows, 001 has an AWF basis but no premium, a fatal check
            ' in the serie that writes no export.
            File.WriteAllLines(f, File.ReadAllLines(f).Where(Function(r) Not r.Contains("WNSWE*")))
        Next
        MetAntwoord(Sub() Serie(1, 2))
        Assert.Contains("L3-xmlkop FATAAL: Awf grondslag > 0 maar premie =0 (L0032)", PrFouten)
        Assert.Empty(Directory.GetFiles(map & "exp"))
    End Sub

    <Fact>
    Public Sub EindeVanDeJaarloonopgaafSluitAlleenHetPrintscherm()
        Opzet()
        MetAntwoord(Sub()
                        Kies("cmdJop")
                        Tijdvak(1, "cmdOK")
                        CType(Knop(Wacht("Frm4Afzender"), "cmdOK"), Button).PerformClick()
                        ' Ending the print after the annual statement closes only that form,
                        ' without the no-filing message or quitting.
                        Roep(Wacht("Frm6PrLA"), "CmdEinde_Click")
                    End Sub)
        Assert.DoesNotContain("geen loonaangifte gemaakt", String.Join("|", Beantwoord))
        Assert.False(quitingApplication)
    End Sub

    <Fact>
    Public Sub PensioenaangifteZonderMailEnWebknop()
        Opzet("72")
        Dim zichtbaar As New List(Of Boolean)
        MetAntwoord(Sub()
                        Dim pr = NaarPrint()
                        ' Mail and web buttons stay hidden both before and after the BAPI submit
                        ' in pension mode.
                        zichtbaar.Add(Knop(pr, "cmdEmail").Visible Or Knop(pr, "cmdWebLA").Visible)
                        CType(Knop(pr, "cmdXmlBapi"), Button).PerformClick()
                        zichtbaar.Add(Knop(pr, "cmdEmail").Visible Or Knop(pr, "cmdWebLA").Visible)
                    End Sub)
        Assert.Equal({False, False}, zichtbaar)
    End Sub

    <Fact>
    Public Sub HistorieToontHalfjaaraangiften()
        Dim map = Opzet()
        ' Tijdvak 91 and 92 are the two half years, listed as 0101 tm 3006 and 0107 tm 3112.
        File.WriteAllText(map & "001/LOGI123456782L01LA26910001261218.XLH", "")
        File.WriteAllText(map & "001/LOGI123456782L01LA26920002261218.XLH", "")
        Dim lijst As String = ""
        MetAntwoord(Sub()
                        Kies("cmdHist")
                        lijst = String.Join("|", CType(Knop(Wacht("FrmHist"), "lstHist"), ListBox).Items.Cast(Of Object))
                    End Sub)
        Assert.Contains("0101 tm 3006 LOGI123456782L01LA2691", lijst)
        Assert.Contains("0107 tm 3112 LOGI123456782L01LA2692", lijst)
    End Sub

    <Fact>
    Public Sub WebspecificatieToontDeDatumsVanDeSector()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        NaarPrint()
                        ' AangifteZien names the XML the preview reads; only the DatAanv after
                        ' SectorRisicogroep moves to 15 January, leaving earlier dates alone, and
                        ' the web specification must show that date.
                        Dim xml = File.ReadAllText(AangifteZien)
                        Dim s = xml.IndexOf("<SectorRisicogroep>")
                        File.WriteAllText(AangifteZien, xml.Substring(0, s) & xml.Substring(s).Replace("<DatAanv>2026-01-01<", "<DatAanv>2026-01-15<"))
                        Dim web As New FrmPrWebLA
                        web.Show()
                        t = Tekst(web)
                    End Sub)
        Assert.Matches("Begindatum\s+2026-01-15", t)
    End Sub
    <Fact>
    Public Sub NegatievePremieSectorfondsInDePrint()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        NaarPrint()
                        Dim xml = File.ReadAllText(AangifteZien)
                        Dim b = xml.IndexOf("<CollectieveAangifte>"), e = xml.IndexOf("</CollectieveAangifte>")
                        ' Only inside CollectieveAangifte: $1 keeps the tag name and a minus is
                        ' put before each PrLnWgf and PrWgf value.
                        File.WriteAllText(AangifteZien, xml.Substring(0, b) & Regex.Replace(xml.Substring(b, e - b), "<(PrLnWgf|PrWgf)>", "<$1>-") & xml.Substring(e))
                        Dim pr As New Frm6PrLA
                        pr.Show()
                        t = Tekst(pr)
                    End Sub)
        ' The sector row shows 5500 twice and the negated -5500; the totals read 770, 330, 55, 148
        ' and -82.
        Assert.Matches("PrLnSectP\s+5500\s+5500\s+-5500", t)
        Assert.Matches("Totaal\s+770\s+330\s+55\s+148\s+-82\s", t)
    End Sub
    <Fact>
    Public Sub SerieNaEenFoutWeerTeGebruiken()
        Dim map = Opzet()
        Dim knoppen As New List(Of Boolean)
        MetAntwoord(Sub()
                        Kies("cmdSerie")
                        Dim se = Venster("FrmLaSerie")
                        ' Pointing lblOpslag at a missing folder makes CmdOk_click fail;
                        ' afterwards all four buttons must be enabled again.
                        Knop(se, "lblOpslag").Text = map & "bestaatniet"
                        Serie(1, 1)
                        knoppen.AddRange({"cmdOK", "cmdScrippie", "cmdTerug", "cmdEinde"}.Select(Function(k) Knop(se, k).Enabled))
                    End Sub)
        Assert.Contains("CmdOk_click", String.Join("|", Beantwoord))
        Assert.DoesNotContain(False, knoppen)
    End Sub
End Class
