Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Eindheffing

''' <summary>
''' Eindheffing (016) via zijn eigen vensters: eindheffing en afdrachtvermindering boeken, de historie
''' bekijken, verwijderen en printen, en de periodedatum uit de periodetabel. Met de eindheffingstabel die
''' meekomt (data/eindhef.fix) en Nederlandse datums, zoals het programma ze verwacht.
''' </summary>
Public Class EindheffingTests
    Private Shared Function Lid(Of T)(frm As Object, naam As String) As T
        Return CType(frm.GetType.GetProperty(naam, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm), T)
    End Function

    Private Shared Function Open(naam As String) As Form
        Return Application.OpenForms(naam)
    End Function

    ''' <summary>Werkgever 001 met periodetabel (periode p: laatste dag van maand p); 0001 (45 jaar, met
    ''' heffingskorting, jaarloon 45000) en 0002 (AOW, zonder, 20000).</summary>
    Private Shared Function Opzet(Optional keuzeMenu As String = "") As String
        Dim map = NieuwePad()
        instellingen.keuzeMenu = keuzeMenu
        ditJaar = 2026 : AP(3) = "67" : AP(4) = "3" : AP(33) = "2026"
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eindhef.fix"), map & "eindhef.fix")
        File.WriteAllLines(map & "dexwg.kop", {"""001 Bakker"""})
        Directory.CreateDirectory(map & "001")
        Dim tabel = "PERTAB" & String.Concat(Enumerable.Range(1, 13).Select(Function(m) If(m = 13, "00-00", Date.DaysInMonth(2026, m) & "-" & m.ToString("00")).PadRight(10)))
        File.WriteAllLines(map & "001/001wg.dat", Enumerable.Range(1, 60).Select(Function(i) If(i = 1, "Bakker", If(i = 18, "38", If(i = 21, tabel, If(i = 43, "000001", ""))))))
        File.WriteAllLines(map & "001/001emdex.dat", {"0001 Jansen", "0002 Smit"})
        File.WriteAllLines(map & "001/001lk.dat", Enumerable.Range(100, 100).Select(Function(c) c & ";;;;;;;"))
        For Each e In {"0001", "0002"}
            Dim velden As New Dictionary(Of Integer, String) From {{10, If(e = "0001", "15-05-1980", "20-03-1957")}, {14, "01-01-2020"}, {60, If(e = "0001", "1", "0")}, {108, If(e = "0001", "45000", "20000")}}
            File.WriteAllLines(map & "001/001EM" & e & ".dat", Enumerable.Range(1, 211).Select(Function(i) If(velden.ContainsKey(i), velden(i), "")))
        Next
        WgNr = "001"
        LeesWgStam()
        quitingApplication = False
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>Opent FrmEH (bij keuzeMenu "21" opent het FrmSubs) in een Nederlandse omgeving.</summary>
    Private Shared Function Start(Optional naam As String = "FrmEH") As Form
        Thread.CurrentThread.CurrentCulture = New CultureInfo("nl-NL")
        Call New FrmEH().Show()
        Return Open(naam)
    End Function

    Private Shared Sub Boek(frm As Form, cat As Integer, bedrag As String, ParamArray emps() As Integer)
        Lid(Of ListBox)(frm, "LstCat").SelectedIndex = cat
        Lid(Of TextBox)(frm, "TxtOmschr").Text = "Bonus, kwartaal"
        Lid(Of TextBox)(frm, "GGrondslag").Text = bedrag
        Lid(Of ListBox)(frm, "LstEmp").ClearSelected()
        For Each i In emps
            Lid(Of ListBox)(frm, "LstEmp").SetSelected(i, True)
        Next
        Lid(Of Button)(frm, "CmdOpen").PerformClick()
    End Sub

    Private Shared Sub BoekSubsidie(frm As Form, cat As Integer, bedrag As String)
        Lid(Of ListBox)(frm, "LstSubs").SelectedIndex = cat
        Lid(Of TextBox)(frm, "TxtOmschr").Text = "Subsidie"
        Lid(Of TextBox)(frm, "GSubs").Text = bedrag
        Lid(Of Button)(frm, "CmdOpen").PerformClick()
    End Sub

    Private Shared Function Regel(ParamArray v() As String) As String
        Return String.Join(",", v.Select(Function(x) """" & x & """"))
    End Function

    ''' <summary>De regels van een bestand, per regel de velden zonder aanhalingstekens.</summary>
    Private Shared Function Regels(bestand As String) As List(Of String())
        If Not File.Exists(bestand) Then Return New List(Of String())
        Return File.ReadAllLines(bestand).Select(Function(r) r.Replace("""", "").Split(","c)).ToList
    End Function

    <Fact>
    Public Sub EindheffingPerWerknemer_TariefUitDeTabel()
        Dim map = Opzet()
        MetAntwoord(Sub() Boek(Start(), 5, "1000", 0, 1))
        Dim r = Regels(map & "001/001EINDH.DAT")
        Assert.Equal(2, r.Count)
        Assert.Equal({"1", "01/01/2026", "0001", "Bonus kwartaal", "1000", "2G Tijdelijke knelpunten", "45", "B", "1", "45000", "Tabel", "50", "500", "", ""}, r(0))
        ' 0002 heeft de AOW-leeftijd: het AOW-blok van de tabel, zonder heffingskorting.
        Assert.Equal({"0002", "68", "0", "20000", "15", "150"}, {r(1)(2), r(1)(6), r(1)(8), r(1)(9), r(1)(11), r(1)(12)})
    End Sub

    <Fact>
    Public Sub LumpsumDaarnaPerWerknemerEnVastTarief()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Dim frm = Start()
                        Boek(frm, 5, "250")
                        Boek(frm, 5, "1000", 0)
                        Boek(frm, 9, "200")
                    End Sub, DialogResult.Yes)
        Dim r = Regels(map & "001/001EINDH.DAT")
        Assert.Equal(3, r.Count)
        Assert.Equal({"01/01/2026", "", "0", "250"}, {r(0)(0), r(0)(2), r(0)(11), r(0)(12)})
        Assert.Equal({"0001", "50", "500"}, {r(1)(2), r(1)(11), r(1)(12)})
        Assert.Equal({"2G Geschenken derden 45%", "45", "90"}, {r(2)(5), r(2)(11), r(2)(12)})
    End Sub

    <Fact>
    Public Sub AprilTabelVanafApril()
        Dim map = Opzet()
        File.WriteAllLines(map & "eindhefap.fix", File.ReadAllLines(map & "eindhef.fix").Select(Function(x, i) If(i = 3, "40000;55;55;52;52;55;52", x)))
        MetAntwoord(Sub()
                        Dim frm = Start()
                        Lid(Of MaskedTextBox)(frm, "MebPerDatum").Text = "30-04"
                        Boek(frm, 5, "1000", 0)
                        Lid(Of MaskedTextBox)(frm, "MebPerDatum").Text = "31-03"
                        Boek(frm, 5, "1000", 0)
                    End Sub)
        Dim r = Regels(map & "001/001EINDH.DAT")
        Assert.Equal({"30/04/2026", "52", "520"}, {r(0)(1), r(0)(11), r(0)(12)})
        Assert.Equal({"31/03/2026", "50", "500"}, {r(1)(1), r(1)(11), r(1)(12)})
    End Sub

    <Fact>
    Public Sub VervallenCategorie_Geweigerd()
        Dim map = Opzet()
        MetAntwoord(Sub() Boek(Start(), 2, "1000", 0))
        Assert.False(File.Exists(map & "001/001EINDH.DAT"))
        Assert.Contains(Beantwoord, Function(b) b.Contains("niet meer beschikbaar"))
    End Sub

    <Fact>
    Public Sub AfdrachtverminderingMetHerhaalcontrole()
        Dim map = Opzet("21")
        MetAntwoord(Sub()
                        Dim frm = Start("FrmSubs")
                        BoekSubsidie(frm, 10, "500")
                        BoekSubsidie(frm, 10, "700")
                        BoekSubsidie(frm, 7, "100")
                        BoekSubsidie(frm, 8, "-300")
                    End Sub, DialogResult.No)
        Dim r = Regels(map & "001/001SUBS.DAT")
        Assert.Equal(2, r.Count)
        Assert.Equal({"01", "01/01/2026", "3m Speur en ontwikkelingswerk", "500", "Subsidie"}, r(0))
        Assert.Equal("-300", r(1)(3))
        Assert.Contains(Beantwoord, Function(b) b.Contains("2x in dezelfde periode"))
        Assert.Contains(Beantwoord, Function(b) b.Contains("gereserveerd of vervallen"))
    End Sub

    <Fact>
    Public Sub HistorieVerwijderen()
        Dim map = Opzet()
        File.WriteAllLines(map & "001/001EINDH.DAT", {"A", "B", "C"}.Select(Function(x) Regel("1", "01/01/2026", "0001", x, "100", "2G", "", "", "", "", "", "50", "50", "", "")))
        Dim over As Integer
        MetAntwoord(Sub()
                        Lid(Of Button)(Start(), "CmdHist").PerformClick()
                        Dim hist = Open("FrmEHhist")
                        Assert.Equal(3, Lid(Of ListView)(hist, "LH").Items.Count)
                        Lid(Of ListView)(hist, "LH").Items(1).Selected = True
                        Lid(Of Button)(hist, "CmdDel").PerformClick()
                        over = Lid(Of ListView)(hist, "LH").Items.Count
                    End Sub)
        Assert.Equal(2, over)
        Assert.Equal({"A", "C"}, Regels(map & "001/001EINDH.DAT").Select(Function(v) v(3)))
        Assert.Single(Directory.GetFiles(map & "001").Where(Function(f) f.ToUpper.EndsWith("EINDH.DAT")))
    End Sub

    <Fact>
    Public Sub LaatsteSubsidieVerwijderd_LijstLeeg()
        Dim map = Opzet("21")
        File.WriteAllLines(map & "001/001SUBS.DAT", {Regel("01", "01/01/2026", "3h Zeevaart", "300", "Jan")})
        Dim over As Integer = -1
        MetAntwoord(Sub()
                        Lid(Of Button)(Start("FrmSubs"), "CmdHist").PerformClick()
                        Dim hist = Open("FrmSubHist")
                        Lid(Of ListView)(hist, "LH").Items(0).Selected = True
                        Lid(Of Button)(hist, "CmdDel").PerformClick()
                        over = Lid(Of ListView)(hist, "LH").Items.Count
                    End Sub)
        Assert.Equal(0, over)
        Assert.Empty(Regels(map & "001/001SUBS.DAT"))
    End Sub

    <Fact>
    Public Sub HistoriePrintenEnMailen()
        Dim map = Opzet()
        File.WriteAllText(map & "LogiMail.exe", "#!/bin/sh" & vbLf & "echo ""$@"" > ""$(dirname ""$0"")/gestart""" & vbLf)
        Process.Start("chmod", "+x " & map & "LogiMail.exe").WaitForExit()
        File.WriteAllLines(map & "001/001EINDH.DAT", {Regel("1", "31/01/2026", "0001", "Bonus", "1000", "2G Tijdelijke knelpunten", "45", "B", "1", "45000", "Tabel", "50", "500", "", "")})
        Dim tekst As String = ""
        MetAntwoord(Sub()
                        Lid(Of Button)(Start(), "CmdHist").PerformClick()
                        Lid(Of Button)(Open("FrmEHhist"), "CmdPrint").PerformClick()
                        Dim pr = Open("FrmPrES")
                        tekst = Lid(Of C1.Win.C1Preview.C1PrintPreviewControl)(pr, "Prev").PreviewPane.Text
                        Lid(Of Button)(pr, "CmdMail").PerformClick()
                    End Sub)
        Assert.Contains("Geboekte eindheffingen van 001 Bakker", tekst)
        Assert.Matches("1 +31/01/2026 +0001 +2G Tijdelijke knelpunten +1000 +50 +500 +Bonus", tekst)
        Assert.True(File.Exists(map & "001/LMail001Eindheffingen.pdf"))
        Assert.Equal({"", "Eindheffingen", "Bijgaand de geboekte eindheffingen", Pad & "001\LMail001Eindheffingen.pdf"}, File.ReadAllLines(map & "emeel.txt"))
        For i = 1 To 50
            If File.Exists(map & "gestart") Then Exit For
            Thread.Sleep(100)
        Next
        Assert.True(File.Exists(map & "gestart"))
    End Sub

    <Fact>
    Public Sub SubsidieHistoriePrinten()
        Dim map = Opzet("21")
        File.WriteAllLines(map & "001/001SUBS.DAT", {Regel("02", "28/02/2026", "3h Zeevaart", "300", "Jan")})
        Dim tekst As String = ""
        MetAntwoord(Sub()
                        Lid(Of Button)(Start("FrmSubs"), "CmdHist").PerformClick()
                        Lid(Of Button)(Open("FrmSubHist"), "CmdPrint").PerformClick()
                        tekst = Lid(Of C1.Win.C1Preview.C1PrintPreviewControl)(Open("FrmPrES"), "Prev").PreviewPane.Text
                    End Sub)
        Assert.Contains("Geboekte afdrachtverminderingen van 001 Bakker", tekst)
        Assert.Matches("02 +28/02/2026 +3h Zeevaart +300 +Jan", tekst)
    End Sub

    <Fact>
    Public Sub PeriodedatumUitPeriodetabel()
        Dim map = Opzet()
        Dim datum As String = ""
        MetAntwoord(Sub()
                        Dim frm = Start()
                        Lid(Of TextBox)(frm, "GPeriode").Text = "3"
                        frm.GetType.GetMethod("GPeriode_LostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
                        datum = Lid(Of MaskedTextBox)(frm, "MebPerDatum").Text
                    End Sub)
        Dim wg = File.ReadAllLines(map & "001/001wg.dat")
        Assert.Equal({"""3""", """31/03/2026"""}, {wg(26), wg(27)})
        Assert.Equal("31-03", datum)
    End Sub

    <Fact>
    Public Sub LumpsumVraagEenKeer()
        Opzet()
        MetAntwoord(Sub() Boek(Start(), 5, "250"), DialogResult.No)
        Assert.Single(Beantwoord, Function(b) b.Contains("lupsum"))
        Assert.DoesNotContain(Beantwoord, Function(b) b.Contains("Eindheffingenhalen"))
    End Sub

    <Fact>
    Public Sub OnleesbaarEindheffingBestandGemeld()
        Dim map = Opzet()
        File.WriteAllLines(map & "001/001EINDH.DAT", {Regel(Enumerable.Repeat("1", 16).ToArray)})
        MetAntwoord(Sub() Start())
        Assert.Contains(Beantwoord, Function(b) b.Contains("Eindheffingenhalen"))
    End Sub

    <Fact>
    Public Sub SpeurwerkLatePeriodeToontAdvies()
        Opzet("21")
        MetAntwoord(Sub()
                        Dim frm = Start("FrmSubs")
                        Lid(Of TextBox)(frm, "GPeriode").Text = "2"
                        BoekSubsidie(frm, 10, "500")
                    End Sub)
        Assert.Contains(Beantwoord, Function(b) b.Contains("voorwaartse"))
    End Sub

    <Fact>
    Public Sub DatumNaKalenderNogOvergenomen()
        Opzet()
        Dim datum As String = ""
        MetAntwoord(Sub()
                        Dim frm = Start()
                        For Each h In {"DtpPerDatum_DropDown", "DtpPerDatum_CloseUp"}
                            frm.GetType.GetMethod(h, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm, EventArgs.Empty})
                        Next
                        Lid(Of DateTimePicker)(frm, "DtpPerDatum").Value = New Date(2026, 5, 15)
                        datum = Lid(Of MaskedTextBox)(frm, "MebPerDatum").Text
                    End Sub)
        Assert.Equal("15-05", datum)
    End Sub
End Class
