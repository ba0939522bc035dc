' Tests drive the payment module through its own windows, starting from a fresh data folder that
' Opzet fills with two employers, their employees, slips, wage codes and fund records. Every test
' calls Opzet first, because it resets the globals the program uses and clears the recorded
' messages that the asserts inspect. Staat ties the steps together inside MetAntwoord: it opens
' the statement from the employer choice, applies the test's options and clicks OK. It then pulls
' the statement data from a private field of the print window, or leaves Nothing when no print
' window opens. BestandKiezen and Knoppen make a Mono file dialog press its own Save or Open
' button as soon as it is shown.
Imports System.Reflection
Imports FendeFen

''' <summary>
''' Betalen (010) via zijn eigen vensters: werkgever kiezen, de betaalstaat (scherm, print, pdf en mail), het
''' Sepa-bestand met zip en de IBAN-conversie van alle werkgevers.
''' </summary>
Public Class FendeFenTests
    ''' <summary>
    ''' Reflection flags for private and public instance members of the forms; Static is not
    ''' included, so every lookup here needs an instance.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>Een bankregel zoals 014 hem schrijft: IBAN 34, BIC 11, omschrijving 31, vlag, naam 20, plaats 22, looncode.</summary>
    Private Shared Function Slot(iban As String, Optional bic As String = "", Optional oms As String = "", Optional naam As String = "", Optional plaats As String = "", Optional code As String = "000") As String
        ' The fixed columns add up to 34 + 11 + 31 + 1 + 20 + 22 = 119 characters before the
        ' three-digit code, 122 in all, so Substring(0, 45) of a slot keeps exactly the IBAN and
        ' BIC columns.
        Return iban.PadRight(34) & bic.PadRight(11) & oms.PadRight(31) & "0" & naam.PadRight(20) & plaats.PadRight(22) & code
    End Function

    ''' <summary>Schrijft aantal regels in Pad; regel n krijgt waarden(n), de andere zijn leeg.</summary>
    Private Shared Sub Schrijf(bestand As String, aantal As Integer, waarden As Dictionary(Of Integer, String))
        ' Lines are numbered from 1, so key 1 is the first line. Keys above aantal are ignored and
        ' every other line is empty. The folder is Pad with any trailing backslash removed, joined
        ' with a forward slash.
        File.WriteAllLines(Pad.TrimEnd("\"c) & "/" & bestand, Enumerable.Range(1, aantal).Select(Function(n) If(waarden.ContainsKey(n), waarden(n), "")))
    End Sub

    Private Shared Sub Werknemer(bestand As String, naam As String, plaats As String, netto1 As String, Optional netto2 As String = "")
        Schrijf(bestand, 211, New Dictionary(Of Integer, String) From {{1, naam}, {2, "P."}, {6, plaats}, {9, "123456782"},
                {12, Slot("")}, {16, netto1}, {21, Slot("")}, {27, If(netto2 = "", Slot(""), netto2)}, {29, Slot("")}, {50, Slot("")}})
    End Sub

    ''' <summary>Een boeking: kopregel, netto in rij 3, regels vanaf rij 20.</summary>
    Private Shared Function Boeking(per As String, datum As String, gemaakt As String, afd As String, netto As String, ParamArray regels() As String) As String()
        ' The header, a lone separator and the net amount take rows 1 to 3, and 16 separator rows
        ' fill rows 4 to 19, which puts the first entry of regels on row 20. EINDESLIP closes each
        ' slip, so several slips can be concatenated into one file.
        Return {"STARTSLIP;" & per & ";" & datum & ";" & gemaakt & ";" & afd, ";", ";;;;" & netto}.Concat(Enumerable.Repeat(";", 16)).Concat(regels).Concat({"EINDESLIP"}).ToArray
    End Function

    ''' <summary>
    ''' Werkgever 001 (bouw, sector 003) met twee werknemers in periode 1: 0001 netto, een tweede rekening (looncode
    ''' 150), een TSF-reservering en een BOR-regel; 0002 netto in afdeling 2 en nog een boeking in periode 2.
    ''' Werkgever 002 heeft nog oude rekeningnummers.
    ''' </summary>
    Private Shared Function Opzet(Optional wachtwoord As String = "") As String
        ' Clears the quit flag and sets the login name and main-menu setting before any window is
        ' built; the login name jan is what the mail test later expects as the mail program's
        ' argument.
        Dim map = NieuwePad()
        quitingApplication = False
        gebruiker.loginNaam = "jan"
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        File.WriteAllLines(map & "dexwg.kop", {"001 Bouwbedrijf", "002 Schilder"})
        Directory.CreateDirectory(map & "001") : Directory.CreateDirectory(map & "002")
        Schrijf("001/001wg.dat", 950, New Dictionary(Of Integer, String) From {{1, "Bouwbedrijf"}, {10, "wg@example.nl"},
                {11, Slot("NL91ABNA0417164300", "ABNANL2A").Substring(0, 45)}, {13, "CORD123456789"}, {16, "0"}, {27, "1"},
                {28, "31/01/2026"}, {36, map}, {39, wachtwoord}, {40, New String("0"c, 39) & If(wachtwoord = "", "0", "1")}, {47, "Salaris"}, {78, "SRCODE=00301"}})
        File.WriteAllLines(map & "001/001emdex.dat", {"0001 Jansen", "0002 Pietersen"})
        ' The second slot carries wage code 150 with a name that fills its 20-character column and
        ' a 21-character place, which the statement test expects unshortened on the second-account
        ' row.
        Werknemer("001/001EM0001.dat", "Jansen", "Utrecht", Slot("NL20INGB0001234567"),
                  Slot("NL44RABO0123456789", "RABONL2U", "Spaarrekening", "Vakantiespaarfonds N", "Amersfoort Vathorst Z", "150"))
        ' Employee 0002 has an IBAN without BIC and a description of exactly 31 characters, the
        ' full width of that column.
        Werknemer("001/001EM0002.dat", "Pietersen", "Zeist", Slot("NL02ABNA0123456789", "", "Netto salaris januari 2026 wk5X"))
        ' The period-1 slip of 0001 has entries under codes 150, 160 and 170, from which the
        ' statement test expects the second-account, TSF and BOR rows.
        File.WriteAllLines(map & "001/001SL0001.dat", Boeking("1", "31/01/2026", "31/01/26 10:15", "0", "2500.00", "101;160;3200.00;;Uurloon",
                           "150;;-150.00;;NETTO2    Spaarloon", "160;;80.00;6.0000;TSFRESERV0951", "170;;45.00;;BOR"))
        ' Two slips in one file: period 1 in department 2, and period 2 made on 28/02/26, between
        ' which the department and production-period tests choose.
        File.WriteAllLines(map & "001/001SL0002.dat", Boeking("1", "31/01/2026", "31/01/26 10:20", "2", "1800.00").Concat(
                           Boeking("2", "28/02/2026", "28/02/26 09:00", "0", "1900.00")))
        ' Writes 100 wage-code lines numbered 0 to 99. Only codes 60 and 70 have names, and only
        ' code 70 has S instead of N at that position in the flag string.
        File.WriteAllLines(map & "001/001lk.dat", Enumerable.Range(0, 100).Select(Function(i) i & ";" & If(i = 60, "Uitbetaling TSF", If(i = 70, "Bouw BOR", "")) &
                           ";01;0000000000NNNNNNNNNNNNNNNRR" & If(i = 70, "S", "N") & "NR0;1;50;1.0000;"))
        Schrijf("001/001reser.dat", 270, New Dictionary(Of Integer, String) From {{1, "J"}, {2, "Tijdspaarfonds"}, {24, "NL10ABNA0437614328"}, {26, "ABNANL2A"}})
        Schrijf("002/002wg.dat", 950, New Dictionary(Of Integer, String) From {{1, "Schilder"}, {11, "0417164300"}, {40, New String("0"c, 40)}})
        File.WriteAllLines(map & "002/002emdex.dat", {"0001 De Vries"})
        Werknemer("002/002EM0001.dat", "De Vries", "Gouda", Slot("123456789", "", "Netto loon"), Slot("987654321", "", "Sparen", "", "", "150"))
        Schrijf("002/002reser.dat", 270, New Dictionary(Of Integer, String) From {{24, "0555666777"}})
        ' Clearing the recorded messages limits the Beantwoord asserts to the messages raised by
        ' the current test.
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>Start zoals het programma, kiest werkgever 001 en geeft het scherm van de betaalstaat.</summary>
    Private Shared Function Betaalstaat() As Form
        ' The choice form is not kept; the statement window is looked up by name afterwards, so
        ' the result is Nothing when the click opens no window.
        Dim frm As New frm_06WerkgeverKies
        frm.Show()
        Veld(Of Button)(frm, "cmd_Betaalstaat").PerformClick()
        Return Application.OpenForms("frm_06BetaalSlipPeriode")
    End Function

    ''' <summary>Maakt de betaalstaat met de gegeven opties; daarna krijgt het printscherm. Geeft de gegevens van de staat.</summary>
    Private Shared Function Staat(opties As Action(Of Form), Optional daarna As Action(Of Form) = Nothing, Optional antwoord As DialogResult = DialogResult.OK) As objBetalenPrintGegevens
        ' Stays Nothing when the run never reaches the print window, which is how the rejection
        ' tests see a refused statement.
        Dim gegevens As objBetalenPrintGegevens = Nothing
        MetAntwoord(Sub()
                        Dim frm = Betaalstaat()
                        opties(frm)
                        ' When validation stops the run or a question gets the answer No,
                        ' frm_06PrintKasStaat never opens and the early exit leaves gegevens
                        ' Nothing.
                        Veld(Of Button)(frm, "cmd_Ok").PerformClick()
                        Dim print = Application.OpenForms("frm_06PrintKasStaat")
                        If print Is Nothing Then Exit Sub
                        ' The statement data lives in a private field of the print window, so it
                        ' is read by reflection before daarna acts on that window.
                        gegevens = CType(print.GetType.GetField("kasStaatGegevens", Vlag).GetValue(print), objBetalenPrintGegevens)
                        daarna?.Invoke(print)
                    End Sub, antwoord)
        Return gegevens
    End Function

    ''' <summary>
    ''' Laat bestandsvenster dlg van frm bij het tonen zelf op Save/Open drukken, met bestand als naam als die gegeven is
    ''' (MetAntwoord zou het annuleren; Mono houdt het venster in CommonDialog.form).
    ''' </summary>
    Private Shared Sub BestandKiezen(frm As Form, dlg As String, Optional bestand As String = Nothing)
        ' The dialog is a property of the form found by name; the cast fails if that property is
        ' not a FileDialog.
        Dim d = CType(frm.GetType.GetProperty(dlg, Vlag).GetValue(frm), FileDialog)
        If bestand IsNot Nothing Then d.FileName = bestand
        ' The window behind the dialog comes from the private form field of CommonDialog, so the
        ' Shown handler can be attached before the dialog is opened.
        Dim venster = CType(GetType(CommonDialog).GetField("form", Vlag).GetValue(d), Form)
        ' First throws when the dialog has no button labelled Save or Open.
        AddHandler venster.Shown, Sub() Knoppen(venster).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
    End Sub

    Private Shared Function Knoppen(c As Control) As IEnumerable(Of Button)
        ' Direct buttons come first, then the buttons inside each child, depth first. Only Button
        ' children are taken at each level, so no control is listed twice.
        Return c.Controls.OfType(Of Button).Concat(c.Controls.Cast(Of Control).SelectMany(Function(k) Knoppen(k)))
    End Function

    Private Shared Function Regels(g As objBetalenPrintGegevens) As String()
        ' One string per statement row; with Opzet's data the first row reads 0001 Jansen P.
        ' NL20INGB0001234567 2500.00.
        Return g.listKasstaatGegevens.Select(Function(r) r.nummer & " " & r.naam & " " & r.iban & " " & r.bedrag).ToArray
    End Function

    ''' <summary>De tekst van de pdf die na start in ~/PDF kwam en tekst bevat, of "".</summary>
    Private Shared Function Geprint(start As Date, tekst As String) As String
        ' Polls every half second, 60 times, which gives the printer about 30 seconds to write the
        ' PDF.
        Dim pdfMap = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        For i = 1 To 60
            Threading.Thread.Sleep(500)
            ' Only PDFs written after start are read, so files from earlier runs are skipped. A
            ' missing folder counts as empty.
            For Each pdf In If(Directory.Exists(pdfMap), Directory.GetFiles(pdfMap, "*.pdf"), {}).Where(Function(f) File.GetLastWriteTime(f) > start)
                ' With - as the output file, pdftotext writes to standard output. That output is
                ' read to the end before WaitForExit, so a full pipe cannot stall the process.
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim t = p.StandardOutput.ReadToEnd
                p.WaitForExit()
                If t.Contains(tekst) Then Return t
            Next
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Choosing employer 001 must hide the choice window, title the statement with number and name,
    ''' and load the sector and wage codes from Opzet's files.
    ''' </summary>
    <Fact>
    Public Sub WerkgeverKiezenOpentDeBetaalstaat()
        Opzet()
        Dim titel = "", kiesZichtbaar = True
        MetAntwoord(Sub()
                        titel = Betaalstaat().Text
                        kiesZichtbaar = Application.OpenForms("frm_06WerkgeverKies").Visible
                    End Sub)
        Assert.Equal("Betaalstaat 001 Bouwbedrijf", titel)
        Assert.False(kiesZichtbaar)
        Assert.Equal("003", SectorID)
        Assert.Equal("Uitbetaling TSF", LK(2, 60))
    End Sub

    <Fact>
    Public Sub BetaalstaatMetFondsenOpSchermEnGeprint()
        Opzet()
        ' One second earlier, so a PDF stamped in the same second as the start still passes the
        ' newer-than filter in Geprint.
        Dim start = Date.Now.AddSeconds(-1)
        Dim g = Staat(Sub(frm) Veld(Of CheckBox)(frm, "chk_TsfEnVakgFonds").Checked = True,
                      Sub(print) Veld(Of Button)(print, "cmd_Print").PerformClick())
        ' Five rows totalling 2500 + 150 + 80 + 45 + 1800 = 4575, the nettoTotaal asserted below.
        ' The -150.00 entry under code 150 shows as a positive 150.00 row on the second account.
        Assert.Equal({"0001 Jansen P. NL20INGB0001234567 2500.00", "0001 Vakantiespaarfonds N NL44RABO0123456789 150.00",
                      "0001 St.Tijdspaarfonds NL10ABNA0437614328 80.00", "0001 St.Tijdspaarfonds NL10ABNA0437614328 45.00",
                      "0002 Pietersen P. NL02ABNA0123456789 1800.00"}, Regels(g))
        Assert.Equal("Amersfoort Vathorst Z", g.listKasstaatGegevens(1).woonPlaats)
        Assert.Equal("Netto salaris januari 2026 wk5X", g.listKasstaatGegevens(4).omschrijving)
        Assert.Equal(4575.0, g.nettoTotaal)
        Assert.Equal(4575.0, g.totaalPerBank)
        Assert.Contains("Vakantiespaarfonds N", Geprint(start, "Bouwbedrijf"))
    End Sub

    <Fact>
    Public Sub BetaalstaatAlsPdfMetWachtwoordGemaild()
        Dim map = Opzet("geheim")
        ' LogiMail.exe is written as a shell script that echoes its arguments into a file named
        ' gestart beside it, and chmod makes it runnable.
        File.WriteAllText(map & "LogiMail.exe", "#!/bin/sh" & vbLf & "echo ""$@"" > ""$(dirname ""$0"")/gestart""" & vbLf)
        Process.Start("chmod", "+x " & map & "LogiMail.exe").WaitForExit()
        Staat(Sub(frm)
              End Sub, Sub(print) Veld(Of Button)(print, "cmd_Email").PerformClick())
        ' With the password from Opzet the mailed PDF must be encrypted, which a PDF shows with an
        ' /Encrypt entry.
        Assert.Contains("/Encrypt", File.ReadAllText(map & "001/LMail001Betalen.pdf"))
        Assert.Equal({"wg@example.nl", "Betaalstaat/bestand", "Bijgaand uw Betaalstaat/bestand", Pad & "001\LMail001Betalen.pdf"}, File.ReadAllLines(map & "emeeljan.txt"))
        ' Waits up to 20 × 200 ms = 4 seconds for the script's file; once it exists the loop no
        ' longer sleeps.
        For i = 1 To 20
            If Not File.Exists(map & "gestart") Then Threading.Thread.Sleep(200)
        Next
        Assert.Equal("jan", File.ReadAllText(map & "gestart").Trim)
    End Sub

    <Fact>
    Public Sub SepaBestandKloptMetDeRegelsEnWordtGezipt()
        Dim map = Opzet("geheim")
        ' Replaces 0002's slips with one period-1 slip of 1800.45, so the cents show whether
        ' amounts survive a culture with a decimal comma.
        File.WriteAllLines(map & "001/001SL0002.dat", Boeking("1", "31/01/2026", "31/01/26 10:20", "2", "1800.45"))
        Dim g = Staat(Sub(frm)
                          ' nl-NL uses a comma as decimal separator, while the SEPA amounts must
                          ' still come out with a dot.
                          Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
                          BestandKiezen(frm, "sfd_SaveBestandAs")
                          Veld(Of CheckBox)(frm, "chk_TsfEnVakgFonds").Checked = True
                          Veld(Of CheckBox)(frm, "chk_SepaBestand").Checked = True
                          ' Tomorrow passes the check that the payment date is not before today,
                          ' and comes back as ReqdExctnDt.
                          Veld(Of LogiSalDateBox)(frm, "lgs_BetaalDatum").AddValue(Date.Today.AddDays(1))
                      End Sub)
        Dim xml = File.ReadAllText(Directory.GetFiles(map, "SEPA*.XML").Single)
        ' Val always parses with a dot, whatever the culture, which matches the amount format in
        ' the XML.
        Dim bedragen = Text.RegularExpressions.Regex.Matches(xml, "<InstdAmt Ccy=""EUR"">([0-9.]+)<").Cast(Of Text.RegularExpressions.Match).Select(Function(m) Val(m.Groups(1).Value))
        ' The five transactions are 2500, 150, 80, 45 and 1800.45, summing to 4575.45 for CtrlSum.
        Assert.Equal(5, bedragen.Count)
        Assert.Contains(1800.45, bedragen)
        Assert.Equal(g.nettoTotaal, g.totaalPerBank + g.totaalPerKas, 2)
        Assert.Contains("<CtrlSum>" & bedragen.Sum.ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "</CtrlSum>", xml)
        Assert.Contains("<NbOfTxs>5</NbOfTxs>", xml)
        Assert.Contains("<ReqdExctnDt>" & Date.Today.AddDays(1).ToString("yyyy-MM-dd") & "</ReqdExctnDt>", xml)
        ' Six BIC elements for five transactions: the first matches the employer's BIC and the
        ' rest follow the rows. The BICs absent from 0001's net slot and from 0002's slot must be
        ' filled from their IBANs.
        Assert.Equal({"ABNANL2A", "INGBNL2A", "RABONL2U", "ABNANL2A", "ABNANL2A", "ABNANL2A"},
                     Text.RegularExpressions.Regex.Matches(xml, "<BIC>(.*?)</BIC>").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))
        Assert.Equal(5, g.aantalPostenSepa)
        Dim zip = File.ReadAllBytes(Directory.GetFiles(map, "Sepa*.zip").Single)
        ' Byte 6 of a ZIP local file header is the low byte of the general-purpose flags, and bit
        ' 0 set means the first entry is encrypted.
        Assert.Equal(1, zip(6) And 1)
    End Sub

    <Fact>
    Public Sub IbanExportEnImportVanAlleWerkgevers()
        Dim map = Opzet()
        ' Table rows are old number, IBAN, BIC and a fourth column, with the old numbers written
        ' without leading zeros.
        File.WriteAllLines(map & "iban.csv", {"417164300;NL91ABNA0417164300;ABNANL2A;x", "123456789;NL20INGB0001234567;INGBNL2A;x",
                                              "987654321;NL44RABO0123456789;RABONL2U;x", "555666777;NL02ABNA0123456789;ABNANL2A;x"})
        WgNr = "002" : LeesWgStam() : WG(37) = "0001234567" : SchrijfWgStam()
        LeesWgDex()
        MetAntwoord(Sub()
                        Dim kies As New frm_06WerkgeverKies
                        kies.Show()
                        Veld(Of Button)(kies, "cmd_Sepa").PerformClick()
                        Dim frm = Application.OpenForms("frm_06Sepa")
                        ' Each dialog is primed just before the button that opens it, first the
                        ' save dialog for the export and then the open dialog for the import.
                        BestandKiezen(frm, "sfd_OpslaanAls", map & "rek.csv")
                        Veld(Of Button)(frm, "cmd_ExportCsv").PerformClick()
                        BestandKiezen(frm, "ofd_OpenFile", map & "iban.csv")
                        Veld(Of Button)(frm, "cmd_Import").PerformClick()
                    End Sub)
        ' Only employer 002 appears, because 001 already holds IBANs. Leading zeros are dropped,
        ' so 0001234567 is exported as 1234567, and each number is tagged with its record and
        ' line.
        Assert.Equal({"417164300;002WG-veld11", "1234567;002WG-veld37", "555666777;002RE-res1", "123456789;002EM0001-veld16", "987654321;002EM0001-veld27"}, File.ReadAllLines(map & "rek.csv"))
        WgNr = "002" : EmpNr = "0001"
        LeesWgStam() : LeesEmpStam() : LeesReserveringen(WgNr)
        Assert.Equal(Slot("NL91ABNA0417164300", "ABNANL2A").Substring(0, 45), WG(11))
        Assert.Equal("0001234567", WG(37))
        ' The rest of the slot, here the description, is kept when IBAN and BIC are written in.
        Assert.Equal(Slot("NL20INGB0001234567", "INGBNL2A", "Netto loon"), Emp(16))
        Assert.Equal(Slot("NL44RABO0123456789", "RABONL2U", "Sparen", "", "", "150"), Emp(27))
        Assert.Equal({"NL02ABNA0123456789", "ABNANL2A"}, {ResStam(1, 24), ResStam(1, 26)})
    End Sub

    <Fact>
    Public Sub KasOfBankPerRegel()
        NieuwePad()
        ' BetalenGeneral is taken from the module's assembly by name, and ClieOfSepa is invoked as
        ' a shared method with Nothing as target.
        Dim clie = GetType(frm_06Sepa).Assembly.GetType("FendeFen.BetalenGeneral").GetMethod("ClieOfSepa")
        Dim staat As New objBetalenPrintGegevens
        ' Every call passes the same staat, so its bank and cash totals add up over the calls. The
        ' row is read back from the argument array, which also reflects a ByRef replacement.
        Dim regel = Function(bedrag As String, bank As String, sepa As Boolean) As objWerknemerGegevens
                        Dim args() As Object = {staat, New objWerknemerGegevens With {.bedrag = bedrag}, bank, sepa}
                        clie.Invoke(Nothing, args)
                        Return CType(args(1), objWerknemerGegevens)
                    End Function
        Dim goed = regel("100", Slot("NL20INGB0001234567", "", "Loon januari"), True)
        Assert.Equal({"NL20INGB0001234567", "INGBNL2A"}, {goed.iban, goed.bic})
        ' An IBAN that fails the check gets *** appended and is skipped for SEPA.
        Dim fout = regel("40", Slot("NL02ABNA0123456780"), True)
        Assert.Equal("NL02ABNA0123456780***", fout.iban)
        Assert.True(fout.sepaOverslaan)
        ' A zero amount is marked as zero or negative and skipped for SEPA, even with a valid
        ' IBAN.
        Dim nul = regel("0", Slot("NL20INGB0001234567"), True)
        Assert.Equal("Nul/negatief ***", nul.iban)
        Assert.True(nul.sepaOverslaan)
        ' Without SEPA nothing is skipped, even for an account that is not an IBAN.
        Assert.False(regel("25", Slot("12345"), False).sepaOverslaan)
        ' Only the valid row goes to bank, 100. The other rows go to cash: 40 + 0 + 25 = 65.
        Assert.Equal(100.0, staat.totaalPerBank)
        Assert.Equal(65.0, staat.totaalPerKas)
    End Sub

    <Fact>
    Public Sub AfdelingBeperktTotDeBoekingenVanDieAfdeling()
        Opzet()
        ' Department 2 leaves only 0002's period-1 slip, and the program reports that it filters
        ' on the department in the booking.
        Dim g = Staat(Sub(frm) Veld(Of LogiSalNumberBox)(frm, "lgs_AfdelingNummer").AddValue("2"))
        Assert.Equal({"0002 Pietersen P. NL02ABNA0123456789 1800.00"}, Regels(g))
        Assert.Contains(Beantwoord, Function(b) b.Contains("de afdeling in de boeking"))
    End Sub

    <Fact>
    Public Sub ProductietijdvakNaarDeMaakdatumVanDeBoeking()
        Opzet()
        ' The production period selects on the slip's creation stamp, not its period, so only the
        ' slip made on 28/02/26 falls in February.
        Dim g = Staat(Sub(frm)
                          Veld(Of RadioButton)(frm, "rdb_ProductieTijdvak").Checked = True
                          Veld(Of LogiSalDateBox)(frm, "lgs_ProductieTijdvakVan").AddValue("01/02/2026")
                          Veld(Of LogiSalDateBox)(frm, "lgs_ProductieTijdvakTM").AddValue("28/02/2026")
                      End Sub)
        Assert.Equal({"0002 Pietersen P. NL02ABNA0123456789 1900.00"}, Regels(g))
    End Sub

    <Fact>
    Public Sub BetaaldatumVoorVandaagGeweigerd()
        Opzet()
        Assert.Null(Staat(Sub(frm)
                              Veld(Of CheckBox)(frm, "chk_SepaBestand").Checked = True
                              ' Yesterday fails validation, so no print window opens and Staat
                              ' returns Nothing.
                              Veld(Of LogiSalDateBox)(frm, "lgs_BetaalDatum").AddValue(Date.Today.AddDays(-1))
                          End Sub))
        Assert.Contains(Beantwoord, Function(b) b.Contains("Betaaldatum mag niet voor vandaag zijn"))
    End Sub

    <Fact>
    Public Sub DubbelIbanVraagtOfDoorgaan()
        Opzet()
        ' 0002 now pays to 0001's IBAN, and answering No to the duplicate question stops the run.
        Werknemer("001/001EM0002.dat", "Pietersen", "Zeist", Slot("NL20INGB0001234567"))
        Assert.Null(Staat(Sub(frm)
                          End Sub, antwoord:=DialogResult.No))
        Assert.Contains(Beantwoord, Function(b) b.Contains("Wn: 0001 IBAN: NL20INGB0001234567"))
    End Sub

    <Fact>
    Public Sub EindeSluitAllesZonderFout()
        Opzet()
        Dim open = -1
        MetAntwoord(Sub()
                        ' Einde must close every window, including the hidden employer choice.
                        Veld(Of Button)(Betaalstaat(), "cmd_Einde").PerformClick()
                        open = Application.OpenForms.Count
                    End Sub)
        ' The quit flag is cleared again so later tests start without it.
        quitingApplication = False
        Assert.Equal(0, open)
        Assert.Empty(Beantwoord)
    End Sub

    <Fact>
    Public Sub NieuweWerkgeverZonderBicEnOptiesMaaktSepaEnBewaartOpties()
        Dim map = Opzet("geheim")
        Dim wg = File.ReadAllLines(map & "001/001wg.dat")
        wg(10) = "NL91ABNA0417164300" : wg(39) = ""
        File.WriteAllLines(map & "001/001wg.dat", wg)
        Dim g = Staat(Sub(frm)
                          BestandKiezen(frm, "sfd_SaveBestandAs")
                          Veld(Of CheckBox)(frm, "chk_TsfEnVakgFonds").Checked = True
                          Veld(Of CheckBox)(frm, "chk_SepaBestand").Checked = True
                          Veld(Of LogiSalDateBox)(frm, "lgs_BetaalDatum").AddValue(Date.Today.AddDays(1))
                      End Sub)
        Assert.Equal({"NL91ABNA0417164300", "ABNANL2A"}, {g.ibanWerkgever, g.bicWerkgever})
        Assert.Single(Directory.GetFiles(map, "SEPA*.XML"))
        Assert.Equal("11110010", File.ReadAllLines(map & "001/001wg.dat")(39).Trim(""""c).Substring(22, 8))
    End Sub
End Class
