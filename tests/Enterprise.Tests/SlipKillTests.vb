' Tests the booking-deletion program through its forms. It covers removing one booking, all
' bookings of an employee, all bookings of the employer, and the bookings of one period
' (optionally per department). Each deletion must also delete the matching slip files in a portal
' folder, but only for employees marked as being in the portal. Opzet writes three employees with
' three bookings each, plus one portal file per booking. Perioden and InPortal read the outcome
' back. Keuze sets EmpNr and loads the slip file before FrmKeuze is shown, and PeriodeVerwijderen
' drives the period form. Private handlers such as LstSL_Click are invoked by reflection.
Imports System.Diagnostics
Imports System.Reflection
Imports SlipKill

''' <summary>
''' SlipKill (017) via zijn eigen vensters: boekingen verwijderen, ook in de portal (de LessClass-vervanger).
''' De werknemerslijst loopt vast op de licentiegrens (geen sleutel), dus de tests van één werknemer beginnen
''' achter die lijst: met WgNr en EmpNr gezet, zoals cmd_Openen ze zet.
''' </summary>
Public Class SlipKillTests
    ''' <summary>
    ''' Flags for calling private instance handlers through GetMethod.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Bsn(emp As String) As String
        ' Portal file names are built from this value, so each employee gets its own files.
        Return "12345" & emp
    End Function

    ''' <summary>Een boeking: STARTSLIP met periode en maaktijd, netto in rij 3, looncode 100 in rij 20.</summary>
    Private Shared Function Boeking(periode As Integer, maak As String) As String()
        ' 21 rows of 15 quoted fields joined by semicolons. Row 0 holds the start marker, with the
        ' period in field 1 and the creation time in field 3, both of which Perioden reads.
        Dim rijen(20) As String
        For r = 0 To 20
            Dim v(14) As String
            ' Replaces v with a new array for row 0 only; the other rows keep the empty array.
            If r = 0 Then v = {"STARTSLIP", periode.ToString, "28/0" & periode & "/2026", maak, "", "", "", "", "", "", "", "", "", "", ""}
            If r = 2 Then v(4) = "1000.00"
            If r = 19 Then v(0) = "100" : v(2) = "2000.00"
            If r = 20 Then v(0) = "EINDESLIP"
            rijen(r) = String.Join(";", v.Select(Function(x) """" & x & """"))
        Next
        Return rijen
    End Function

    ''' <summary>
    ''' Werkgever 001 met portal; werknemers 0001 en 0002 (in de portal, afdeling 1 en 2) en 0003 (niet) met
    ''' boekingen in periode 1, 2 en 3, en hun loonstroken in de portal. Geeft de portalmap.
    ''' </summary>
    Private Shared Function Opzet() As String
        Dim map = NieuwePad()
        ' The portal folder under the test binaries outlives each test, so a random customer
        ' number keeps the file names of different tests apart.
        LogiKlantnr = "T" & Guid.NewGuid.ToString("N").Substring(0, 6)
        instellingen.naamKantoor = ""
        File.WriteAllLines(map & "dexwg.kop", {"""001 Bakker"""})
        Directory.CreateDirectory(map & "001")
        File.WriteAllLines(map & "001/001wg.dat", Enumerable.Range(1, 60).Select(Function(i) If(i = 1, "Bakker", If(i = 40, New String("0"c, 34) & "1", ""))))
        File.WriteAllLines(map & "001/001emdex.dat", {"0001 Jansen", "0002 Pietersen", "0003 Smit"})
        File.WriteAllLines(map & "001/001afd.dat", {"Verkoop", "Productie"})
        ' Sits beside the test binaries rather than in the employer folder.
        Dim portal = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LessClass") & "/"
        Directory.CreateDirectory(portal)
        For Each e In {"0001", "0002", "0003"}
            File.WriteAllLines(map & "001/001EM" & e & ".dat", Enumerable.Range(1, 212).Select(
                               Function(i) If(i = 9, Bsn(e), If(i = 17, If(e = "0002", "2", "1"), If(i = 212, If(e = "0003", "0", "1"), "")))))
            ' Three bookings, for periods 1, 2 and 3, written after one another in one file.
            File.WriteAllLines(map & "001/001SL" & e & ".dat", Boeking(1, "01/01/2026 10:00").Concat(Boeking(2, "01/02/2026 10:00")).Concat(Boeking(3, "01/03/2026 10:00")))
            For p = 1 To 3
                ' Empty files named customer number, employer, identifier and period, in the form
                ' InPortal checks.
                File.WriteAllText(portal & LogiKlantnr & ".001_" & Bsn(e) & "_" & p & ".slip", "")
            Next
        Next
        WgNr = "001"
        ' LeesWgStam reads the employer set just before it.
        LeesWgStam()
        EmpNaam = "0001 Jansen"
        Beantwoord.Clear()
        Return portal
    End Function

    Private Shared Function Perioden(emp As String) As String()
        Dim bestand = Pad & "001/001SL" & emp & ".dat"
        ' A deleted slip file counts as having no bookings.
        If Not File.Exists(bestand) Then Return {}
        ' Joins the period and the creation time with @. The time tells apart two bookings of the
        ' same period.
        Return File.ReadAllLines(bestand).Where(Function(r) r.StartsWith("""STARTSLIP")).Select(Function(r) r.Split(";"c)(1).Trim(""""c) & "@" & r.Split(";"c)(3).Trim(""""c)).ToArray
    End Function

    Private Shared Function InPortal(portal As String, emp As String, periode As Integer) As Boolean
        Return File.Exists(portal & LogiKlantnr & ".001_" & Bsn(emp) & "_" & periode & ".slip")
    End Function

    ''' <summary>Opent de boekingen van werknemer emp zoals cmd_Openen dat doet.</summary>
    Private Shared Function Keuze(emp As String) As FrmKeuze
        EmpNr = emp
        ' The slip file has to be loaded before the form is shown, because the form lists what was
        ' loaded.
        LeesSlipFile(WgNr, EmpNr)
        Dim frm As New FrmKeuze
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub EenBoekingVerwijderenOokInPortal()
        Dim portal = Opzet()
        MetAntwoord(Sub()
                        Dim frm = Keuze("0001")
                        Dim lijst = Veld(Of ListBox)(frm, "LstSL")
                        Assert.Equal(3, lijst.Items.Count)
                        lijst.SelectedIndex = 1
                        ' Invoking the click handler with index 1 selected deletes the second
                        ' booking. DialogResult.Yes answers the confirmation.
                        GetType(FrmKeuze).GetMethod("LstSL_Click", Vlag).Invoke(frm, {lijst, EventArgs.Empty})
                        Assert.Equal(2, lijst.Items.Count)
                    End Sub, DialogResult.Yes)
        ' Periods 1 and 3 remain, still in their order.
        Assert.Equal({"1@01/01/2026 10:00", "3@01/03/2026 10:00"}, Perioden("0001"))
        Assert.False(InPortal(portal, "0001", 2))
        Assert.True(InPortal(portal, "0001", 1))
        ' The other employee's bookings are untouched.
        Assert.Equal(3, Perioden("0002").Length)
        Assert.DoesNotContain("Geen slips voor deze werknemer", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub LaatsteBoekingWegMeldtGeenSlips()
        Opzet()
        ' Leaves one booking, so deleting it empties the list and the file.
        File.WriteAllLines(Pad & "001/001SL0001.dat", Boeking(1, "01/01/2026 10:00"))
        MetAntwoord(Sub()
                        Dim frm = Keuze("0001")
                        Dim lijst = Veld(Of ListBox)(frm, "LstSL")
                        lijst.SelectedIndex = 0
                        GetType(FrmKeuze).GetMethod("LstSL_Click", Vlag).Invoke(frm, {lijst, EventArgs.Empty})
                        Assert.Empty(lijst.Items)
                    End Sub, DialogResult.Yes)
        Assert.Empty(Perioden("0001"))
        Assert.Contains("Geen slips voor deze werknemer", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub AlleBoekingenVanWerknemerOokInPortal()
        Dim portal = Opzet()
        ' Removes employee 0002's whole slip file and that employee's portal files.
        MetAntwoord(Sub() Veld(Of Button)(Keuze("0002"), "CmdKillAllvEen").PerformClick(), DialogResult.Yes)
        Assert.False(File.Exists(Pad & "001/001SL0002.dat"))
        Assert.False(InPortal(portal, "0002", 1) OrElse InPortal(portal, "0002", 3))
        Assert.True(InPortal(portal, "0001", 1))
        Assert.Equal(3, Perioden("0001").Length)
    End Sub

    <Fact>
    Public Sub AlleBoekingenVanWerkgever()
        Dim portal = Opzet()
        MetAntwoord(Sub()
                        Dim frm As New FrmEmpKies
                        frm.Show()
                        Veld(Of Button)(frm, "cmd_AllesKill").PerformClick()
                    End Sub, DialogResult.Yes)
        ' No slip file of the employer remains.
        Assert.Empty(Directory.GetFiles(Pad & "001", "001SL*"))
        Assert.False(InPortal(portal, "0001", 2))
        Assert.True(InPortal(portal, "0003", 2))
    End Sub

    ''' <summary>Zoekt in periode 2 (afdeling leeg of gegeven), selecteert de regels en verwijdert ze; geeft de getoonde perioden.</summary>
    Private Shared Function PeriodeVerwijderen(afdeling As Integer, ParamArray regels() As Integer) As String()
        Dim getoond As String() = Nothing
        MetAntwoord(Sub()
                        Dim frm As New frmKeuzePeriodeAfdeling
                        frm.Show()
                        Veld(Of LogiSalNumberBox)(frm, "lgs_Periode").Text = "2"
                        ' Departments are 1-based here and the combo box is 0-based, so department
                        ' 2 selects index 1.
                        If afdeling > 0 Then Veld(Of ComboBox)(frm, "cbo_Afdeling").SelectedIndex = afdeling - 1
                        Veld(Of Button)(frm, "cmd_Zoek").PerformClick()
                        Dim lijst = Veld(Of ListView)(frm, "lvw_Slips")
                        ' Collects the third column of each listed row so the caller can check
                        ' which rows were shown.
                        getoond = lijst.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray
                        For Each r In regels
                            ' The given numbers are row positions in the list.
                            lijst.Items(r).Selected = True
                        Next
                        Veld(Of Button)(frm, "cmd_Verwijderen").PerformClick()
                    End Sub, DialogResult.Yes)
        Return getoond
    End Function

    <Fact>
    Public Sub PeriodeVerwijderenAlleenGeselecteerdeBoeking()
        Opzet()
        ' Adds a second period-2 booking for 0002 with another creation time.
        File.AppendAllLines(Pad & "001/001SL0002.dat", Boeking(2, "15/02/2026 09:30"))
        PeriodeVerwijderen(0, 2)
        ' Only the selected booking is removed; the other period-2 booking of the same employee
        ' stays.
        Assert.Equal({"1@01/01/2026 10:00", "2@01/02/2026 10:00", "3@01/03/2026 10:00"}, Perioden("0002"))
        Assert.Equal(3, Perioden("0001").Length)
    End Sub

    <Fact>
    Public Sub PeriodeVerwijderenPortalVoorDeGoedeWerknemer()
        Dim portal = Opzet()
        ' Each employee has one period-2 booking, so three rows appear. Row 0 is deleted for 0001,
        ' and only 0001's portal file for period 2 goes.
        Assert.Equal({"002", "002", "002"}, PeriodeVerwijderen(0, 0))
        Assert.Equal(2, Perioden("0001").Length)
        Assert.False(InPortal(portal, "0001", 2))
        Assert.True(InPortal(portal, "0002", 2))
    End Sub

    <Fact>
    Public Sub PeriodeVerwijderenPerAfdeling()
        Opzet()
        ' Department 2 lists only 0002, so row 0 is that employee's period-2 booking.
        PeriodeVerwijderen(2, 0)
        Assert.Equal({"1@01/01/2026 10:00", "3@01/03/2026 10:00"}, Perioden("0002"))
        Assert.Equal(3, Perioden("0001").Length)
        Assert.Equal(3, Perioden("0003").Length)
    End Sub

    <Fact>
    Public Sub NaarWerkgeverVerwijderenStartInstell()
        Opzet()
        gebruiker.loginNaam = "jan"
        ' Writes a shell script under the expected program name. The script stores its arguments
        ' in a file called gestart, which shows that the program was started and with what. chmod
        ' then makes it executable.
        File.WriteAllText(Pad & "instell.exe", "#!/bin/sh" & vbLf & "echo ""$@"" > ""$(dirname ""$0"")/gestart""" & vbLf)
        Process.Start("chmod", "+x " & Pad.TrimEnd("\"c) & "/instell.exe").WaitForExit()
        MetAntwoord(Sub()
                        Dim frm As New FrmEmpKies
                        frm.Show()
                        GetType(FrmEmpKies).GetMethod("cmd_WgEmp_Click", Vlag).Invoke(frm, {frm, EventArgs.Empty})
                    End Sub)
        ' Reset so the quit flag cannot affect later tests.
        GeneralFunctions.quitingApplication = False
        ' The started process runs on its own, so the test waits before reading its output.
        Threading.Thread.Sleep(1000)
        ' The login name is passed to the started program as its argument.
        Assert.Equal("jan", File.ReadAllText(Pad & "gestart").Trim)
        Assert.Equal("""16""", File.ReadAllLines(Pad & "instel.kop")(13))
    End Sub

    <Fact>
    Public Sub PeriodeTerugToontKeuzeWeer()
        Opzet()
        MetAntwoord(Sub()
                        Dim kies As New FrmEmpKies
                        kies.Show()
                        Veld(Of Button)(kies, "cmd_PerKill").PerformClick()
                        Assert.False(kies.Visible)
                        Veld(Of Button)(Application.OpenForms("frmKeuzePeriodeAfdeling"), "cmd_Terug").PerformClick()
                        Assert.True(kies.Visible)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ZonderRechtGeenToegang()
        Opzet()
        ' Forty permission flags with the last one 0. Activating the form must then give the
        ' refusal message.
        gebruiker.rechten = New String("1"c, 39) & "0"
        MetAntwoord(Sub()
                        Dim frm As New FrmEmpKies
                        frm.Show()
                        ' The Activated handler is invoked directly so that the permission check
                        ' runs.
                        GetType(FrmEmpKies).GetMethod("FrmEmpKies_Activated", Vlag).Invoke(frm, {frm, EventArgs.Empty})
                    End Sub)
        GeneralFunctions.quitingApplication = False
        Assert.Contains("U bent niet gerechtigd tot deze actie", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub VraagUitgezetVerwijdertZonderVraag()
        Opzet()
        MetAntwoord(Sub()
                        Dim frm = Keuze("0001")
                        ' Clicking cmdVraag turns the confirmation off, so the deletion below must
                        ' go ahead without the question.
                        Veld(Of Button)(frm, "cmdVraag").PerformClick()
                        Dim lijst = Veld(Of ListBox)(frm, "LstSL")
                        lijst.SelectedIndex = 2
                        GetType(FrmKeuze).GetMethod("LstSL_Click", Vlag).Invoke(frm, {lijst, EventArgs.Empty})
                    End Sub, DialogResult.Yes)
        ' One of the three bookings is gone.
        Assert.Equal(2, Perioden("0001").Length)
        Assert.DoesNotContain("Weet u zeker", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub GeblokkeerdeEersteWerkgeverNietGemeld()
        Opzet()
        File.WriteAllLines(Pad & "dexwg.kop", {"""001 Bakker""", """002 Visser"""})
        ' The first employer is blocked for the user and the second is the last one opened.
        ' Showing FrmEmpKies must then not report a lack of access.
        instellingen.multiUser = "199959" : gebruiker.administratieBlocked1 = "001" : instellingen.werkGeverLaatstGeopend = "002"
        MetAntwoord(Sub() Call New FrmEmpKies().Show())
        Assert.DoesNotContain("geen toegang", String.Join("|", Beantwoord))
    End Sub
End Class
