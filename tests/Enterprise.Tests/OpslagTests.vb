' Tests the pay-raise program by driving its own forms and then reading the data files back. Opzet
' writes a new employer folder and resets the shared module state. Kies fills FrmLK and clicks
' through to FrmOpslag, and each test then clicks CmdDoe or CmdPrint on that form. Lid reaches
' non-public controls by reflection, and Open finds a form by name. Every test starts with Opzet
' because globals such as Keuze, EmpNr and SchaalSalVerh would otherwise carry over from the
' previous test, and because Beantwoord must hold only this test's messages.
Imports System.Reflection
Imports Opslag

''' <summary>
''' Opslag (015) via zijn eigen vensters. De werknemerslijst van frmKies loopt vast op de licentiegrens (geen
''' sleutel), dus de tests van de verhoging beginnen achter frmKies: met WgNr, WgNaam, Keuze en de
''' werknemersindex gezet, zoals cmd_Verder ze zet.
''' </summary>
Public Class OpslagTests
    ''' <summary>
    ''' Controls are read as instance properties, public or not. A misspelt name makes GetProperty
    ''' return Nothing, so the failure shows up as an exception here rather than as a failed
    ''' assertion.
    ''' </summary>
    Private Shared Function Lid(Of T)(frm As Object, naam As String) As T
        Return CType(frm.GetType.GetProperty(naam, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm), T)
    End Function

    Private Shared Function Open(naam As String) As Form
        ' The OpenForms name indexer gives Nothing when no such form is open, and the tests use
        ' that to check whether a step was reached.
        Return Application.OpenForms(naam)
    End Function

    ''' <summary>Werkgever 001 met 0001 (looncode 105: 1000) en 0002 (geen 105); schaalsalaris 2001 en 2500.</summary>
    Private Shared Function Opzet() As String
        ' The returned folder is joined to file names by plain concatenation, so it has to end in
        ' a separator.
        Dim map = NieuwePad()
        File.WriteAllLines(map & "dexwg.kop", {"""001 Bakker"""})
        Directory.CreateDirectory(map & "001")
        File.WriteAllLines(map & "001/001emdex.dat", {"""0001 Jansen""", """0002 Smit"""})
        ' Writes one line for each code from 100 to 199, and only 105 gets a name. That puts 105
        ' at list position 5, which Kies checks before selecting it.
        File.WriteAllLines(map & "001/001lk.dat", Enumerable.Range(100, 100).Select(Function(c) """" & c & ";" & If(c = 105, "Toeslag", "") & ";;;;;;"""))
        For Each e In {"0001", "0002"}
            File.WriteAllLines(map & "001/001EM" & e & ".dat", Enumerable.Range(1, 211).Select(Function(i) If(i = 1, If(e = "0001", "Jansen", "Smit"), If(i = 91, If(e = "0001", "2001", "2500"), ""))))
            ' Wage-code files alternate code and amount lines. The second employee has no 105, so
            ' a raise on 105 must report that employee rather than change it.
            File.WriteAllLines(map & "001/001LK" & e & ".dat", If(e = "0001", {"100", "3000", "105", "1000"}, {"100", "2500"}))
        Next
        WgNr = "001" : WgNaam = "Bakker"
        ' LeesEmpDex runs after WgNr is set, because it reads that employer's employee index.
        LeesEmpDex()
        ' Keuze 0 with an empty EmpNr covers the whole employer, which is why the wage-code test
        ' processes both employees.
        Keuze = 0 : EmpNr = "" : EmpNaam = "" : SchaalSalVerh = False : quitingApplication = False
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>Kiest in FrmLK looncode 105 of het schaalsalaris en pct, en opent FrmOpslag.</summary>
    Private Shared Function Kies(pct As String, schaal As Boolean, Optional boven As Boolean = False) As Form
        Dim lk As New FrmLK
        lk.Show()
        ' This guard stops the test before anything is selected if the list order no longer puts
        ' 105 at index 5.
        Assert.Equal("105 Toeslag", Lid(Of ListBox)(lk, "LstLK").Items(5))
        Lid(Of ListBox)(lk, "LstLK").SelectedIndex = 5
        Lid(Of CheckBox)(lk, "ChkSchaalSal").Checked = schaal
        ' Rounding up needs both the rounding check box and the "up" radio button set.
        Lid(Of CheckBox)(lk, "chk_Afronden").Checked = boven
        Lid(Of RadioButton)(lk, "rdb_AfrondingBoven").Checked = boven
        Lid(Of TextBox)(lk, "GP").Text = pct
        Lid(Of Button)(lk, "CmdDoor").PerformClick()
        ' Gives Nothing when CmdDoor refuses to continue, and GeenPercentage_Geweigerd relies on
        ' that.
        Return Open("FrmOpslag")
    End Function

    Private Shared Function Bedrag(map As String, emp As String, code As String) As String
        ' Quotes are stripped because the program may write values quoted. The amount is the line
        ' after the code: for the first employee's starting file, code "105" sits at index 2 and
        ' index 3 returns "1000".
        Dim r = File.ReadAllLines(map & "001/001LK" & emp & ".dat").Select(Function(x) x.Trim(""""c)).ToList
        Return r(r.IndexOf(code) + 1)
    End Function

    <Fact>
    Public Sub KiesWerkgever_ZonderLicentieGeenWerknemers()
        Opzet()
        Dim doorgegaan As Boolean
        MetAntwoord(Sub()
                        Dim frm As New frmKies
                        frm.Show()
                        Assert.Equal("001 Bakker", Lid(Of ListBox)(frm, "lst_WerkGevers").SelectedItem)
                        Assert.Equal(0, Lid(Of ListBox)(frm, "lst_WerkNemers").Items.Count)
                        Lid(Of Button)(frm, "cmd_Verder").PerformClick()
                        ' cmd_Verder must not open FrmLK when no employee could be listed.
                        doorgegaan = Open("FrmLK") IsNot Nothing
                    End Sub)
        Assert.False(doorgegaan)
        Assert.Contains(Beantwoord, Function(b) b.Contains("licentie"))
        Assert.Contains(Beantwoord, Function(b) b.Contains("Geen werknemer gekozen"))
    End Sub

    <Fact>
    Public Sub VerhoogLooncode_SchrijftBedragEnVerslag()
        Dim map = Opzet()
        Dim verslag As String = "", terug As Boolean, regels As New List(Of String)
        MetAntwoord(Sub()
                        ' The Dutch culture makes "2,50" parse as 2.5, so Perc becomes 1 + 2.5/100
                        ' = 1.025, as the next asserts check.
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
                        Dim frm = Kies("2,50", False)
                        Assert.Equal(105, LoonK)
                        Assert.Equal(1.025, Perc, 6)
                        Lid(Of Button)(frm, "CmdDoe").PerformClick()
                        regels.AddRange(Lid(Of ListBox)(frm, "LL").Items.Cast(Of String))
                        Lid(Of Button)(frm, "CmdPrint").PerformClick()
                        Dim pr = Open("FrmPrOpslag")
                        ' The report is checked through the text of the preview pane, and the
                        ' preview is closed again before the raise form is inspected.
                        verslag = Lid(Of C1.Win.C1Preview.C1PrintPreviewControl)(pr, "Prev").PreviewPane.Text
                        pr.Close()
                        terug = frm.Visible
                    End Sub)
        ' 1000 × 1.025 = 1025. Trim allows for padding in the rewritten amount.
        Assert.Equal("1025", Bedrag(map, "0001", "105").Trim)
        Assert.Equal("3000", Bedrag(map, "0001", "100"))
        Assert.Equal("2500", Bedrag(map, "0002", "100"))
        Assert.Contains(regels, Function(r) r.Contains("0002") And r.Contains("loonkode niet gevonden"))
        ' A regular expression, so one or more spaces may separate the employee, the old amount
        ' and the new amount.
        Assert.Matches("0001 Jansen +1000 +1025", verslag)
        Assert.Contains("Loonkode 105", verslag)
        Assert.True(terug)
    End Sub

    <Fact>
    Public Sub VerhoogSchaalsalarisEenWerknemer_RondtNaarBoven()
        Dim map = Opzet()
        ' Keuze 1 with EmpNr set limits the run to one employee, as cmd_Verder would set it.
        Keuze = 1 : EmpNr = "0001" : EmpNaam = "0001 Jansen"
        MetAntwoord(Sub()
                        Dim frm = Kies("3", True, True)
                        Lid(Of Button)(frm, "CmdDoe").PerformClick()
                    End Sub)
        ' 2001 x 1,03 = 2061,03, naar boven afgerond 2062; 0002 blijft staan.
        Assert.Equal("2062", File.ReadAllLines(map & "001/001EM0001.dat")(90).Trim(""""c, " "c))
        ' The second employee's scale salary at index 90 must be unchanged.
        Assert.Equal("2500", File.ReadAllLines(map & "001/001EM0002.dat")(90).Trim(""""c))
        Assert.Equal(1, ToevNr)
        ' A scale-salary raise leaves wage code 105 untouched.
        Assert.Equal("1000", Bedrag(map, "0001", "105"))
    End Sub

    <Fact>
    Public Sub GeenPercentage_Geweigerd()
        Opzet()
        Dim geopend As Boolean
        ' With an empty percentage FrmOpslag never opens, so Kies returns Nothing.
        MetAntwoord(Sub() geopend = Kies("", False) IsNot Nothing)
        Assert.False(geopend)
        Assert.Contains(Beantwoord, Function(b) b.Contains("percentage"))
    End Sub

    <Fact>
    Public Sub NaPrintGeenTweedeVerhoging()
        Dim map = Opzet()
        Keuze = 1 : EmpNr = "0001" : EmpNaam = "0001 Jansen"
        MetAntwoord(Sub()
                        Dim frm = Kies("3", True, True)
                        Lid(Of Button)(frm, "CmdDoe").PerformClick()
                        Lid(Of Button)(frm, "CmdPrint").PerformClick()
                        Open("FrmPrOpslag").Close()
                        ' A second CmdDoe after printing must not raise again. Otherwise 2062 ×
                        ' 1.03 = 2123.86 would round up to 2124 instead of staying 2062.
                        Lid(Of Button)(frm, "CmdDoe").PerformClick()
                    End Sub)
        Assert.Equal("2062", File.ReadAllLines(map & "001/001EM0001.dat")(90).Trim(""""c, " "c))
    End Sub
End Class
