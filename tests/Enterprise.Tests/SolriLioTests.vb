' Drives the employee-list program through its own forms. Opzet writes a fresh data folder with
' employer 001 and three employees and resets the global flags. Each test then picks the employer
' through the start form, reads the sorted list from the sort-options form, and checks the
' ordering, filtering, printed report, PDF mail files or one of four export routines. Private
' members are reached by reflection, and all form work runs inside MetAntwoord. Because the tests
' share global state, each one must call Opzet before opening any form.
Imports System.Reflection
Imports SolriLio

''' <summary>
''' Werknemerslijsten (009) via zijn eigen vensters: werkgever en sortering kiezen, de lijst printen en mailen
''' als pdf, en de vier exports.
''' </summary>
Public Class SolriLioTests
    ''' <summary>
    ''' Static is left out, so only instance members match: the private report field and the private
    ''' export routines of the forms.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Werkgever 001 (sector 017) met drie werknemers: 0003 is ontslagen, alleen 0002 heeft een einde contract.</summary>
    Private Shared Function Opzet() As String
        ' Later paths are built as map & name, so each test works only in the new folder from
        ' NieuwePad.
        Dim map = NieuwePad()
        ' Cleared here because closing the start form from the print window leaves it set.
        quitingApplication = False
        ' Dismissed employees are included by default; one test unchecks the box on the form
        ' instead.
        OntslagenWgMeenemen = True
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        File.WriteAllLines(map & "dexwg.kop", {"001 Bakkerij"})
        ' The layout copy comes from the test output folder; ExportZonderLayoutbestand deletes it,
        ' and layout tests overwrite it inside Export.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExpEmpLayout.kop"), map & "ExpEmpLayout.kop")
        Directory.CreateDirectory(map & "001")
        ' The array starts at 1 so that wg(i) lands on file line i once Skip(1) drops slot 0;
        ' unset slots are written as empty lines.
        Dim wg(100) As String
        ' Slot 10 is the address the mail test expects in emeel.txt, and the selection test
        ' expects SectorID "017" from the code in slot 100.
        wg(1) = "Bakkerij" : wg(10) = "loon@bakkerij.example" : wg(100) = "SRCODE=01701"
        File.WriteAllLines(map & "001/001wg.dat", wg.Skip(1).Select(Function(s) If(s, "")))
        ' The index lists 0003 even though the employee is dismissed; filtering is left to the
        ' sort form.
        File.WriteAllLines(map & "001/001emdex.dat", {"0001 Jansen", "0002 Bakker", "0003 Visser"})
        Werknemer(map, "0001", "Jansen", "Piet", "12/05/1980", "00/00/0000", "0")
        Werknemer(map, "0002", "Bakker", "Anna", "03/11/1992", "31/12/2030", "0")
        ' Only 0003 has the dismissed flag "1" and a leaving date; only 0002 has a real contract
        ' end.
        Werknemer(map, "0003", "Visser", "Kees", "20/08/1975", "00/00/0000", "1", "31/12/2024")
        ' Wage code and amount pairs exist only for 0001; the second amount uses a decimal comma,
        ' which the exports print as 150.50.
        File.WriteAllLines(map & "001/001LK0001.dat", {"100", "2500.00", "105", "150,50"})
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>
    ''' Writes a 212-line employee file with e(i) on line i. The tests rely on these fields: 1
    ''' surname, 2 initials, 3–7 address, 9 BSN, 10 birth date, 11 marital status, 14 start date, 15
    ''' contract end, 17 department, 18 dismissed flag, 19 leaving date and 30 first name.
    ''' </summary>
    Private Shared Sub Werknemer(map As String, nr As String, naam As String, voornaam As String, geboren As String, eindeContract As String, ontslagen As String, Optional uitDienst As String = "00/00/0000")
        Dim e(213) As String
        e(1) = naam : e(2) = "A." : e(3) = "Dorpsstraat" : e(4) = "1" : e(5) = "1234 AB" : e(6) = "Ede" : e(7) = "NL"
        ' The BSN takes the last digit of the number, so 0001 gives 123456781, as in the export
        ' row.
        e(9) = "12345678" & nr.Substring(3) : e(10) = geboren : e(11) = "1M" : e(14) = "01/01/2020" : e(15) = eindeContract
        e(17) = "10" : e(18) = ontslagen : e(19) = uitDienst : e(30) = voornaam : e(40) = "2" : e(68) = "0" : e(90) = "0"
        File.WriteAllLines(map & "001/001EM" & nr & ".dat", e.Skip(1).Select(Function(s) If(s, "")))
    End Sub

    ''' <summary>Kiest werkgever 001 zoals het programma start en geeft de sorteeropties.</summary>
    Private Shared Function Sortering() As frm_SorteringOpties
        ' Clicking Next on the start form is expected to open frm_SorteringOpties, which is then
        ' fetched by name; if it did not open, the result is Nothing.
        Dim frm As New frm_KiesWerkgever
        frm.Show()
        Veld(Of Button)(frm, "cmd_Volgende").PerformClick()
        Return CType(Application.OpenForms("frm_SorteringOpties"), frm_SorteringOpties)
    End Function

    Private Shared Function Gegevens(frm As frm_SorteringOpties) As List(Of objWerkNemerForPrint)
        Dim lijst As New List(Of objWerkNemerForPrint)
        ' GetGegevens fills the given list in place, in the order chosen on the form.
        frm.GetGegevens(lijst)
        Return lijst
    End Function

    ''' <summary>Exporteert de lijst met de routine van frm_Export en het gegeven scheidingsteken; geeft de regels.</summary>
    Private Shared Function Export(routine As String, scheider As String, Optional layout As String() = Nothing) As String()
        ' Export returns Nothing if the routine writes no file, which the no-layout test relies
        ' on.
        Dim bestand = Pad & "export.csv"
        MetAntwoord(Sub()
                        ' The layout is written before the forms are created so the routine reads
                        ' the test's columns.
                        If layout IsNot Nothing Then File.WriteAllLines(Pad & "ExpEmpLayout.kop", layout)
                        Dim frm As New frm_Export With {.ExportGegevens = Gegevens(Sortering())}
                        frm.Show()
                        ' The separator is a static field, so it persists between exports; each
                        ' Export call sets it again.
                        GetType(frm_Export).Assembly.GetType("SolriLio.PrintWerkNemerGegevensGeneral").GetField("Veldscheider").SetValue(Nothing, scheider)
                        ' Each export routine is private and takes the target file path as its
                        ' only argument.
                        GetType(frm_Export).GetMethod(routine, Vlag).Invoke(frm, {bestand})
                    End Sub)
        Return If(File.Exists(bestand), File.ReadAllLines(bestand), Nothing)
    End Function

    <Fact>
    Public Sub WerkgeverEnSorteringKiezen()
        Opzet()
        Dim nummers As String() = {}
        MetAntwoord(Sub()
                        Dim frm = Sortering()
                        ' Sorted by birth month: May (0001), August (0003), November (0002).
                        Veld(Of RadioButton)(frm, "rdb_GeboorteMaand").Checked = True
                        nummers = Gegevens(frm).Select(Function(w) w.nummer).ToArray
                    End Sub)
        Assert.Equal("001", WgNr)
        Assert.Equal("017", SectorID)
        Assert.Equal({"0001", "0003", "0002"}, nummers)
    End Sub

    <Fact>
    Public Sub EindeContractZonderOntslagen()
        Opzet()
        Dim nummers As String() = {}
        MetAntwoord(Sub()
                        Dim frm = Sortering()
                        Veld(Of RadioButton)(frm, "rdb_DatumEindContract").Checked = True
                        ' Only 0002 remains: 0003 is excluded as dismissed, and the expected
                        ' result shows that 0001, which has no end date, is dropped too.
                        Veld(Of CheckBox)(frm, "chk_OntslagenWerknemers").Checked = False
                        nummers = Gegevens(frm).Select(Function(w) w.nummer).ToArray
                    End Sub)
        Assert.Equal({"0002"}, nummers)
    End Sub

    <Fact>
    Public Sub LijstPrintenEnMailenAlsPdf()
        Dim map = Opzet()
        Dim rij1 As String = ""
        MetAntwoord(Sub()
                        Dim print As New frm_Print With {.PrintGegevens = Gegevens(Sortering())}
                        print.Show()
                        ' The report is a private field; cell (1,1) of the "werknemer" table is
                        ' the first data row, shown as "surname, first name".
                        Dim report = CType(GetType(frm_Print).GetField("report", Vlag).GetValue(print), C1.C1Preview.C1PrintDocument)
                        rij1 = New LogiSal.ReportFunctions().FindTable(report, "werknemer").Cells(1, 1).Text
                        ' The mail click writes the PDF into the employer folder and emeel.txt
                        ' with address, subject, body and attachment path; the path uses a
                        ' backslash.
                        Veld(Of Button)(print, "cmd_Email").PerformClick()
                    End Sub)
        Assert.Equal("Jansen, Piet", rij1)
        Assert.True(File.Exists(map & "001/Lmail001Werknemers.pdf"))
        Assert.Equal({"loon@bakkerij.example", "Lijst werknemers", "Bijgaand uw lijst werknemers", Pad & "001\Lmail001Werknemers.pdf"}, File.ReadAllLines(map & "emeel.txt"))
    End Sub

    <Fact>
    Public Sub EindeVanuitDeLijstSluitHetStartscherm()
        Opzet()
        Dim open As Boolean = True
        MetAntwoord(Sub()
                        Dim frm = Sortering()
                        Veld(Of Button)(frm, "cmd_Print").PerformClick()
                        Veld(Of Button)(Application.OpenForms("frm_Print"), "cmd_Einde").PerformClick()
                        open = Application.OpenForms("frm_KiesWerkgever") IsNot Nothing
                    End Sub)
        ' Reset after the End click, which closes the start form too, so later tests start with
        ' the flag cleared.
        quitingApplication = False
        Assert.False(open)
    End Sub

    <Fact>
    Public Sub ExportMetLayoutbestand()
        Opzet()
        Dim regels = Export("ExportToExcel2018", ";")
        Assert.Equal("Nummer;Achternaam;Voorletters;Straat;Huisnummer;Postcode;Plaats;BSN;Geboren;In dienst;Afdeling;Looncode 1;Bedrag 1;EINDE", regels(0))
        Assert.Equal("0001;Jansen;A.;Dorpsstraat;1;1234 AB;Ede;123456781;12/05/1980;01/01/2020;10;100;2500.00;EINDE", regels(1))
        ' Four lines: a header plus one row per employee. Each row ends with the EINDE column, and
        ' only the first code and amount pair is printed.
        Assert.Equal(4, regels.Length)
    End Sub

    <Fact>
    Public Sub ExportLayoutVertaaltLijstwaarde()
        Opzet()
        ' The first three layout lines are skipped. The LIST entry prints the raw value from field
        ' 40 as a list text instead of "2".
        Dim regels = Export("ExportToExcel2018", ";", {"", "", "", "4;ALG;Nummer;1", "5;ALG;Dienstverband;1;;;;;40;;;;LIST;DIENSTVERBAND"})
        Assert.Equal("0001;04=Deelvisser;EINDE", regels(1))
    End Sub

    <Fact>
    Public Sub ExportZonderLayoutbestand()
        Dim map = Opzet()
        File.Delete(map & "ExpEmpLayout.kop")
        Assert.Null(Export("ExportToExcel2018", ";"))
        ' Without a layout file, no file is written and a message naming ExpEmpLayout.kop is
        ' expected among the answered texts.
        Assert.Contains(Beantwoord, Function(t) t.Contains("ExpEmpLayout.kop niet gevonden"))
    End Sub

    <Fact>
    Public Sub ExportVasteKolommenMetKomma()
        Opzet()
        Dim regels = Export("ExportToExcelOud", ",")
        Assert.EndsWith(",LoonLH vorig jaar,Code Beroep Zorg/Detam,Looncodes en bedragen", regels(0))
        Assert.StartsWith("0001,Jansen,Piet,A.,,Dorpsstraat,1,1234 AB,Ede,NL,", regels(1))
        ' The fixed-column export ignores the layout, prints both pairs with a point decimal and
        ' ends with a separator.
        Assert.EndsWith(",100,2500.00,105,150.50,", regels(1))
    End Sub

    <Fact>
    Public Sub ExportNawEnVerloning()
        Opzet()
        Dim naw = Export("ExportToWord", ";")
        ' The NAW export uses tabs whatever separator is set.
        Assert.Equal("0001 Jansen, Piet" & vbTab & "Dorpsstraat 1" & vbTab & "1234 AB" & vbTab & "Ede" & vbTab & "NL", naw(1))
        Dim verloning = Export("ExportVerloning", ";")
        Assert.Equal("0001;Jansen, Piet;01/01/2020;;100;2500.00;105;150.50;", verloning(1))
        ' 0003 shows its leaving date and no wage columns, because only 0001 has a wage file.
        Assert.Equal("0003;Visser, Kees;01/01/2020;31/12/2024;", verloning(3))
    End Sub

    <Fact>
    Public Sub ExportLayoutDeelVanVeldZonderPuntkomma()
        Opzet()
        ' Position 9 is followed by a trailing "1" without a closing semicolon; the output still
        ' has one name column for every employee.
        Dim regels = Export("ExportToExcel2018", ";", {"", "", "", "4;ALG;Nummer;1", "5;ALG;Naam;1;;;;;1;1"})
        Assert.Equal({"Nummer;Naam;EINDE", "0001;Jansen;EINDE", "0002;Bakker;EINDE", "0003;Visser;EINDE"}, regels)
    End Sub

    <Fact>
    Public Sub OnbekendeBurgerlijkeStaatNietVanDeVorigeWerknemer()
        Dim map = Opzet()
        Dim em = File.ReadAllLines(map & "001/001EM0002.dat")
        em(10) = "3V"
        File.WriteAllLines(map & "001/001EM0002.dat", em)
        Dim staat = "?"
        MetAntwoord(Sub() staat = Gegevens(Sortering()).Single(Function(w) w.nummer = "0002").burgerlijkeStaat)
        Assert.Equal("", staat)
    End Sub
End Class
