' Tests the premium-correction program, which rewrites booked lines whose percentage equals an old
' value. WijzigDatumTests.MaakBoekingen builds the bookings from the row table, and Regel finds a
' line again by its position. Corrigeer sets the globals that the wizard screens would set and
' then shows Frm5Log directly. The first test instead walks every screen from Frm0start.
Imports PremieKorr.ModPremieKorr

''' <summary>PremieKorr (011): een geboekte premie met een oud percentage corrigeren.</summary>
Public Class PremieKorrTests
    ''' <summary>
    ''' Each row holds a code, a base, an amount, a percentage and an extra field, with amount =
    ''' base × percentage (for example 2000 × 4% = 80). Row order matters because Regel uses the row
    ''' index.
    ''' </summary>
    Private Shared ReadOnly Regels()() As String = {
        New String() {"709", "2000.00", "80.00", "4.00", "0000000000WNSWA*SRCODE=03501"},
        New String() {"703", "2000.00", "100.00", "5.00", ""},
        New String() {"203", "2000.00", "12.34", "5.00", ""},
        New String() {"951", "2000.00", "160.00", "8.00", ""}}

    Private Shared Function Klik(frm As Form, naam As String) As Form
        ' Searches child controls too; index 0 throws if the button is not found.
        CType(frm.Controls.Find(naam, True)(0), Button).PerformClick()
        Return frm
    End Function

    ''' <summary>De regel met deze code in boeking (periode) per van werknemer 0001.</summary>
    Private Shared Function Regel(map As String, per As Integer, code As String) As String
        Return File.ReadAllLines(map & "001/001SL0001.dat")((per - 1) * 25 + 19 + Array.FindIndex(Regels, Function(r) r(0) = code))
    End Function

    Private Shared Sub Corrigeer(keuze As Integer, nr As Integer, oud As Double, nw As Double, Optional empDeel As Boolean = False, Optional perVan As Integer = 0)
        ' Pvan and Ptm are the same period, and PeriodeKeuze is set only when perVan is above 0,
        ' so the default of 0 corrects every period.
        WgNr = "001" : PremieKorr.ModPremieKorr.WgNaam = "Bakkerij" : InhKeuze = keuze : ChInhNr = nr : ProcOud = oud : ProcNw = nw : ProcNwTx = nw.ToString
        EmpDeelOok = empDeel : GaatOmSector = False : PeriodeKeuze = perVan > 0 : Keuze = 0 : Pvan = perVan : Ptm = perVan
        ' The correction runs once Frm5Log is shown, since each test reads the results straight
        ' after this call.
        MetAntwoord(Sub() Call New PremieKorr.Frm5Log().Show())
    End Sub

    <Fact>
    Public Sub SectorpremieWordtVanafHetStartschermGecorrigeerd()
        Dim map = WijzigDatumTests.MaakBoekingen(Regels)
        MetAntwoord(Sub()
                        Dim start As New PremieKorr.Frm0start
                        start.Show()
                        WijzigDatumTests.C(Of Button)(start, "cmd_Volgende").PerformClick()
                        WijzigDatumTests.C(Of Button)(Application.OpenForms("Frm1Wg"), "cmd_Volgende").PerformClick()
                        Dim inhoud = Application.OpenForms("Frm2Inhoud")
                        CType(inhoud.Controls.Find("OptKies0", True)(0), RadioButton).Checked = True
                        Klik(inhoud, "cmd_Volgende")
                        Dim procent = Application.OpenForms("Frm3Procent")
                        ' A decimal comma: 2000 × 4.5% = 90, the amount asserted for code 709.
                        procent.Controls.Find("GProcNw", True)(0).Text = "4,5"
                        procent.Controls.Find("GSectNw", True)(0).Text = "03502"
                        Klik(procent, "cmd_Volgende")
                        Klik(Application.OpenForms("Frm4Periode"), "cmd_Volgende")
                        Assert.NotNull(Application.OpenForms("Frm5Log"))
                    End Sub, DialogResult.Yes)
        ' No period was limited, so all three bookings are checked.
        For per = 1 To 3
            Assert.StartsWith("""709"";""2000.00"";""90.00"";""4.5"";""0000000000WNSWA*SRCODE=03502""", Regel(map, per, "709"))
        Next
        Assert.StartsWith("""703"";""2000.00"";""100.00"";""5.00""", Regel(map, 1, "703"))
    End Sub

    <Fact>
    Public Sub WerknemersdeelVerlaagtOokHetBedragInRij3()
        Dim map = WijzigDatumTests.MaakBoekingen(Regels)
        Corrigeer(3, 3, 5, 4, empDeel:=True)
        Assert.StartsWith("""703"";""2000.00"";""80.00"";""4""", Regel(map, 2, "703"))
        ' 12.34 × 4 / 5 = 9.872, written as 9.87. The percentage is written with a leading space.
        Assert.StartsWith("""203"";""2000.00"";""9.87"";"" 4""", Regel(map, 2, "203"))
        Assert.Equal("1497.53", File.ReadAllLines(map & "001/001SL0001.dat")(27).Split(";"c)(4).Trim(""""c))
    End Sub

    <Fact>
    Public Sub AlleenDeGekozenPeriodeEnHetOudePercentage()
        Dim map = WijzigDatumTests.MaakBoekingen(Regels)
        ' The old percentage 4 does not match 703's 5%, so nothing may change.
        Corrigeer(3, 3, 4, 6, perVan:=2)
        Assert.StartsWith("""703"";""2000.00"";""100.00"";""5.00""", Regel(map, 2, "703"))
        Corrigeer(3, 3, 5, 6, perVan:=2)
        Assert.StartsWith("""703"";""2000.00"";""120.00"";""6""", Regel(map, 2, "703"))
        Assert.StartsWith("""703"";""2000.00"";""100.00"";""5.00""", Regel(map, 1, "703"))
        Assert.StartsWith("""203"";""2000.00"";""12.34"";""5.00""", Regel(map, 2, "203"))
    End Sub

    <Fact>
    Public Sub ReserveringWordtOverDeGrondslagHerberekend()
        Dim map = WijzigDatumTests.MaakBoekingen(Regels)
        ' 8% to 7.5% on 951 gives 2000 × 7.5% = 150, computed from the base.
        Corrigeer(4, 1, 8, 7.5)
        Assert.StartsWith("""951"";""2000.00"";""150.00"";""7.5""", Regel(map, 3, "951"))
    End Sub

    <Fact>
    Public Sub BijzVanAndereInhoudingLaatHetNieuwePercentageStaan()
        Dim map = WijzigDatumTests.MaakBoekingen({"703", "2000.00", "100.00", "5.00", ""}, {"805", "2000.00", "10.00", "5.00", ""})
        Corrigeer(3, 3, 5, 4)
        ' The 805 line also carries 5%, but 703 must still get 4%.
        Assert.StartsWith("""703"";""2000.00"";""80.00"";""4""", File.ReadAllLines(map & "001/001SL0001.dat")(19))
    End Sub
End Class
