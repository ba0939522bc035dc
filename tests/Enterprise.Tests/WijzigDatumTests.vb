' Each test builds a throwaway folder holding one employer with two employees, each with three
' periods of bookings. It then runs WijzigDatum and reads the files back. The first test drives
' the forms from Frm1Wg onward. The other two set the module's globals themselves and open
' Frm3Doen directly. Because TestHelpers disables parallel runs, these shared globals and Pad
' cannot leak between tests while one is running.
Imports WijzigDatum.ModWijzigDatum

''' <summary>WijzigDatum (004): de periodedatum in de boekingen herschrijven.</summary>
Public Class WijzigDatumTests
    ''' <summary>
    ''' Covers both public and non-public instance members, so C can reach the controls a form
    ''' exposes.
    ''' </summary>
    Friend Const Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public

    ''' <summary>
    ''' Reads the control through the form's property of that name rather than through
    ''' Controls.Find.
    ''' </summary>
    Friend Shared Function C(Of T)(frm As Form, naam As String) As T
        Return CType(frm.GetType.GetProperty(naam, Flags).GetValue(frm), T)
    End Function

    ''' <summary>
    ''' Werkgever 001 (periode 3, 31/03/2026; deductie 3 Pensioen 5%, deductie 9 sector 4%, reservering 1 8%)
    ''' met werknemers 0001 en 0002, elk met boekingen van periode 1-3 die de gegeven regels vanaf rij 20 hebben.
    ''' </summary>
    Friend Shared Function MaakBoekingen(ParamArray regels()() As String) As String
        Dim map = NieuwePad()
        ' Reset before each run, because the form code may leave this module state set from an
        ' earlier test.
        quitingApplication = False
        Beantwoord.Clear()
        File.WriteAllText(map & "dexwg.kop", """001 Bakkerij""")
        ' 33 quoted lines, where only the last one holds the year "2026".
        File.WriteAllLines(map & "algperc.fix", Enumerable.Range(1, 33).Select(Function(i) If(i = 33, """2026""", """""")))
        Directory.CreateDirectory(map & "001")
        ' Index 0 is never written, because of Skip(1) below, so wg(n) ends up on file line n,
        ' which is zero-based line n-1. The tests' ReadAllLines(...)(27) therefore reads wg(28).
        Dim wg = Enumerable.Repeat("", 951).ToArray
        wg(1) = "Bakkerij" : wg(27) = "3" : wg(28) = "31/03/2026"
        ' A "0" followed by thirteen ten-character chunks "01/mm28/mm" for m = 1 to 13. In the
        ' quoted line, chunk 3 starts at character 23 (quote, "0", then 2 × 10).
        wg(21) = "0" & String.Concat(Enumerable.Range(1, 13).Select(Function(m) $"01/{m:00}28/{m:00}"))
        wg(110) = "Pensioen" : wg(115) = "5.00" : wg(290) = "Sector" : wg(291) = "J" : wg(292) = "WNSWA*" : wg(295) = "4.00" : wg(318) = "SRCODE=03501"
        File.WriteAllLines(map & "001/001wg.dat", wg.Skip(1).Select(Function(v) """" & v & """"))
        File.WriteAllLines(map & "001/001emdex.dat", {"""0001 Jansen""", """0002 Smit"""})
        File.WriteAllLines(map & "001/001reser.dat", Enumerable.Range(1, 270).Select(Function(i) """" & If(i = 2, "Vakantiegeld", If(i = 10, "8.00", "")) & """"))
        For Each nr In {"0001", "0002"}
            Dim rijen As New List(Of String())
            For per = 1 To 3
                ' The period date is 28/mm/2026 except in period 3, which gets 31/03/2026. So
                ' period 1 is 28/01 and period 2 is 28/02.
                rijen.Add({"STARTSLIP", per.ToString, $"{If(per = 3, 31, 28)}/{per:00}/2026"})
                ' Rows 2 to 19 are filler, with an amount of 1500.00 in the fifth field of row 3,
                ' so the caller's regels start at row 20.
                For r = 2 To 19
                    rijen.Add(If(r = 3, New String() {"", "", "", "", "1500.00"}, New String() {""}))
                Next
                rijen.AddRange(regels)
                rijen.Add({"TOTAAL"})
                rijen.Add({"EINDESLIP"})
            Next
            ' Each row is padded with empty fields or cut to exactly 15 quoted fields, joined by
            ' semicolons.
            File.WriteAllLines(map & $"001/001SL{nr}.dat", rijen.Select(Function(r) String.Join(";", r.Concat(Enumerable.Repeat("", 15)).Take(15).Select(Function(v) """" & v & """"))))
        Next
        Return map
    End Function

    Private Shared Function Koppen(map As String) As String()
        ' Returns the STARTSLIP lines in file order, so index 0, 1 and 2 are periods 1, 2 and 3.
        Return File.ReadAllLines(map & "001/001SL0002.dat").Where(Function(r) r.StartsWith("""STARTSLIP")).ToArray
    End Function

    <Fact>
    Public Sub PeriodedatumWordtInBoekingenEnWerkgeverHerschreven()
        Dim map = MaakBoekingen()
        MetAntwoord(Sub()
                        Dim kies As New WijzigDatum.Frm1Wg
                        kies.Show()
                        C(Of Button)(kies, "cmd_Volgende").PerformClick()
                        Dim param = Application.OpenForms("Frm2Param")
                        Assert.False(kies.Visible)
                        param.Controls.Find("PDnieuw", True)(0).Text = "30/03/2026"
                        CType(param.Controls.Find("cmd_Volgende", True)(0), Button).PerformClick()
                        Assert.Contains("Klaar.", C(Of ListBox)(Application.OpenForms("Frm3Doen"), "LA").Items.Cast(Of String))
                    End Sub, DialogResult.Yes)
        Dim k = Koppen(map)
        Assert.StartsWith("""STARTSLIP"";""3"";""30/03/2026""", k(2))
        Assert.StartsWith("""STARTSLIP"";""2"";""28/02/2026""", k(1))
        Assert.Equal("""30/03/2026""", File.ReadAllLines(map & "001/001wg.dat")(27))
    End Sub

    <Fact>
    Public Sub DatumMetStreepjesTreftAlleenDieDatumInDiePeriode()
        Dim map = MaakBoekingen()
        WgNr = "001" : PerNr = "1" : DDoud = "28-02-2026" : DDnw = "27-02-2026" : BeginddDoen = False : Bron = Pad
        MetAntwoord(Sub() Call New WijzigDatum.Frm3Doen().Show())
        Assert.StartsWith("""STARTSLIP"";""1"";""28/01/2026""", Koppen(map)(0))
        PerNr = "2"
        MetAntwoord(Sub() Call New WijzigDatum.Frm3Doen().Show())
        Assert.StartsWith("""STARTSLIP"";""2"";""27/02/2026""", Koppen(map)(1))
        Assert.Equal("""31/03/2026""", File.ReadAllLines(map & "001/001wg.dat")(27))
    End Sub

    <Fact>
    Public Sub BegindatumWijzigtAlleenDePeriodeTabel()
        Dim map = MaakBoekingen()
        WgNr = "001" : PerNr = "3" : DDoud = "01/03/2026" : DDnw = "02/03/2026" : BeginddDoen = True : Bron = Pad
        MetAntwoord(Sub() Call New WijzigDatum.Frm3Doen().Show())
        ' Characters 23 to 32 are the period-3 chunk: it was "01/0328/03" and becomes
        ' "02/0328/03", while the slip header below keeps its date.
        Assert.Equal("02/0328/03", Mid(File.ReadAllLines(map & "001/001wg.dat")(20), 23, 10))
        Assert.StartsWith("""STARTSLIP"";""3"";""31/03/2026""", Koppen(map)(2))
    End Sub
End Class
