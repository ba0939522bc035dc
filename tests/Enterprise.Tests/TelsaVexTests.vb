' Runs the settings program's forms and module functions. Opzet builds a fresh folder with fixed
' tables, a fund table extended with a fourth fund, and two employers with employees, indexes and
' payslips. It then loads the employer index and percentages and fixes the year. Tests open forms,
' click buttons or call private methods by reflection through Roep and Algemeen, then read report
' tables back through Rij or check the files written. Tests that close forms clear
' quitingApplication afterwards, and mail actions are checked through the PDF and text files they
' leave.
Imports System.Reflection
Imports C1.C1Preview
Imports TelsaVex

''' <summary>
''' Instellingen (007, instell.exe) via zijn eigen vensters en de functies van InstellingenAlgemeen. Zonder
''' licentiesleutel stopt het reorganiseren bij de sleutel en blijft de werknemerslijst leeg: die tests beginnen
''' achter de controle (de fasen van het reorganiseren, een werknemer in de lijst gezet).
''' </summary>
Public Class TelsaVexTests
    ''' <summary>
    ''' Public, non-public, instance and static members all match, so one set of flags reaches
    ''' private handlers and module functions; an overloaded name would make GetMethod ambiguous.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' Arguments are passed as given, so their count and types must match the method. An exception
    ''' thrown inside arrives wrapped in TargetInvocationException.
    ''' </summary>
    Private Shared Function Roep(obj As Object, naam As String, ParamArray args() As Object) As Object
        Return obj.GetType.GetMethod(naam, Vlag).Invoke(obj, args)
    End Function

    ''' <summary>Een functie van module InstellingenAlgemeen (Friend in instell.exe).</summary>
    Private Shared Function Algemeen(naam As String) As Object
        ' The module is Friend, so it is found by type name and invoked with no instance and no
        ' arguments.
        Return GetType(frm_Reorg).Assembly.GetType("TelsaVex.InstellingenAlgemeen").GetMethod(naam, Vlag).Invoke(Nothing, Nothing)
    End Function

    ''' <summary>Rij r van tabel naam in het rapport van frm, de cellen 0..15 gescheiden door "|" (rechts ingekort).</summary>
    Private Shared Function Rij(frm As Form, naam As String, r As Integer) As String
        ' Tables are looked up by name in the form's private report. Sixteen cells are joined and
        ' trailing empty cells trimmed, so "001|Totaal|1|2|1" plus eleven bars and "4" puts the 4
        ' in cell 15.
        Dim report = CType(frm.GetType.GetField("report", Vlag).GetValue(frm), C1PrintDocument)
        Dim tabel = New ReportFunctions().FindTable(report, naam)
        Return String.Join("|", Enumerable.Range(0, 16).Select(Function(k) tabel.Cells(r, k).Text)).TrimEnd("|"c)
    End Function

    Private Shared Function Wg(naam As String, groep As String, ParamArray fondsen() As Integer) As String()
        ' Every line starts empty, so WriteAllLines never writes Nothing.
        Dim r(949) As String
        For i = 0 To 949
            r(i) = ""
        Next
        r(0) = naam : r(9) = naam.Split(" "c)(0).ToLower & "@example.nl" : r(39) = New String(" "c, 19) & groep
        For k = 1 To fondsen.Length
            ' Fund slot k uses lines k*30+19, +20 and +42: fund 1 uses 49, 50 and 72, fund 2 uses
            ' 79, 80 and 102.
            r(k * 30 + 19) = "Inhouding " & k : r(k * 30 + 20) = "1" : r(k * 30 + 42) = fondsen(k - 1).ToString
        Next
        Return r
    End Function

    Private Shared Function Em(naam As String, geboren As String, Optional inDienst As String = "") As String()
        Return Enumerable.Range(1, 211).Select(Function(i) If(i = 1, naam, If(i = 2, "J.".PadRight(10), If(i = 10, geboren, If(i = 211, inDienst, ""))))).ToArray
    End Function

    Private Shared Function Slips(ParamArray perioden() As Integer) As String()
        Dim uit As New List(Of String)
        For Each p In perioden
            For r = 0 To 21
                Dim v = Enumerable.Repeat("", 15).ToArray
                If r = 0 Then v(0) = "STARTSLIP" : v(1) = p.ToString
                ' Period 2 gets "1.234.50" with two points, which the reorganisation log reports.
                If r = 19 Then v(0) = "100" : v(1) = If(p = 2, "1.234.50", "1500.00")
                If r = 21 Then v(0) = "EINDESLIP"
                uit.Add(String.Join(";", v.Select(Function(x) """" & x & """")))
            Next
        Next
        Return uit.ToArray
    End Function

    ''' <summary>
    ''' Pad met de vaste tabellen (fondsen.fix met een vierde fonds WNSWE*), werkgever 001 (werknemers 0001 en 0002,
    ''' fondsen 1 en 4) en 002 (werknemer 0007, fonds 3), hun indexen, boekingen en aangiften; WGdex en AP
    ''' ingelezen en ditJaar gezet zoals StartAltijd doet.
    ''' </summary>
    Private Shared Function Opzet() As String
        Dim map = NieuwePad()
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        gebruiker.loginNaam = "jan"
        GeneralFunctions.quitingApplication = False
        ' Fixed tables are copied from the test output folder; fondsen.fix is rewritten just
        ' below.
        For Each f In {"fondsen.fix", "algperc.fix", "masgrt.fix", "masgrt2.fix", "maslk.fix", "masreser.fix", "MASRTB.FIX", "minloon.fix"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), map & f)
        Next
        ' Only lines containing ";" are kept, which drops any old EINDE line. Fund 4 and a new
        ' EINDE are appended, so the terminator stays last.
        File.WriteAllLines(map & "fondsen.fix", File.ReadAllLines(map & "fondsen.fix").Where(Function(r) r.Contains(";")).Concat(
                           {"4;Werkhervatting;6;WNSWE*;12345;0;0.6000;0.0000;N;BD;*;*;0000C;N;*;J;*;*;*;*;*;*;0;*", "EINDE"}))
        Directory.CreateDirectory(map & "001")
        Directory.CreateDirectory(map & "002")
        File.WriteAllLines(map & "001/001wg.dat", Wg("Bakkerij Korrel", "07", 1, 4))
        File.WriteAllLines(map & "002/002wg.dat", Wg("Garage Piston", "08", 3))
        File.WriteAllLines(map & "dexwg.kop", {"001 Bakkerij Korrel", "002 Garage Piston"})
        ' 0002 is listed before 0001 on purpose; after reorganisation the test expects the index
        ' sorted and quoted.
        File.WriteAllLines(map & "001/001emdex.dat", {"0002 Bos, J.", "0001 Jansen, J."})
        File.WriteAllLines(map & "002/002emdex.dat", {"0007 Smit, J."})
        File.WriteAllLines(map & "001/001EM0001.dat", Em("Jansen", "12/05/1980", "01/03/2026"))
        File.WriteAllLines(map & "001/001EM0002.dat", Em("Bos", "03/11/1975"))
        File.WriteAllLines(map & "002/002EM0007.dat", Em("Smit", "01/01/2000"))
        ' Periods per employee: 0001 has 3 and 4, 0002 has 1, 2 and 3, and 0007 has 5. The booking
        ' counts come from these.
        File.WriteAllLines(map & "001/001SL0001.dat", Slips(3, 4))
        File.WriteAllLines(map & "001/001SL0002.dat", Slips(1, 2, 3))
        File.WriteAllLines(map & "002/002SL0007.dat", Slips(5))
        ' These read the files just written, so they must run after them.
        LeesWgDex()
        LeesAlgpercFix()
        ' The year is fixed so that year-bound output, such as 2026 in the sector list, stays
        ' stable.
        ditJaar = 2026
        Beantwoord.Clear()
        Return map
    End Function

    <Fact>
    Public Sub ReorganiserenZonderSleutelStoptBijDeSleutel()
        Dim map = Opzet()
        Directory.CreateDirectory(map & "oudtezippenmap")
        MetAntwoord(Sub()
                        Dim frm As New frm_Reorg
                        frm.Show()
                        Veld(Of Button)(frm, "cmd_Start").PerformClick()
                    End Sub)
        ' Without a key, a message with this title is answered; the leftover folder is kept and no
        ' grt file is made.
        Assert.Contains("frm_Reorg - Reorganiseren", String.Join("|", Beantwoord))
        Assert.True(Directory.Exists(map & "oudtezippenmap"))
        Assert.False(File.Exists(map & "001/001grt.dat"))
    End Sub

    ''' <summary>Achter de sleutel: de fasen zoals Reorganiseren ze na de sleutel doorloopt.</summary>
    <Fact>
    Public Sub ReorganiserenHerstelt()
        Dim map = Opzet()
        Directory.CreateDirectory(map & "oudtezippenmap")
        ' Leftover zip folders, folder 003 without an employer file, and employee 0003 with the
        ' impossible date 31/02 who is missing from the index.
        Directory.CreateDirectory(map & "001/tezippenmap1")
        Directory.CreateDirectory(map & "003")
        File.WriteAllLines(map & "001/001EM0003.dat", Em("Kwaad", "31/02/1990"))
        Dim log = ""
        MetAntwoord(Sub()
                        Dim frm As New frm_Reorg
                        frm.Show()
                        ' The slip check is switched on so that the amount with two points is
                        ' logged.
                        Veld(Of CheckBox)(frm, "chk_SlipFilesCheck").Checked = True
                        ' Fase1 returns True only when employer folders are found; the last test
                        ' shows False for an empty folder.
                        Assert.True(CBool(Roep(frm, "Fase1")))
                        ' Phases 2 to 8 are each called with 1, 2 and 3 in turn, and Fase20 runs
                        ' last.
                        For i = 1 To 3
                            For Each f In {"Fase2", "Fase3", "Fase4", "Fase5", "Fase6", "Fase7", "Fase8"}
                                Roep(frm, f, i)
                            Next
                        Next
                        Roep(frm, "Fase20")
                        log = String.Join("|", Veld(Of ListBox)(frm, "lst_Logboek").Items.Cast(Of Object))
                    End Sub)
        ' No dialog may appear during these phases.
        Assert.Empty(Beantwoord)
        Assert.False(Directory.Exists(map & "oudtezippenmap") OrElse Directory.Exists(map & "001/tezippenmap1"))
        ' The rewritten indexes hold quoted lines; they are sorted first so that only their
        ' content is compared.
        Assert.Equal({"""001 Bakkerij Korrel""", """002 Garage Piston"""}, File.ReadAllLines(map & "dexwg.kop").OrderBy(Function(r) r))
        Assert.Equal({"""0001 Jansen, J.""", """0002 Bos, J."""}, File.ReadAllLines(map & "001/001emdex.dat").OrderBy(Function(r) r))
        Assert.Equal("Afdeling 1", File.ReadAllLines(map & "001/001afd.dat")(0))
        For Each f In {"001grt.dat", "001grt2.dat", "001lk.dat", "001reser.dat", "001LK0001.dat", "001TE0002.dat"}
            Assert.True(File.Exists(map & "001/" & f), f)
        Next
        ' The log must report folder 003, the skipped employee 0003 and the amount with two
        ' points.
        Assert.Contains("003 FATAAL", log)
        Assert.Contains("WERKNEMER 0003 WORDT NIET OPGENOMEN", log)
        Assert.Contains("TweePunten: Emp 0002 Periode 2 Looncode 100 Bedrag 1.234.50", log)
    End Sub

    ''' <summary>Beantwoordt de InputBox met het nummer (vóór MetAntwoord hem met OK sluit).</summary>
    Private Shared Sub Invoer(nummer As String)
        ' A WinForms timer ticks only while messages are pumped, so it fills the first text box of
        ' any open InputBox while that box runs and sets OK to close it.
        Dim t As New Timer With {.Interval = 40}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.OfType(Of LogiSal.InputBox).ToList
                                   f.Controls.OfType(Of TextBox).First.Text = nummer
                                   f.DialogResult = DialogResult.OK
                               Next
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub WerkgeverVerwijderenNietMeerLaatstGeopend()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm As New frm_DeleteWerkgever
                        frm.Show()
                        ' The first employer is selected and its number typed as confirmation;
                        ' folder 001 must be gone and 002 untouched.
                        Veld(Of ListBox)(frm, "lst_WerkGevers").SelectedIndex = 0
                        Invoer("001")
                        Roep(frm, "lst_WerkGevers_DoubleClick", frm, EventArgs.Empty)
                    End Sub)
        GeneralFunctions.quitingApplication = False
        Assert.False(Directory.Exists(map & "001"))
        Assert.True(File.Exists(map & "002/002wg.dat"))
        Assert.Equal("""""", File.ReadAllLines(map & "instel.kop")(13))
        Assert.Equal("""002""", File.ReadAllLines(map & "instel.kop")(6))
    End Sub

    <Fact>
    Public Sub WerknemerVerwijderenAchterDeLijst()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm As New frm_DeleteWerkgever
                        frm.Show()
                        Dim lijst = Veld(Of ListBox)(frm, "lst_WerkNemers")
                        ' The list is filled by hand because it stays empty without a key.
                        lijst.Items.Add("0002 Bos, J.")
                        lijst.SelectedIndex = 0
                        Invoer("0002")
                        Roep(frm, "lst_WerkNemers_DoubleClick", frm, EventArgs.Empty)
                    End Sub)
        GeneralFunctions.quitingApplication = False
        ' Both the employee file and the slip file of 0002 must be removed, while 0001 stays.
        Assert.False(File.Exists(map & "001/001EM0002.dat") OrElse File.Exists(map & "001/001SL0002.dat"))
        Assert.True(File.Exists(map & "001/001EM0001.dat"))
    End Sub

    ''' <summary>Telt de boekingen van de werkgevers (perioden van/tot) zoals cmd_Print, en toont de checklist.</summary>
    Private Shared Function Boekingen(van As Integer, tot As Integer, ParamArray werkgevers() As String) As frm_CheckBoekingen
        Dim algemeen = GetType(frm_Reorg).Assembly.GetType("TelsaVex.InstellingenAlgemeen")
        ' The periods are static module fields set before the form reads them.
        algemeen.GetField("periode1").SetValue(Nothing, van)
        algemeen.GetField("periode2").SetValue(Nothing, tot)
        Dim kies As New frm_CheckBoekingenKies
        kies.Show()
        Dim lijst As New objListBoekingen
        Dim args = New Object() {werkgevers.ToList, lijst, van, tot}
        ' The list is read back from args(1) because Invoke copies ByRef results into the argument
        ' array.
        Assert.True(CBool(kies.GetType.GetMethod("GetBoekingenGegevens", Vlag).Invoke(kies, args)))
        Dim frm As New frm_CheckBoekingen
        frm.SetPrintGegevens = CType(args(1), objListBoekingen)
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub ChecklistBoekingenPreviewEnCsv()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm = Boekingen(2, 5, "001", "002")
                        ' The cell index equals the period: 0001 has bookings in 3 and 4, 0002 in
                        ' 2 and 3 (1 falls outside 2–5), and 0007 in 5.
                        Assert.Equal("001|0001 Jansen, J.||1|1", Rij(frm, "Boekingen", 1))
                        Assert.Equal("001|0002 Bos, J.|1|1", Rij(frm, "Boekingen", 2))
                        ' Totals for 001 are 1, 2 and 1 in periods 2 to 4, with 4 in cell 15.
                        Assert.Equal("001|Totaal|1|2|1" & New String("|"c, 11) & "4", Rij(frm, "Boekingen", 3))
                        Assert.Equal("002|0007 Smit, J.||||1", Rij(frm, "Boekingen", 4))
                        ' Grand totals add 0007's period 5: 1, 2, 1, 1 and 5 overall.
                        Assert.Equal("|Totalen|1|2|1|1" & New String("|"c, 10) & "5", Rij(frm, "Boekingen", 6))
                        Roep(frm, "ExportCSV", 2, 5, frm.GetType.GetField("boekingen", Vlag).GetValue(frm), map & "uit.csv")
                    End Sub)
        Dim csv = File.ReadAllLines(map & "uit.csv")
        ' The CSV starts with a byte-order mark, which is trimmed before comparing.
        Assert.Equal("wg;Werknemer;Nw;P1;P2;P3;P4", csv(0).TrimStart(ChrW(&HFEFF)))
        Assert.Equal("001 Bakkerij Korrel;0001 Jansen J.;3;;1;1;", csv(2))
        Assert.Equal(";Totalen;;1;2;1;1;5", csv.Last)
    End Sub

    <Fact>
    Public Sub ChecklistBoekingenMailNaarDeEneWerkgever()
        Dim map = Opzet()
        ' With one employer the mail goes to its address; with two, the address line is empty.
        For Each wgs In {({"001"}, "bakkerij@example.nl"), ({"001", "002"}, "")}
            MetAntwoord(Sub() Roep(Boekingen(1, 13, wgs.Item1), "cmd_Email_Click", Nothing, EventArgs.Empty))
            ' Single fails if more than one mail text file is present, so each pass must leave
            ' exactly one.
            Assert.Equal(wgs.Item2, File.ReadAllLines(Directory.GetFiles(map, "*meel*.txt").Single)(0))
            Assert.StartsWith("%PDF", File.ReadAllText(map & "LMailCheckBoekingen.pdf"))
        Next
    End Sub

    <Fact>
    Public Sub EindeOpChecklistBoekingenSluitOokDeKeuze()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim kies As New frm_CheckBoekingenKies
                        kies.Show()
                        ' The timer waits until the booking list opens from the Print click,
                        ' stops, then clicks End there; the choice form must close with it.
                        Dim t As New Timer With {.Interval = 10}
                        AddHandler t.Tick, Sub()
                                               Dim lijst = Application.OpenForms.OfType(Of frm_CheckBoekingen).FirstOrDefault
                                               If lijst IsNot Nothing Then t.Stop() : Veld(Of Button)(lijst, "cmd_Einde").PerformClick()
                                           End Sub
                        t.Start()
                        Veld(Of Button)(kies, "cmd_Print").PerformClick()
                        Assert.DoesNotContain(kies, Application.OpenForms.Cast(Of Form))
                    End Sub)
        GeneralFunctions.quitingApplication = False
        ' The test expects instel.kop to exist after the forms close.
        Assert.True(File.Exists(map & "instel.kop"))
    End Sub

    <Fact>
    Public Sub ChecklistWerkgevers()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm As New frm_CheckList
                        frm.Show()
                        Assert.Equal("|002 Garage Piston", Rij(frm, "Checklist", 3))
                        Veld(Of Button)(frm, "cmd_Email").PerformClick()
                    End Sub)
        Assert.StartsWith("%PDF", File.ReadAllText(map & "LMailChecklist.pdf"))
    End Sub

    <Fact>
    Public Sub ChecklistWerkgeversNietVoorEenAndereWerkgever()
        Opzet()
        ' The user is limited through alleenToegangTot to 003, an employer that does not exist
        ' here, so the list stays empty.
        instellingen.multiUser = "199959" : gebruiker.alleenToegangTot = "003"
        MetAntwoord(Sub()
                        Dim frm As New frm_CheckList
                        frm.Show()
                        Assert.Equal("", Rij(frm, "Checklist", 2))
                    End Sub)
    End Sub

    <Fact>
    Public Sub MinimumLonenGewoonEnBbl()
        Dim map = Opzet()
        File.WriteAllLines(map & "minloon.fix", Enumerable.Range(1, 173).Select(Function(i) (i * 1.5).ToString(Globalization.CultureInfo.InvariantCulture)))
        MetAntwoord(Sub()
                        Dim frm As New frm_MinimumLonen
                        frm.Show()
                        Dim jan = Veld(Of ListBox)(frm, "lst_MinimumLoon1")
                        ' Nine rows, for ages 15 to 23.
                        Assert.Equal(9, jan.Items.Count)
                        Assert.Matches("Leeftijd 15:.*Dag € 7.50 .*Week € 22.50 .*Maand € 37.50", jan.Items(0).ToString)
                        Veld(Of Button)(frm, "btn_BBL").PerformClick()
                        Assert.Equal("BBL werknemers", Veld(Of Label)(frm, "lbl_Keuze").Text)
                        Assert.Matches("Leeftijd 15:.*Dag € 157.50 ", jan.Items(0).ToString)
                        Assert.Matches("Leeftijd 23:.*Maand € 259.50", Veld(Of ListBox)(frm, "lst_MinimumLoon2").Items(8).ToString)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SectorLijst()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm As New frm_SectorCodesLijst
                        frm.Show()
                        ' The year column comes from ditJaar, set in Opzet.
                        Assert.Equal("Sectorfonds premie|035-01|1.2300||0.5000|0.2500|2026", Rij(frm, "Sectorcodes", 4))
                        Veld(Of Button)(frm, "cmd_Email").PerformClick()
                    End Sub)
        GeneralFunctions.quitingApplication = False
        Assert.StartsWith("%PDF", File.ReadAllText(map & "LMailSectorlijstSelnoDor.pdf"))
    End Sub

    <Fact>
    Public Sub JaarbestandKoppeltEnPrint()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm As New frm_JaarBestand
                        frm.Show()
                        Veld(Of Button)(frm, "cmd_Start").PerformClick()
                        Veld(Of Button)(frm, "cmd_Print").PerformClick()
                        Dim print = Application.OpenForms.OfType(Of frm_JaarBestandPrint).Single
                        Assert.Equal("|Bakkerij Korrel", Rij(print, "Jaarbestand", 1))
                        Assert.Equal("1|Inhouding 1|Sectorfonds premie  SR=03501|1|1.2300|0.0000|1.2300|0.0000|6", Rij(print, "Jaarbestand", 2))
                        Assert.True(CType(print.GetType.GetField("report", Vlag).GetValue(print), C1PrintDocument).Body.Children.Count > 0)
                        Veld(Of Button)(print, "cmd_Terug").PerformClick()
                        ' Going back from the print form must not set the quit flag.
                        Assert.False(GeneralFunctions.quitingApplication)
                    End Sub)
        Dim wg = File.ReadAllLines(map & "001/001wg.dat").Select(Function(r) r.Trim(""""c)).ToArray
        Assert.Equal("WNSWA*", wg(51))
        Assert.Equal("SRCODE=03501", wg(77))
        Assert.Equal("WNSWE*", wg(81))
        Assert.Equal(CStr(AP(100)), wg(82))
        Assert.Equal(CStr(AP(105)), wg(83))
    End Sub

    <Fact>
    Public Sub JaarbestandNietVoorEenAndereWerkgever()
        Dim map = Opzet()
        instellingen.multiUser = "199959" : gebruiker.alleenToegangTot = "003"
        Dim voor = File.ReadAllText(map & "001/001wg.dat") & File.ReadAllText(map & "002/002wg.dat")
        MetAntwoord(Sub()
                        Dim frm As New frm_JaarBestand
                        frm.Show()
                        Veld(Of Button)(frm, "cmd_Start").PerformClick()
                        Veld(Of Button)(frm, "cmd_Print").PerformClick()
                        Assert.Equal("", Rij(Application.OpenForms.OfType(Of frm_JaarBestandPrint).Single, "Jaarbestand", 1))
                    End Sub)
        ' With access limited, both employer files must remain byte-identical.
        Assert.Equal(voor, File.ReadAllText(map & "001/001wg.dat") & File.ReadAllText(map & "002/002wg.dat"))
    End Sub

    <Fact>
    Public Sub FondsenLijstOpAlfabet()
        Opzet()
        MetAntwoord(Sub()
                        Dim frm As New frm_FondsenLijst
                        frm.SetPrintGegevens = CType(Algemeen("GetFondsenGegevens"), objFondsen)
                        frm.Show()
                        ' The rows are ordered alphabetically, so Pensioenfonds comes before
                        ' Sectorfonds.
                        Assert.Equal("Pensioenfonds|UPAPF*|17545.00|0.00|7.5000|7.5000|*|6|3", Rij(frm, "Fondsen", 1))
                        Assert.Equal("Sectorfonds premie|SR035-01|0.00|0.00|1.2300|0.0000|*|6|1", Rij(frm, "Fondsen", 2))
                    End Sub)
    End Sub

    <Fact>
    Public Sub BrancheMasterFondsen()
        Dim map = Opzet()
        ' The branch master uses the same record layout as an employer, with funds 1 and 2.
        Dim bra = Wg("Branche Horeca", "00", 1, 2)
        bra(51) = "WNSWA*"
        File.WriteAllLines(map & "HORECA.BRA", bra)
        MetAntwoord(Sub()
                        Dim frm As New frm_BrancheMasterFondsen
                        frm.SetPrintGegevens = CType(Algemeen("GetBrancheMasterGegevens"), objBrancheMasterFondsen)
                        frm.Show()
                        Assert.Equal("|Branche Horeca", Rij(frm, "Branchemasters", 1))
                        Assert.Equal("1|Inhouding 1|Sectorfonds premie : SR=03501|||6", Rij(frm, "Branchemasters", 2))
                        ' Row 4 is expected to show "-" for fund 3.
                        Assert.Equal("3||-", Rij(frm, "Branchemasters", 4))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ChecklistLoonaangiften()
        Dim map = Opzet()
        ' The files are empty; the checklist reads its fields from the name, so 26030001260415
        ' shows as year 26, tijdvak 03, number 0001 and date 260415.
        File.WriteAllText(map & "001/LH01123456789L01LA26030001260415.XLH", "")
        File.WriteAllText(map & "001/LH01123456789L01LA26910001260415.XLH", "")
        ' keuzeMenu chooses which checklist is built: 28 here with LH files, 32 in the pension
        ' test with PENS files.
        instellingen.keuzeMenu = "28"
        MetAntwoord(Sub()
                        Dim frm As New frm_CheckLoonAangiftes
                        frm.SetPrintGegevens = CType(Algemeen("GetPensioenLoonGegevens"), objChecklistPensioenLoon)
                        frm.Show()
                        Assert.Equal("001 Bakkerij Korrel|||Ja" & New String("|"c, 11) & "Cor1", Rij(frm, "Perioden", 1))
                        Assert.Equal("002 Garage Piston", Rij(frm, "Perioden", 2))
                        Assert.Equal("      Jaar=26 Tijdvak=03 Volgnummer=0001 Datum=260415", Rij(frm, "Aangiften", 2))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ChecklistPensioenaangiften()
        Dim map = Opzet()
        File.WriteAllText(map & "002/PENS123456789L02TKPDETXXX26440001260501.XLH", "")
        instellingen.keuzeMenu = "32"
        MetAntwoord(Sub()
                        Dim frm As New frm_CheckLoonAangiftes
                        frm.SetPrintGegevens = CType(Algemeen("GetPensioenLoonGegevens"), objChecklistPensioenLoon)
                        frm.Show()
                        Assert.Equal("002 Garage Piston - ||||Ja", Rij(frm, "Perioden", 2))
                        Assert.Equal("      Jaar=26.  Tijdvak=44.  Volgnummer=0001.  Datum=260501.", Rij(frm, "Aangiften", 2))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ReorganiserenZonderWerkgeverMappenMeldtHet()
        ' No Opzet call, so the folder has no employer folders; only the menu setting and the
        ' answered list are reset.
        NieuwePad()
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        Beantwoord.Clear()
        Dim gevonden = True
        MetAntwoord(Sub()
                        Dim frm As New frm_Reorg
                        frm.Show()
                        gevonden = CBool(Roep(frm, "Fase1"))
                    End Sub)
        ' Fase1 returns False and reports that no employer folders were found.
        Assert.False(gevonden)
        Assert.Contains("geen directories met werkgevers", String.Join("|", Beantwoord))
    End Sub
End Class
