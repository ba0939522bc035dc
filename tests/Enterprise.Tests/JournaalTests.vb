' Tests drive the journal module through its own forms, starting from a folder that Opzet fills
' with two employers, each with two employees and three postings per period. Opzet then starts the
' module and switches off its series and VBLDOEN modes. Kies builds the employer choice and calls
' one of its click handlers by name. Journaal fills the period choice and returns the preview, and
' Tekst reads the preview's text through its private CP object. Lees and Zet read and write the
' shared fields of ModJournaal, and Klik and KiesPietersen are callbacks that fill and confirm the
' dialogs the program opens during MetAntwoord.
Imports System.Diagnostics
Imports System.Reflection
Imports Journaal

''' <summary>
''' Journaal (013) via zijn eigen vensters: het journaal per periode of tijdvak, de analyse, printen, pdf en mail,
''' boeken, export, historie, serie, grootboek en de pdf van VBLDOEN.
''' </summary>
Public Class JournaalTests
    ''' <summary>
    ''' Static is included because Zet and Lees reach shared fields of the module type.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private Shared ReadOnly Mj As Type = GetType(Frm_05WgKies).Assembly.GetType("Journaal.ModJournaal")

    Private Shared Function Knop(frm As Form, naam As String) As Object
        ' Searches the whole control tree and takes the first hit; an unknown name gives an empty
        ' array, and indexing it throws.
        Return frm.Controls.Find(naam, True)(0)
    End Function

    Private Shared Function Venster(naam As String) As Form
        ' Nothing when no open form has that name, which tests use to check that a window never
        ' opened.
        Return Application.OpenForms(naam)
    End Function

    Private Shared Sub Zet(veld As String, waarde As Object)
        ' The field is shared, so the target is Nothing, and the value must fit the field's type.
        Mj.GetField(veld, Vlag).SetValue(Nothing, waarde)
    End Sub

    Private Shared Function Lees(veld As String) As Object
        Return Mj.GetField(veld, Vlag).GetValue(Nothing)
    End Function

    ''' <summary>De tekst van het journaal in de preview van Frm_05PrJourn.</summary>
    Private Shared Function Tekst(pr As Form) As String
        Dim cp = pr.GetType.GetField("CP", Vlag).GetValue(pr)
        ' The preview keeps its text in a private CP object whose Tekst method takes no arguments.
        Return CStr(cp.GetType.GetMethod("Tekst", Vlag).Invoke(cp, Nothing))
    End Function

    Private Shared Sub SchrijfRegels(bestand As String, regels As IEnumerable(Of String))
        ' Wraps every line in double quotes.
        File.WriteAllLines(bestand, regels.Select(Function(r) """" & r & """"))
    End Sub

    ''' <summary>
    ''' Pad met werkgevers 001 en 002, elk met werknemers 0001 (3000) en 0002 (2500) en boekingen in periode 1 en 2:
    ''' salaris 100 (rekening 1 aan 50), PAWW werknemer 220 (72 aan 50) en werkgever 720 (22 aan 72).
    ''' </summary>
    Private Shared Function Opzet() As String
        Dim map = NieuwePad()
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        ditJaar = 2026
        SchrijfRegels(map & "dexwg.kop", {"001 Bakker", "002 Garage"})
        For Each nr In {"001", "002"}
            Dim b = map & nr & "/" & nr
            Directory.CreateDirectory(map & nr)
            ' Index 0 is filled but skipped on writing, so w(i) becomes line i of the employer
            ' file.
            Dim w(950) As String
            For i = 0 To 950 : w(i) = "" : Next
            w(1) = If(nr = "001", "Bakker", "Garage") : w(27) = "02" : w(36) = map & "pdf/" : w(40) = Space(39) & "1" : w(43) = "000000000"
            w(628) = "22" : w(629) = "50" : w(630) = "72"
            SchrijfRegels(b & "wg.dat", w.Skip(1))
            SchrijfRegels(b & "emdex.dat", {"0001 Jansen", "0002 Pietersen"})
            ' Ledger names run from 0001 Rekening 1 to 0100 Rekening 100, which the journal text
            ' shows beside each account.
            SchrijfRegels(b & "GRT.DAT", Enumerable.Range(1, 100).Select(Function(i) i.ToString("0000") & " Rekening " & i))
            ' Eighteen unquoted numbers, 81 to 98.
            File.WriteAllLines(b & "GRT2.DAT", Enumerable.Range(81, 18).Select(Function(i) i.ToString))
            File.WriteAllLines(b & "lk.dat", {"""0"";""Salaris"";""01"";"""";""1"";""50"";""1.0000"";"""""})
            SchrijfRegels(b & "reser.dat", Enumerable.Repeat("", 270))
            For Each wn In {"0001", "0002"}
                ' Per period, 3000 gives 220 at 0.2% = 6.00 and 720 at 0.1% = 3.00, while 2500
                ' gives 5.00 and 2.50.
                Dim loon = If(wn = "0001", 3000, 2500)
                Dim rijen As New List(Of String)
                For per = 1 To 2
                    ' Row 1 is the slip header and rows 2 to 19 are empty, so the three postings
                    ' land on rows 20 to 22 before EINDESLIP.
                    rijen.Add(Boeking(per, "STARTSLIP", CStr(per), If(per = 1, "31/01/2026", "28/02/2026"), "", "1"))
                    For r = 2 To 19 : rijen.Add(Boeking(per)) : Next
                    rijen.Add(Boeking(per, "100", loon & ".00", loon & ".00"))
                    ' Formatted with the invariant culture so the amounts keep a dot as decimal
                    ' separator.
                    rijen.Add(Boeking(per, "220", loon & ".00", (loon * 0.002).ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
                    rijen.Add(Boeking(per, "720", loon & ".00", (loon * 0.001).ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
                    rijen.Add(Boeking(per, "EINDESLIP"))
                Next
                File.WriteAllLines(b & "SL" & wn & ".dat", rijen)
            Next
        Next
        Directory.CreateDirectory(map & "pdf")
        ' The module is started only once the files exist, after which Serie and VBLdoen are
        ' forced off.
        Mj.GetMethod("StartDezeModule").Invoke(Nothing, Nothing)
        Zet("Serie", False)
        Zet("VBLdoen", False)
        Beantwoord.Clear()
        Return map
    End Function

    Private Shared Function Boeking(per As Integer, ParamArray velden() As String) As String
        ' Always 15 quoted fields; absent ones are empty and any beyond 15 are dropped.
        Return String.Join(";", Enumerable.Range(0, 15).Select(Function(k) """" & If(k < velden.Length, velden(k), "") & """"))
    End Function

    ''' <summary>
    ''' De werkgeverskeuze van het programma, in nl-NL zoals bij de gebruikers: kiest regel en roept de knop aan (Load
    ''' zelf leest de opdrachtregel, hier die van het testproces).
    ''' </summary>
    Private Shared Sub Kies(handler As String, Optional regel As Integer = 0)
        ' Set before the form is built, so the journal shows Dutch separators, as in 5500,00 and
        ' 31-12-2026.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        Dim frm As New Frm_05WgKies
        Dim lst = CType(Knop(frm, "lst_WerkGevers"), ListBox)
        lst.Items.AddRange({"001 Bakker", "002 Garage"})
        lst.SelectedIndex = regel
        ' The handler runs with the form as sender, without the choice window ever being shown.
        GetType(Frm_05WgKies).GetMethod(handler, Vlag).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    ''' <summary>Kiest in Frm_05KeuzePer perioden van t/m en drukt op OK; geeft de journaalpreview.</summary>
    Private Shared Function Journaal(van As String, tm As String) As Form
        ' Periods are typed as two digits, as in 01 and 02.
        Dim kp = Venster("frm_05KeuzePer")
        Knop(kp, "GPerVan").Text = van
        Knop(kp, "GPerTM").Text = tm
        Knop(kp, "CmdGo").PerformClick()
        ' Nothing when the choice was refused, as KeuzePerWeigertTmVoorVan checks.
        Return Venster("Frm_05PrJourn")
    End Function

    ''' <summary>
    ''' Voor MetAntwoord: vult venster naam (Name of titel) met vul en drukt op de knop met deze tekst zodra die te
    ''' kiezen is.
    ''' </summary>
    Private Shared Function Klik(naam As String, tekst As String, Optional vul As Action(Of Form) = Nothing) As Func(Of Form, Boolean)
        Return Function(f)
                   ' The & of a keyboard mnemonic is removed before comparing, so OK also matches
                   ' &OK.
                   Dim k = Alle(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = tekst)
                   ' False when the form has no such button or when naam is given and matches
                   ' neither the form's Name nor its title.
                   If k Is Nothing OrElse Not (naam Is Nothing OrElse f.Name = naam OrElse f.Text = naam) Then Return False
                   ' A button that cannot be selected yet is left alone, and True is returned
                   ' without filling the form.
                   If Not k.CanSelect Then Return True
                   If vul IsNot Nothing Then vul(f)
                   k.PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Jrn(map As String, naam As String) As String()
        ' Reads only files of employer 001.
        Return File.ReadAllLines(map & "001/" & naam)
    End Function

    <Fact>
    Public Sub JournaalPerPeriodeToontEnBoekt()
        Dim map = Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Dim pr = Journaal("01", "02")
                        t = Tekst(pr)
                        Knop(pr, "CmdBoek").PerformClick()
                    End Sub)
        ' The text carries the header for period 2 with its date, and account 1 shows 3000 + 2500
        ' = 5500 for the two employees.
        Assert.Contains("001 Bakker Periode: 2.  Datum: 28/02/2026.", t)
        Assert.Matches("0001 Rekening 1\s+5500,00", t)
        ' Account 72 receives 11.00 from the 220 postings and gives 5.50 through the 720 postings,
        ' leaving 5,50; all accounts together total 0,00.
        Assert.Matches("0072 Rekening 72\s+5,50", t)
        Assert.Matches("Totaal\s+0,00", t)
        ' Booking writes one journal file per period, and the first line of period 1's file starts
        ' with 1 and the quoted slip date.
        Assert.StartsWith("1,""31/01/2026"",", Jrn(map, "00100101.JRN")(0))
        Assert.Equal("5500,0,0,0,0,0,0,0,0,0", Jrn(map, "00100202.JRN")(1))
        Assert.Contains("Journaal is geboekt", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub PaginaPerPeriodeBegintZonderLegePagina()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        CType(Knop(Venster("frm_05KeuzePer"), "ChkPagina"), CheckBox).Checked = True
                        t = Tekst(Journaal("01", "02"))
                    End Sub)
        ' Pages are split at a line of 60 dashes; two parts means one break between the periods
        ' and no empty page before period 1.
        Dim paginas = t.Split({New String("-"c, 60)}, StringSplitOptions.None)
        Assert.Equal(2, paginas.Length)
        Assert.Contains("Periode: 1.", paginas(0))
    End Sub

    <Fact>
    Public Sub JournaalOverTijdvakKomtOnderDeGekozenPeriode()
        Opzet()
        Dim t As String = ""
        ' Only the start of the span is typed as day/month, and the header shows it running to
        ' 31-12-2026. The question of which period gets the bookings is answered with 4 in its
        ' first text box.
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Dim kp = Venster("frm_05KeuzePer")
                        Knop(kp, "rdb_TijdVak").Checked = True
                        Knop(kp, "MebDdVan").Text = "01/02"
                        Knop(kp, "CmdGo").PerformClick()
                        t = Tekst(Venster("Frm_05PrJourn"))
                    End Sub, invullen:=Klik("Boekingen toekennen aan een periode", "OK", Sub(f) Alle(f).OfType(Of TextBox).First.Text = "4"))
        Assert.Contains("Tijdvak van 1-2-2026 t/m 31-12-2026", t)
        Assert.Contains("001 Bakker Periode: 4", t)
        Assert.Matches("0001 Rekening 1\s+5500,00", t)
        ' The chosen period ends up in the module field TijdVakPerNr.
        Assert.Equal(4, Lees("TijdVakPerNr"))
    End Sub

    <Fact>
    Public Sub KeuzePerWeigertTmVoorVan()
        Opzet()
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Journaal("02", "01")
                    End Sub)
        ' A to-period below the from-period gives this message and no preview.
        Assert.Contains("Periode t/m is kleiner dan Periode van.", String.Join("|", Beantwoord))
        Assert.Null(Venster("Frm_05PrJourn"))
    End Sub

    ''' <summary>
    ''' Kiest in frm_05EmpKies werknemer 0002 met de eigen OK van het venster. De lijst volgt de licentie (zonder sleutel
    ''' leeg, met meldingen tijdens Load); de keuze begint achter die controle.
    ''' </summary>
    Private Shared Function KiesPietersen(f As Form) As Boolean
        ' Only the employee choice is handled here; other dialogs are passed on with False.
        If f.Name <> "frm_05EmpKies" Then Return False
        Dim lst = CType(Knop(f, "lst_WerkNemers"), ListBox)
        ' When the list is empty, 0002 is added so that index 0 selects it.
        If lst.Items.Count = 0 Then lst.Items.Add("0002 Pietersen")
        lst.SelectedIndex = 0
        ' The form's own OK handler is invoked, so its checks run as on a click.
        f.GetType.GetMethod("cmd_Ok_Click", Vlag).Invoke(f, {f, EventArgs.Empty})
        Return True
    End Function

    <Fact>
    Public Sub EenWerknemerAlleenMetDeWerknemerUitDeKeuze()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Venster("frm_05KeuzePer"), "ChkEenWn").Checked = True
                        t = Tekst(Journaal("01", "01"))
                    End Sub, invullen:=AddressOf KiesPietersen)
        Assert.Contains("Alleen:   0002 Pietersen", t)
        ' Only 0002 in period 1, so account 1 shows 2500,00.
        Assert.Matches("0001 Rekening 1\s+2500,00", t)
        ' The licence message raised while the employee list loads must have been answered.
        Assert.Contains("licentie", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub AnalyseToontElkePostingMetLooncode()
        Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Kies("CmdAnalyse_Click")
                        t = Tekst(Journaal("01", "02"))
                    End Sub)
        Assert.Contains("ANALYSE JOURNAAL", t)
        ' An analysis line for account 50 under code 220 and employee 0001 carries -6,00, which is
        ' 0.2% of 3000.
        Assert.Matches("50 = 0050 Rekening 50\s+220\s+1\s+1\s+0001\s+-6,00", t)
        ' For account 72, the 720 posting of 0002 carries -2,50 on a line that also shows 11,00.
        Assert.Matches("72 = 0072 Rekening 72\s+720\s+2\s+1\s+0002\s+-2,50\s+11,00", t)
    End Sub

    <Fact>
    Public Sub PrintenZonderFout()
        Opzet()
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "02"), "cmd_Print").PerformClick()
                    End Sub)
        ' Printing must not raise any message.
        Assert.Empty(Beantwoord)
    End Sub

    <Fact>
    Public Sub PdfMetHetWachtwoordVanDeWerkgever()
        Dim map = Opzet()
        WgNr = "001"
        LeesWgStam()
        WG(39) = "geheim"
        SchrijfWgStam()
        ' Klik with no name presses Save in whichever dialog offers it.
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "02"), "cmd_PDF").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Save"))
        Dim pdf = File.ReadAllText(map & "pdf/001Journaal.pdf")
        ' An encrypted PDF carries an /Encrypt entry.
        Assert.Contains("/Encrypt", pdf)
    End Sub

    <Fact>
    Public Sub MailAlsPdfViaLogiMail()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "02"), "cmd_Email").PerformClick()
                    End Sub)
        Assert.True(File.Exists(map & "001/LMail001Journaal.pdf"))
        Assert.Contains("LMail001Journaal.pdf", File.ReadAllText(map & "emeel.txt"))
        ' LogiMail.exe is not in the test folder, so starting it ends in a message naming it,
        ' while the PDF and the mail file are still written.
        Assert.Contains("LogiMail.exe", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub ExportNaarBoekhoudpakketBoektOok()
        Dim map = Opzet()
        SchrijfRegels(map & "001/001bhp.dat", {"EXCEL", Pad & "export.csv", "4", "0", "0", "0", "0", "0", "0", "MEM"})
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "01"), "CmdExport").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Save"))
        ' For period 1 alone, 5500 + 5.50 − 5511 + 5.50 = 0, with dot decimals and the date as
        ' ddMMyyyy.
        Assert.Equal({"1;MEM;0001;1;31012026;1;Rekening 1;5500.00", "1;MEM;0022;1;31012026;1;Rekening 22;5.50",
                      "1;MEM;0050;1;31012026;1;Rekening 50;-5511.00", "1;MEM;0072;1;31012026;1;Rekening 72;5.50"}, File.ReadAllLines(map & "export.csv"))
        ' Exporting also books period 1 and writes its journal file.
        Assert.True(File.Exists(map & "001/00100101.JRN"))
    End Sub

    <Fact>
    Public Sub Unit42013ExportZetCreditInDeBedragkolom()
        Dim map = Opzet()
        SchrijfRegels(map & "001/001bhp.dat", {"UNIT4-2013", Pad & "export.csv", "4", "0", "0", "0", "0", "0", "0", "MEM"})
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "01"), "CmdExport").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Save"))
        Dim regels = File.ReadAllLines(map & "export.csv")
        ' Debit and credit share one amount column, with credit as a negative amount.
        Assert.Contains("0;31012026;2026;;0;;MEM;5500.00;;;;0001;1;1;Rekening 1;0;EUR", regels)
        Assert.Contains("0;31012026;2026;;0;;MEM;-5511.00;;;;0050;1;1;Rekening 50;0;EUR", regels)
    End Sub

    <Fact>
    Public Sub ExportMetKolomtotalenTweemaalGeeftDezelfdeBedragen()
        Dim map = Opzet()
        Dim regels = File.ReadAllLines(map & "001/001SL0002.dat")
        regels(0) = Boeking(1, "STARTSLIP", "1", "31/01/2026", "", "2")
        File.WriteAllLines(map & "001/001SL0002.dat", regels)
        SchrijfRegels(map & "001/001bhp.dat", {"EXCEL", Pad & "export.csv", "4", "0", "0", "0", "2", "0", "0", "MEM"})
        Dim eerste As String() = {}
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Dim pr = Journaal("01", "01")
                        Knop(pr, "CmdExport").PerformClick()
                        eerste = File.ReadAllLines(map & "export.csv")
                        File.Delete(map & "export.csv")
                        Knop(pr, "CmdExport").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Save"))
        Assert.Contains("1;MEM;0001;1;31012026;1;Rekening 1;5500.00", eerste)
        ' A second export from the same preview must give the same lines, so nothing from the
        ' first export may carry over into the amounts.
        Assert.Equal(eerste, File.ReadAllLines(map & "export.csv"))
    End Sub

    <Fact>
    Public Sub ExportZonderPakketMeldtWerkgeverExport()
        Opzet()
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "01"), "CmdExport").PerformClick()
                    End Sub)
        ' Without bhp.dat, the export only points the user to the employer's export tab.
        Assert.Contains("Ga naar WERKGEVER, tab EXPORT", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub HistorieToontEnVerwijdertGeboektJournaal()
        Dim map = Opzet()
        Dim t As String = ""
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        ' Books periods 1 and 2 into two journal files before the history is
                        ' opened.
                        Knop(Journaal("01", "02"), "CmdBoek").PerformClick()
                        Venster("Frm_05PrJourn").Dispose()
                        Kies("cmdHist_Click")
                        Dim h = Venster("frm_05Hist")
                        ' Entry 0 is printed back into a new preview, which must say the posting
                        ' is booked.
                        Knop(h, "LstHist").SelectedIndex = 0
                        Knop(h, "CmdPrint").PerformClick()
                        t = Tekst(Venster("Frm_05PrJourn"))
                        h.Dispose()
                        Kies("cmdHist_Click")
                        h = Venster("frm_05Hist")
                        ' After reopening the history, entry 1 is deleted.
                        Knop(h, "LstHist").SelectedIndex = 1
                        Knop(h, "CmdDel").PerformClick()
                    End Sub)
        Assert.Contains("Deze journaalpost is geboekt.", t)
        Assert.Matches("0072 Rekening 72\s+5,50", t)
        Assert.Matches("Totaal\s+0,00", t)
        ' One of the two journal files remains after the delete.
        Assert.Single(Directory.GetFiles(map & "001", "*.JRN"))
    End Sub

    <Fact>
    Public Sub GeboektePeriodeZonderNieuweBoekingenHoudtZijnDatum()
        Opzet()
        Dim t As String = ""
        ' A time span with no dates typed is assigned to period 3, through the first text box of
        ' the question, and booked.
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Dim kp = Venster("frm_05KeuzePer")
                        Knop(kp, "rdb_TijdVak").Checked = True
                        Knop(kp, "CmdGo").PerformClick()
                        Knop(Venster("Frm_05PrJourn"), "CmdBoek").PerformClick()
                    End Sub, invullen:=Klik("Boekingen toekennen aan een periode", "OK", Sub(f) Alle(f).OfType(Of TextBox).First.Text = "3"))
        ' Resets the module's state between the two runs.
        Mj.GetMethod("AllesNulstellen").Invoke(Nothing, Nothing)
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        t = Tekst(Journaal("01", "03"))
                    End Sub)
        ' Period 3 keeps the date it was booked with, 31-12-2026.
        Assert.Matches("Periode: 3\.  Datum: 31-12-2026", t)
    End Sub

    <Fact>
    Public Sub UitzendkrachtEnSubsidieBlijvenInEvenwicht()
        Dim map = Opzet()
        Dim regels = File.ReadAllLines(map & "001/001SL0001.dat")
        ' Row 4 of 0001's first slip gets 100.50 in its fifth field and row 12 gets 25 in its
        ' seventh. The journal must show these on accounts 95 and 97 and still balance.
        regels(3) = Boeking(1, "", "", "", "100.50")
        regels(11) = Boeking(1, "", "", "", "", "", "25")
        File.WriteAllLines(map & "001/001SL0001.dat", regels)
        Dim t As String = ""
        Dim som As Double
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        t = Tekst(Journaal("01", "01"))
                        Venster("Frm_05PrJourn").Dispose()
                        Venster("frm_05KeuzePer").Dispose()
                        Kies("CmdAnalyse_Click")
                        Journaal("01", "01")
                        ' AnalG is a two-dimensional module array, and its row 0 over columns 1 to
                        ' AnalyLaatste must add up to zero once rounded to cents.
                        Dim analg = CType(Lees("AnalG"), Double(,))
                        For i = 1 To CInt(Lees("AnalyLaatste")) : som += analg(0, i) : Next
                    End Sub)
        Assert.Matches("0095 Rekening 95\s+100,50", t)
        Assert.Matches("0097 Rekening 97\s+25,00", t)
        Assert.Matches("Totaal\s+0,00", t)
        Assert.Equal(0, Math.Round(som, 2))
        Assert.Empty(Beantwoord)
    End Sub

    <Fact>
    Public Sub SerieBoektEnMaaktPdfPerWerkgever()
        Dim map = Opzet()
        For n = 1 To 5
            ' Five script files, of which only script 1 lists employers 001 and 002 after its four
            ' header lines.
            SchrijfRegels(map & "SCRIPT" & n & ".KOP", {"Script " & n, "", "", ""}.Concat(If(n = 1, {"001", "002"}, {})))
        Next
        Directory.CreateDirectory(map & "extra")
        LeesWgDex()
        Dim log As String = ""
        MetAntwoord(Sub()
                        Kies("btnSerie_Click")
                        Dim se = Venster("frm_05Serie")
                        Knop(se, "OptBulkKeuze1").Checked = True
                        Knop(se, "txtExtraMap").Text = map & "extra"
                        ' The extra folder is set both on the form and in the module field
                        ' ExtraMap.
                        Zet("ExtraMap", map & "extra")
                        Knop(se, "BtnOk").PerformClick()
                        ' After OK the series asks for periods, here 2 to 2, and its log list
                        ' records each employer.
                        log = String.Join("|", CType(Knop(Journaal("02", "02"), "lstLog"), ListBox).Items.Cast(Of String))
                    End Sub)
        ' Log, messages and file list are written to the test output.
        Console.WriteLine(log & String.Join("|", Beantwoord))
        For Each f In Directory.GetFiles(map, "*", SearchOption.AllDirectories) : Console.WriteLine(f) : Next
        Assert.Contains("002 Opgeslagen", log)
        For Each nr In {"001", "002"}
            Assert.True(File.Exists(map & "pdf/" & nr & "journaalPvan2Ptm2.pdf"))
            Assert.True(File.Exists(map & "extra/" & nr & "journaalPvan2Ptm2.pdf"))
            Assert.True(File.Exists(map & nr & "/" & nr & "00102.JRN"))
        Next
        Assert.Empty(Beantwoord)
    End Sub

    <Fact>
    Public Sub ScriptsOpenenInDeProgrammamap()
        Opzet()
        Dim scriptPad As String = ""
        MetAntwoord(Sub()
                        Kies("btnSerie_Click")
                        Knop(Venster("frm_05Serie"), "btn_Scripts").PerformClick()
                        scriptPad = CType(Knop(Venster("Frm_05Scripts"), "lgs_Scripts"), LogiSalScripts).Pad
                    End Sub)
        ' The scripts editor must point at the program folder Pad.
        Assert.Equal(Pad, scriptPad)
    End Sub

    <Fact>
    Public Sub ScriptsNaHetSluitenVanDeEditorOpnieuwGelezen()
        Dim map = Opzet()
        Dim titel As String = ""
        MetAntwoord(Sub()
                        Kies("btnSerie_Click")
                        Dim se = Venster("frm_05Serie")
                        Knop(se, "btn_Scripts").PerformClick()
                        ' SCRIPT1.KOP is rewritten while the editor is open, and closing the
                        ' editor must load the new title into the series window.
                        SchrijfRegels(map & "SCRIPT1.KOP", {"Nieuw", "", "", ""})
                        Venster("Frm_05Scripts").Close()
                        titel = CType(Knop(se, "OptBulkKeuze1"), RadioButton).Text
                    End Sub)
        Assert.Equal("Nieuw", titel)
    End Sub

    <Fact>
    Public Sub GrootboekSchrijftInstellingenEnStartGrootboek()
        Dim map = Opzet()
        ' Row 1 selects employer 002.
        MetAntwoord(Sub() Kies("CmdGrootboek_Click", 1))
        ' The chosen employer is written to instel.kop. Grootboek.exe is not in the folder, so
        ' starting it yields a message.
        Assert.Contains("""002""", File.ReadAllText(map & "instel.kop"))
        Assert.Contains("Grootboek.exe", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub VbldoenMaaktDePdfVanDePeriodeEnStopt()
        Dim map = Opzet()
        ' The settings are written to disk before the module runs as a separate process.
        instellingen.WriteFile(gebruiker)
        Dim bin = AppDomain.CurrentDomain.BaseDirectory
        ' Copies the files with the listed extensions and Journaal.exe from the test output into
        ' the data folder, skipping any already there.
        For Each f In Directory.GetFiles(bin).Where(Function(b) {".dll", ".fix", ".kop"}.Contains(Path.GetExtension(b).ToLower) OrElse b.EndsWith("Journaal.exe"))
            If Not File.Exists(map & Path.GetFileName(f)) Then File.Copy(f, map & Path.GetFileName(f))
        Next
        ' The period-2 end record has the date in field 2 and 120.00 in field 13, after eleven
        ' more commas.
        File.WriteAllText(map & "001/001EINDH.DAT", "2,28/02/2026" & String.Concat(Enumerable.Repeat(",", 10)) & ",120.00")
        Dim start As New ProcessStartInfo("mono", "Journaal.exe VBLDOEN 02 001") With {.WorkingDirectory = map, .UseShellExecute = False}
        ' MONO_IOMAP=all lets Mono resolve Windows-style separators and file-name case on Linux.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p = Process.Start(start)
            ' Killed after 60 seconds so a blocked run cannot hold up the test.
            If Not p.WaitForExit(60000) Then p.Kill()
        End Using
        Dim pdf = Process.Start(New ProcessStartInfo("pdftotext", "-layout " & map & "pdf/JournaalPeriode02.PDF -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Account 91 must show the 120.00 from the end record, with either decimal separator.
        Assert.Matches("0091 Rekening 91 .* 120[.,]00", pdf.StandardOutput.ReadToEnd)
    End Sub

    <Fact>
    Public Sub BoekhoudpakketUitHetBestandVanDeWerkgever()
        Dim map = Opzet()
        SchrijfRegels(map & "001/001bhp.dat", {"EXACT", "C:\exp\j.csv", "4"})
        WgNr = "002"
        ' 002 has no bhp.dat, so BHP gives an empty index 0 followed by Geen, an empty path and 0.
        Assert.Equal({"", "Geen", "", "0"}, BHP.Take(4))
        WgNr = "001"
        ' For 001, the three lines read back at indexes 1 to 3, and the absent fourth setting
        ' reads as 0.
        Assert.Equal({"", "EXACT", "C:\exp\j.csv", "4", "0"}, BHP.Take(5))
        BHP(2) = "D:\x.csv"
        ' A value assigned to an index must read back straight away.
        Assert.Equal("D:\x.csv", BHP(2))
    End Sub

    <Fact>
    Public Sub DemoVersieZolangErGeenSleutelIs()
        NieuwePad()
        ' Without a licence key the module runs as demo, and setting a key ends that.
        Assert.True(DemoVersie)
        instellingen.sleutel = "ABC"
        Assert.False(DemoVersie)
    End Sub

    <Fact>
    Public Sub ExportNaarOntbrekendeMapAfgebrokenBoektNiets()
        Dim map = Opzet()
        ' The export folder weg does not exist, and the save dialog is cancelled.
        SchrijfRegels(map & "001/001bhp.dat", {"EXCEL", map & "weg\export.csv"})
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "01"), "CmdExport").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Cancel"))
        ' A wrong path gives a message and no journal file, so nothing is booked.
        Assert.Contains("Pad fout: " & map & "weg\", String.Join("|", Beantwoord))
        Assert.False(File.Exists(map & "001/00100101.JRN"))
    End Sub

    <Fact>
    Public Sub ExportMetLegeZevendeInstellingSchrijftDeRegels()
        Dim map = Opzet()
        SchrijfRegels(map & "001/001bhp.dat", {"EXACT", Pad & "export.csv", "4", "0", "0", "0", ""})
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "01"), "CmdExport").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Save"))
        Assert.Contains("""Rekening 72"",""310126"",""0072""", File.ReadAllLines(map & "export.csv")(4))
        ' Exactly one message is raised.
        Assert.Single(Beantwoord)
    End Sub

    <Fact>
    Public Sub ExactOnlineExportIsGeldigeXml()
        Dim map = Opzet()
        ' The ledger names contain &, < and >, which the export must escape for XDocument.Load to
        ' parse the file.
        SchrijfRegels(map & "001/001GRT.DAT", Enumerable.Range(1, 100).Select(Function(i) i.ToString("0000") & " Lonen & <salaris> " & i))
        SchrijfRegels(map & "001/001bhp.dat", {"EXACT-ONLINE", Pad & "export.xml", "4"})
        MetAntwoord(Sub()
                        Kies("CmdOpen_Click")
                        Knop(Journaal("01", "01"), "CmdExport").PerformClick()
                    End Sub, invullen:=Klik(Nothing, "Save"))
        ' After parsing, the escaped name reads back unchanged.
        Assert.Contains("Lonen & <salaris> 72", Xml.Linq.XDocument.Load(map & "export.xml").Descendants("Description").Select(Function(d) d.Value))
    End Sub

    <Fact>
    Public Sub NummerVanDeGekozenWerkgeverTypenHoudtHemGekozen()
        Opzet()
        Dim gekozen As Integer() = {}
        MetAntwoord(Sub()
                        Dim frm As New Frm_05WgKies
                        Dim lst = CType(Knop(frm, "lst_WerkGevers"), ListBox)
                        lst.Items.AddRange({"001 Bakker", "002 Garage"})
                        lst.SelectedIndex = 0
                        For Each c In "001"
                            ' Each character goes through KeyDown, KeyPress and KeyUp; the key
                            ' code is D0 for all three, and only the KeyPress character changes.
                            GetType(Frm_05WgKies).GetMethod("lst_WerkGevers_KeyDown", Vlag).Invoke(frm, {lst, New KeyEventArgs(Keys.D0)})
                            GetType(Frm_05WgKies).GetMethod("lst_WerkGevers_KeyPress", Vlag).Invoke(frm, {lst, New KeyPressEventArgs(c)})
                            GetType(Frm_05WgKies).GetMethod("lst_WerkGevers_KeyUp", Vlag).Invoke(frm, {lst, New KeyEventArgs(Keys.D0)})
                        Next
                        gekozen = lst.SelectedIndices.Cast(Of Integer).ToArray
                    End Sub)
        ' Typing the number of the employer already selected must leave only index 0 selected.
        Assert.Equal({0}, gekozen)
    End Sub
End Class
