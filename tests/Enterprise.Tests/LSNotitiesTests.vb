' Drives the notes module through its own forms against a small data folder that Opzet writes: an
' employer index, employer and employee records, and RTF note files. PrintNotities chooses
' employer 001 and presses Print. Rapport then reads the private C1PrintDocument of the print
' form, so most tests share that path. UI steps run inside MetAntwoord and store their results in
' locals, which are asserted once it returns. Each test calls Opzet first, because Opzet also
' resets shared program state.
Imports System.Reflection
Imports C1.C1Preview
Imports LS_Notities

''' <summary>
''' Notities (005) via zijn eigen vensters: werkgever kiezen, de notitieprint opbouwen en als pdf mailen.
''' </summary>
Public Class LSNotitiesTests
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Werkgever 001 met meldingen en notities en drie werknemers (0003 ontslagen); werkgever 002.</summary>
    Private Shared Function Opzet() As String
        Dim map = NieuwePad()
        ' Shared program state survives between tests, so it is reset before any form is created.
        quitingApplication = False
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        File.WriteAllLines(map & "dexwg.kop", {"001 Bakkerij", "002 Garage"})
        Directory.CreateDirectory(map & "001")
        ' wg(0) is skipped when writing, so file line n holds wg(n), and entries left as Nothing
        ' are written as empty lines.
        Dim wg(40) As String
        wg(1) = "Bakkerij" : wg(6) = "Uren controleren" : wg(19) = "ID-bewijs opvragen"
        File.WriteAllLines(map & "001/001wg.dat", wg.Skip(1))
        ' Employee 0003 is marked dismissed below, so PrintNotities(False) can leave it out.
        File.WriteAllLines(map & "001/001emdex.dat", {"0001 Jansen", "0002 Bakker", "0003 Visser"})
        Werknemer(map, "0001", "Jansen", "Jubileum", "0")
        Werknemer(map, "0002", "Bakker", "Loonbeslag", "0")
        Werknemer(map, "0003", "Visser", "", "1")
        File.WriteAllText(map & "001/001te.dat", "{\rtf1\ansi Jaarafsluiting in januari.\par}")
        File.WriteAllText(map & "001/001TE0001.dat", "{\rtf1\ansi Wil 32 uur werken.\par}")
        ' Cleared last, so message assertions only see texts raised by the test that follows.
        Beantwoord.Clear()
        Return map
    End Function

    Private Shared Sub Werknemer(map As String, nr As String, naam As String, melding As String, ontslagen As String)
        ' As with the employer record, file line n holds e(n) and Nothing becomes an empty line.
        ' e(18) is the dismissed flag and e(20) is the notice text the print shows.
        Dim e(213) As String
        e(1) = naam : e(2) = "A." : e(9) = "123456782" : e(10) = "01/02/1980" : e(11) = "1M" : e(14) = "01/01/2020"
        e(15) = "00/00/0000" : e(17) = "10" : e(18) = ontslagen : e(19) = "00/00/0000" : e(20) = melding
        File.WriteAllLines(map & "001/001EM" & nr & ".dat", e.Skip(1).Select(Function(s) If(s, "")))
    End Sub

    ''' <summary>Kiest werkgever 001 zoals het programma start, drukt op Print en geeft de notitieprint.</summary>
    Private Shared Function PrintNotities(Optional ontslagenOok As Boolean = True) As frm_PrintNotities
        ' When access is refused no frm_PrintNotities is open, so the lookup gives Nothing, which
        ' the blocked-administration test expects.
        Dim frm As New frm_KiesWerkgever
        frm.Show()
        Veld(Of CheckBox)(frm, "chk_OntslagenMeenemen").Checked = ontslagenOok
        Veld(Of Button)(frm, "cmd_Print").PerformClick()
        Return CType(Application.OpenForms("frm_PrintNotities"), frm_PrintNotities)
    End Function

    Private Shared Function Rapport(frm As frm_PrintNotities) As C1PrintDocument
        Return CType(GetType(frm_PrintNotities).GetField("report", Vlag).GetValue(frm), C1PrintDocument)
    End Function

    <Fact>
    Public Sub WerkgeverKiezenEnZoeken()
        Opzet()
        Dim eerst As String = "", items As String() = {}
        MetAntwoord(Sub()
                        Dim frm As New frm_KiesWerkgever
                        frm.Show()
                        eerst = WgNr
                        ' With "gar" only employer 002 remains, and the assertions expect it to
                        ' become both the current and the last-opened employer.
                        Veld(Of TextBox)(frm, "txt_ZoekWg").Text = "gar"
                        items = Veld(Of ListBox)(frm, "lst_WerkGevers").Items.Cast(Of String).ToArray
                    End Sub)
        Assert.Equal("001", eerst)
        Assert.Equal({"002 Garage"}, items)
        Assert.Equal("002", WgNr)
        Assert.Equal("002", instellingen.werkGeverLaatstGeopend)
    End Sub

    <Fact>
    Public Sub GeblokkeerdeAdministratieGeeftGeenPrint()
        Opzet()
        ' Multi-user mode with administration 001 blocked. No print form may open, and a refusal
        ' message is expected instead.
        instellingen.multiUser = "199959"
        gebruiker.administratieBlocked2 = "001"
        Dim print As frm_PrintNotities = Nothing
        MetAntwoord(Sub() print = PrintNotities())
        Assert.Null(print)
        Assert.Contains(Beantwoord, Function(t) t.Contains("geen toegang"))
    End Sub

    <Fact>
    Public Sub NotitiesPrintEnMailAlsPdf()
        Dim map = Opzet()
        Dim teksten As New List(Of RenderText), nummers As New List(Of String)
        MetAntwoord(Sub()
                        Dim print = PrintNotities()
                        Dim report = Rapport(print)
                        teksten.AddRange(report.Body.Children.OfType(Of RenderText))
                        For i = 1 To 3
                            ' Tables are named Notities1, Notities2, … per employee in index
                            ' order, with the employee number in cell (1, 0). That gives 0001,
                            ' 0002 and 0003 here.
                            nummers.Add(New LogiSal.ReportFunctions().FindTable(report, "Notities" & i).Cells(1, 0).Text)
                        Next
                        Veld(Of Button)(print, "cmd_Email").PerformClick()
                    End Sub)
        ' Compares trimmed text; Single then checks that each note or notice appears exactly once.
        Dim tekst = Function(t As String) teksten.Where(Function(r) r.Text.Trim = t).ToList
        Assert.Equal({"0001", "0002", "0003"}, nummers)
        Assert.False(tekst("Jaarafsluiting in januari.").Single.Style.FontBold)
        Assert.Single(tekst("Wil 32 uur werken."))
        Assert.Single(tekst("Jubileum"))
        Assert.Single(tekst("Loonbeslag"))
        Assert.Single(tekst("Uren controleren"))
        Assert.True(File.Exists(map & "001/LMail001Notities.pdf"))
        ' Expected mail file: an empty first line, the subject, the body, and the attachment path
        ' joined from Pad with a backslash.
        Assert.Equal({"", "Notities", "Bijgaand uw notities", Pad & "001\LMail001Notities.pdf"}, File.ReadAllLines(map & "emeel.txt"))
    End Sub

    <Fact>
    Public Sub ZonderOntslagenWerknemers()
        Opzet()
        Dim tabel3 As RenderTable = Nothing, tabel2 As String = ""
        MetAntwoord(Sub()
                        ' Without dismissed employees 0003 gets no table, so Notities2 still holds
                        ' 0002 and Notities3 is not found.
                        Dim report = Rapport(PrintNotities(False))
                        tabel2 = New LogiSal.ReportFunctions().FindTable(report, "Notities2").Cells(1, 0).Text
                        tabel3 = New LogiSal.ReportFunctions().FindTable(report, "Notities3")
                    End Sub)
        Assert.Equal("0002", tabel2)
        Assert.Null(tabel3)
    End Sub

    <Fact>
    Public Sub AndereSorteringHoudtZoekfilter()
        Opzet()
        Dim items As String() = {}
        MetAntwoord(Sub()
                        Dim frm As New frm_KiesWerkgever
                        frm.Show()
                        Veld(Of TextBox)(frm, "txt_ZoekWg").Text = "gar"
                        Veld(Of RadioButton)(frm, "rdb_WerkgeverNaam").Checked = True
                        items = Veld(Of ListBox)(frm, "lst_WerkGevers").Items.Cast(Of String).ToArray
                    End Sub)
        Assert.Equal({"002 Garage"}, items)
    End Sub
End Class
