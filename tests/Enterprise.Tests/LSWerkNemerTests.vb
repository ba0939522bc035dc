' Tests the employee module through its own forms under the nl-NL culture, checking results in the
' record files on disk. Opzet builds an employer with copied fixed tables, and Werknemer writes
' existing employees through the global Emp array and SchrijfEmpStam. Open drives the start form
' and then OpenWerkNemer to return the employee form. Klik selects the tabs around a control
' before clicking it, and Regel reads one line back from an employee record. Dialogs raised on the
' way are handled through MetAntwoord, which is given a DialogResult and optional callbacks such
' as Venster and Bestand that fill specific windows.
Imports System.Globalization
Imports System.Reflection
Imports LS_WerkNemer

''' <summary>
''' LSWerkNemer (014) via zijn eigen vensters, in de Nederlandse cultuur waarvoor het gemaakt is. De werknemerslijst
''' van frm_KiesWerknemer loopt vast op de licentiegrens (geen sleutel): een bestaande werknemer wordt geopend achter
''' die lijst, zoals cmd_Openen dat na de keuze doet (OpenWerkNemer).
''' </summary>
Public Class LSWerkNemerTests
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' WerknemerGeneral is reached by name through the form's assembly; its shared flags and
    ''' methods are read and called by reflection below.
    ''' </summary>
    Private Shared ReadOnly Algemeen As Type = GetType(frm_WerkNemer).Assembly.GetType("LS_WerkNemer.WerknemerGeneral")

    Private Shared Function Globaal(naam As String) As FieldInfo
        ' GetField without flags finds public members only; callers pass Nothing as the target, so
        ' these are shared fields.
        Return Algemeen.GetField(naam)
    End Function

    ''' <summary>Kiest de tabbladen waar de knop op staat en klikt erop.</summary>
    Private Shared Sub Klik(frm As Form, naam As String)
        Dim knop = Veld(Of ButtonBase)(frm, naam)
        Dim c As Control = knop.Parent
        ' Each enclosing TabPage is selected in its own TabControl, outer ones included.
        ' PerformClick does nothing for a control that cannot be selected, as on a hidden tab.
        While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        End While
        ' Only Button and RadioButton are handled here; any other ButtonBase makes the cast fail.
        If TypeOf knop Is Button Then CType(knop, Button).PerformClick() Else CType(knop, RadioButton).PerformClick()
    End Sub

    Private Shared Function Regel(emp As String, n As Integer) As String
        ' n is 1-based: Regel(emp, 3) is the third line of 001EM<emp>.dat with its surrounding
        ' quotes removed.
        Return File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001EM" & emp & ".dat")(n - 1).Trim(""""c)
    End Function

    ''' <summary>Werkgever 001 (WG-blokken: pensioen met jaarloon, WW, WAO, Zvw, ZW), vaste tabellen, lege index.</summary>
    Private Shared Function Opzet() As String
        Dim map = NieuwePad()
        ' The fixed tables come from the test output folder; File.Copy throws if one is missing
        ' there.
        For Each f In {"maslk.fix", "masreser.fix", "MASRTB.FIX", "natioos.fix", "cao.fix", "landen.fix", "algperc.fix", "LICGEG.KOP", "mail.fix"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), map & f)
        Next
        File.WriteAllLines(map & "dexwg.kop", {"001 Testbedrijf BV"})
        Directory.CreateDirectory(map & "001")
        Dim wg(950) As String
        For i = 1 To 950
            wg(i) = If(i Mod 30 = 21 AndAlso i > 50, "N", "")
        Next
        ' wg(25) is the employer's CAO, which CaoVanWerkgever expects cmd_CAO to copy to the
        ' employee.
        wg(1) = "Testbedrijf BV" : wg(12) = "8123.45.678.L.01" : wg(18) = "40" : wg(21) = "0" : wg(25) = "1461 - DETAILHANDEL"
        wg(36) = map : wg(40) = New String("0"c, 34) & "1" : wg(43) = "0000000" : wg(44) = "0"
        For Each b In {({"1", "Pensioenfonds", "PENS*"}), ({"11", "WW", "WNSWA*"}), ({"12", "WAO", "WNSWAOBASIS*"}), ({"13", "Zvw", "WNSZVW*"}), ({"15", "ZW", "WNSZW*"})}
            wg(20 + 30 * CInt(b(0))) = b(1) : wg(21 + 30 * CInt(b(0))) = "J" : wg(22 + 30 * CInt(b(0))) = b(2)
        Next
        wg(67) = "12"
        File.WriteAllLines(map & "001/001wg.dat", wg.Skip(1).Select(Function(r) """" & r & """"))
        ' One looncode table row per index 0 to 99, written as index;name;01;flags;…. Rows 0 and
        ' 80 carry the names the tests select as 100 Salaris and 180 Onkosten, and row 80 also has
        ' a default amount of 25.00.
        File.WriteAllLines(map & "001/001lk.dat", Enumerable.Range(0, 100).Select(Function(i) i & ";" & If(i = 0, "Salaris", If(i = 80, "Onkosten", "")) & ";01;" &
                                                                                    If(i = 0, "1111111111JNNNNNNNNNNNNNNRRNN10", "0000000000NNNNNNNNNNNNNNNRRNNR0") & ";1;50;1.0000;" & If(i = 80, "25.00", "")))
        File.Copy(map & "masreser.fix", map & "001/001reser.dat")
        ' An empty index, so Frm_NweNr proposes 0001 in the new-employee test.
        File.WriteAllText(map & "001/001emdex.dat", "")
        WgNr = "001"
        LeesAlgpercFix()
        gebruiker.loginNaam = "jan"
        instellingen.KnoppenHoofdmenu = "/KNO4194304/"
        ' These shared flags keep their value from a previous test, so they are cleared before any
        ' form reads them.
        For Each n In {"NweEmp", "OpslNweEmp", "ArbeidsVerhouding2"}
            Globaal(n).SetValue(Nothing, False)
        Next
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>Een bestaande werknemer met wat de controles bij opslaan vragen.</summary>
    Private Shared Sub Werknemer(nummer As String, naam As String)
        ' Emp and EmpNr are program globals, and SchrijfEmpStam writes whatever they hold, so
        ' every field is cleared first.
        EmpNr = nummer
        For i = 1 To 211
            Emp(i) = ""
        Next
        ' Enough data for the save checks: name, initials, BSN, birth date, start date 01/01/2026,
        ' e-mail address and 40.00 hours per week in Emp(93).
        Emp(1) = naam : Emp(2) = "J." : Emp(9) = "1234.56.782" : Emp(10) = "01/01/1980" : Emp(14) = "01/01/2026" : Emp(26) = "jan@example.nl" : Emp(40) = "1"
        Emp(58) = "00001" & New String("0"c, 25) : Emp(60) = "1" : Emp(61) = "01/01" : Emp(70) = "15" : Emp(93) = "40.00" : Emp(108) = "20000.00"
        Emp(94) = New String("1"c, 30) : Emp(95) = Emp(94)
        For j = 111 To 119
            Emp(j) = "NNN  0000000000000000000"
        Next
        ' New information objects, so nothing from an employee written earlier goes along with
        ' this one.
        sociaalInformatie = New objSociaalInformatie
        olpInformatie = New objOlpInformatie
        SchrijfEmpStam()
        ' Each employee gets a note file, copied from the fixed table, plus a line in the index so
        ' the start form lists it.
        File.Copy(Pad.TrimEnd("\"c) & "/MASRTB.FIX", Pad.TrimEnd("\"c) & "/001/001TE" & nummer & ".dat")
        File.AppendAllLines(Pad.TrimEnd("\"c) & "/001/001emdex.dat", {nummer & " " & naam})
    End Sub

    ''' <summary>Het startscherm zoals bij de start; daarna wat cmd_Openen na de keuze van emp doet.</summary>
    Private Shared Function Open(emp As String) As frm_WerkNemer
        ' Set before the forms are created. Under nl-NL the number boxes show a decimal comma, as
        ' in the "36,50" of the roster test, while the record stores "36.50".
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("nl-NL")
        Dim kies As New frm_KiesWerknemer
        kies.Show()
        ' Starter is private, so it is invoked by reflection after Show.
        GetType(frm_KiesWerknemer).GetMethod("Starter", Vlag).Invoke(kies, Nothing)
        ' With an empty number only the start form is left open, and Nothing is returned.
        If emp = "" Then Return Nothing
        EmpNr = emp
        ' The new-employee flag is cleared before OpenWerkNemer reads EmpNr.
        Globaal("NweEmp").SetValue(Nothing, False)
        GetType(frm_KiesWerknemer).GetMethod("OpenWerkNemer", Vlag).Invoke(kies, Nothing)
        ' The form just opened is the last open frm_WerkNemer.
        Return Application.OpenForms.OfType(Of frm_WerkNemer).Last
    End Function

    ''' <summary>Beantwoordt een bestandsvenster: met naam (een volledig pad) als bestandsnaam, anders met wat er staat.</summary>
    Private Shared Function Bestand(Optional naam As String = "") As Func(Of Form, Boolean)
        Return Function(f)
                   ' Only the dialog's direct controls are searched; a form without an Open or
                   ' Save button returns False and is left to other handlers.
                   Dim knop = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                   If knop Is Nothing Then Return False
                   ' The editable combo box takes the file name; without a name the dialog is
                   ' confirmed as it stands.
                   If naam <> "" Then f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = naam
                   knop.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Een uitvoerbaar script als programma naam in Pad: het schrijft zijn argumenten in naam.gestart.</summary>
    Private Shared Sub Programma(naam As String)
        Dim bestand = Pad.TrimEnd("\"c) & "/" & naam
        ' A /bin/sh script that writes its arguments to name.gestart, so a test can see that it
        ' was started and with which arguments.
        File.WriteAllText(bestand, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & bestand & ".gestart""" & vbLf)
        ' chmod makes the script executable, and the call waits until chmod has finished.
        Diagnostics.Process.Start("chmod", "+x " & bestand).WaitForExit()
    End Sub

    <Fact>
    Public Sub NieuweWerknemerAanmakenEnOpslaan()
        Opzet()
        MetAntwoord(Sub()
                        ' Only the start form is opened here; the new number comes from Frm_NweNr.
                        Open("")
                        Dim nieuw As New Frm_NweNr
                        nieuw.Show()
                        ' With an empty index the first proposed number is 0001.
                        Assert.Equal("0001", Veld(Of TextBox)(nieuw, "txt_Nummer").Text)
                        Veld(Of Button)(nieuw, "cmd_Ok").PerformClick()
                        GetType(frm_KiesWerknemer).GetMethod("OpenWerkNemer", Vlag).Invoke(Application.OpenForms("frm_KiesWerknemer"), Nothing)
                        Dim frm = Application.OpenForms.OfType(Of frm_WerkNemer).Last
                        Veld(Of TextBox)(frm, "txt_AchterNaam").Text = "Jansen"
                        Veld(Of TextBox)(frm, "txt_VoorLetters").Text = "J."
                        ' Setting Text does not raise Leave, so the surname field's Leave handler
                        ' is invoked by reflection.
                        GetType(frm_WerkNemer).GetMethod("txt_AchterNaam_Leave", Vlag).Invoke(frm, {frm, EventArgs.Empty})
                        Veld(Of LogiSalDateBox)(frm, "lgs_GeboorteDatum").AddValue("15/06/1975")
                        Veld(Of LogiSalDateBox)(frm, "lgs_DatumInDienst").AddValue("01/02/2026")
                        Veld(Of ListBox)(frm, "lst_LoonHeffingTijdvak1").SelectedIndex = 1
                        Veld(Of LogiSalDateBox)(frm, "lgs_LoonHeffingTijdvak1").AddValue("01/02")
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.No)
        Assert.StartsWith("Jansen", Regel("0001", 1))
        Assert.Equal("01/02/2026", Regel("0001", 14))
        Assert.EndsWith("000", Regel("0001", 27))
        ' The index line combines number, surname and initials, and is written with quotes.
        Assert.Equal("""0001 Jansen, J.""", File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001emdex.dat")(0))
        Assert.True(File.Exists(Pad.TrimEnd("\"c) & "/001/001TE0001.dat"))
    End Sub

    <Fact>
    Public Sub NieuwNummerBestaatAl()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Open("")
                        Dim nieuw As New Frm_NweNr
                        nieuw.Show()
                        ' With 0001 in the index the proposal is 0002. Typing 1 is read as 0001,
                        ' which already exists, so the dialog must not close with OK.
                        Assert.Equal("0002", Veld(Of TextBox)(nieuw, "txt_Nummer").Text)
                        Veld(Of TextBox)(nieuw, "txt_Nummer").Text = "1"
                        Veld(Of Button)(nieuw, "cmd_Ok").PerformClick()
                        Assert.NotEqual(DialogResult.OK, nieuw.DialogResult)
                    End Sub)
        Assert.Contains("Werknemer 0001 bestaat al.", String.Join("|", Beantwoord))
        ' No second index line may be added.
        Assert.Single(File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001emdex.dat"))
    End Sub

    <Fact>
    Public Sub ZonderDatumInDienstNietOpgeslagen()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of TextBox)(frm, "txt_Straat").Text = "Kerkstraat"
                        Veld(Of LogiSalDateBox)(frm, "lgs_DatumInDienst").Reset()
                        Klik(frm, "cmd_Terug")
                        Assert.True(frm.Visible)
                    End Sub, DialogResult.Yes)
        Assert.Contains("Veld 'Datum in dienst' is verplicht.", String.Join("|", Beantwoord))
        Assert.Equal("", Regel("0001", 3))
    End Sub

    <Fact>
    Public Sub BladerenSlaatEerstOp()
        Opzet()
        Werknemer("0001", "Jansen")
        Werknemer("0002", "Pietersen")
        MetAntwoord(Sub()
                        Dim frm = Open("0002")
                        Veld(Of TextBox)(frm, "txt_Straat").Text = "Kerkstraat"
                        Klik(frm, "Cmd_Volgende")
                        Assert.Equal("Nr. 0001", Veld(Of Label)(frm, "lbl_WerkNemerNummer").Text)
                        Assert.StartsWith("Jansen", Veld(Of TextBox)(frm, "txt_AchterNaam").Text)
                    End Sub, DialogResult.Yes)
        Assert.Equal("Kerkstraat", Regel("0002", 3))
        Assert.Contains("U heeft gewijzigd.", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub LooncodesToevoegenWijzigenVerwijderen()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Dim lijst = Veld(Of ListBox)(frm, "lst_LoonCodes")
                        Dim bedrag = Veld(Of LogiSalNumberBox)(frm, "lgs_LoonCodeBedrag")
                        Dim grid = Veld(Of DataGridView)(frm, "dgv_LoonCodes")
                        ' 180 is added before 100, yet the grid lists 100 first, so row 0 below is
                        ' the 100 line and row 1 is 180.
                        For Each code In {"180 Onkosten", "100 Salaris"}
                            Klik(frm, "cmd_LoonCodeToevoegen")
                            lijst.SelectedItem = code
                            bedrag.Text = If(code.StartsWith("100"), "2500", "50")
                            Klik(frm, "cmd_LoonCodeUitvoeren")
                        Next
                        Assert.Equal(2, grid.Rows.Count)
                        grid.CurrentCell = grid.Rows(0).Cells(1)
                        Klik(frm, "cmd_LoonCodeWijzigen")
                        bedrag.Text = "3000"
                        Klik(frm, "cmd_LoonCodeUitvoeren")
                        grid.CurrentCell = grid.Rows(1).Cells(1)
                        ' Deleting 180 leaves only 100 with 3000.00. The file holds code and
                        ' amount on alternate lines, followed here by an empty line.
                        Klik(frm, "cmd_LoonCodeVerwijderen")
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.Yes)
        Assert.Equal({"""100""", """3000.00""", """"""}, File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001LK0001.dat").Take(3))
    End Sub

    <Fact>
    Public Sub LooncodesUitOngesorteerdBestandWijzigenEnVerwijderen()
        Opzet()
        Werknemer("0001", "Jansen")
        ' Written out of order as 180, 100, 110; the grid sorts them into 100, 110, 180.
        File.WriteAllLines(Pad.TrimEnd("\"c) & "/001/001LK0001.dat", {"180", "50.00", "100", "3000.00", "110", "10.00"})
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Dim grid = Veld(Of DataGridView)(frm, "dgv_LoonCodes")
                        Veld(Of TabControl)(frm, "tbc_WerkNemer").SelectedTab = Veld(Of TabPage)(frm, "tpg_LoonED")
                        ' Row 1 is 110, which is deleted; row 0 is 100, which is then changed to
                        ' 3100.
                        grid.CurrentCell = grid.Rows(1).Cells(1)
                        Klik(frm, "cmd_LoonCodeVerwijderen")
                        grid.CurrentCell = grid.Rows(0).Cells(1)
                        Klik(frm, "cmd_LoonCodeWijzigen")
                        Veld(Of LogiSalNumberBox)(frm, "lgs_LoonCodeBedrag").Text = "3100"
                        Klik(frm, "cmd_LoonCodeUitvoeren")
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.Yes)
        ' Saved sorted: 100 with 3100.00, then 180 with 50.00.
        Assert.Equal({"""100""", """3100.00""", """180""", """50.00""", """"""}, File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001LK0001.dat").Take(5))
    End Sub

    <Fact>
    Public Sub VastLoonEnUurloon()
        Opzet()
        Werknemer("0001", "Jansen")
        File.WriteAllLines(Pad.TrimEnd("\"c) & "/001/001LK0001.dat", {"100", "2000.00"})
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Assert.Equal("11.49", Veld(Of Label)(frm, "lbl_Uurloon").Text)
                        Klik(frm, "cmd_VastLoon")
                        ' The fixed yearly wage 24000.00 is 12 × 2000.00 from code 100.
                        Assert.Equal("24000.00", Veld(Of LogiSalNumberBox)(frm, "lgs_VastJaarLoon").GetalAsFormatted)
                        Veld(Of LogiSalNumberBox)(frm, "lgs_SchaalSalarisVoltijd").AddValue("3000")
                        Veld(Of LogiSalNumberBox)(frm, "lgs_UrenWeek").AddValue("20")
                        Klik(frm, "cmd_VastLoon")
                        ' With a full-time scale of 3000 and 20 hours, the expected 18000.00
                        ' equals 3000 × 12 × 20/40.
                        Assert.Equal("18000.00", Veld(Of LogiSalNumberBox)(frm, "lgs_VastJaarLoon").GetalAsFormatted)
                    End Sub)
    End Sub

    ''' <summary>Vult een modaal venster van type T, als het bovenop ligt, in met invullen (één keer, buiten de timer om) en sluit het.</summary>
    Private Shared Function Venster(Of T As Form)(invullen As Action(Of T), Optional anders As Func(Of Form, Boolean) = Nothing) As Func(Of Form, Boolean)
        Return Function(f)
                   ' Forms of another type go to anders, or return False when anders is not given.
                   If TypeOf f IsNot T Then Return anders IsNot Nothing AndAlso anders(f)
                   ' Tag marks a form already handled, so repeated calls schedule invullen only
                   ' once, and only while the form is the last open modal form. BeginInvoke runs
                   ' invullen later on the form's thread, after this call has returned True.
                   If f.Tag Is Nothing AndAlso Application.OpenForms.Cast(Of Form).Last(Function(o) o.Modal) Is f Then
                       f.Tag = "bezig"
                       f.BeginInvoke(Sub()
                                         invullen(CType(f, T))
                                         f.Close()
                                     End Sub)
                   End If
                   ' True is returned for every form of type T, also while invullen is still
                   ' pending.
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub RoosterZetDagenEnUren()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Klik(frm, "cmd_Rooster")
                        ' Monday to Thursday at 8 hours plus Friday at 4,5 give 36,50 hours, shown
                        ' with a decimal comma under nl-NL.
                        Assert.Equal("36,50", Veld(Of LogiSalNumberBox)(frm, "lgs_UrenWeek").Text)
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.Yes, Venster(Of frm_Rooster)(Sub(rooster)
                                                                          For d = 0 To 4
                                                                              Veld(Of DataGridView)(rooster, "dgv_Rooster").Rows(d).Cells(1).Value = If(d = 4, "4,5", "8")
                                                                          Next
                                                                          Veld(Of Button)(rooster, "cmd_Ok").PerformClick()
                                                                      End Sub))
        Assert.Equal("0800080008000800045000000000", Regel("0001", 86))
        Assert.Equal("5", Regel("0001", 92))
        Assert.Equal("36.50", Regel("0001", 93))
    End Sub

    <Fact>
    Public Sub CumulatievenVoorEersteBoeking()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Klik(frm, "cmd_Cumulatieven")
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.Yes, Venster(Of frm_Cumulatieven)(Sub(cum)
                                                                               Veld(Of DataGridView)(cum, "dgv_Cumulatieven").Rows(1).Cells(1).Value = "120"
                                                                               Veld(Of Button)(cum, "cmd_Ok").PerformClick()
                                                                           End Sub))
        Assert.Equal("120.00", Regel("0001", 104))
        Assert.Equal("", Regel("0001", 102))
    End Sub

    Private Shared Function Voorbeeld(afdruk As Form) As String
        ' The text of the print form's C1 preview pane, which the tests search for printed
        ' content.
        Return CType(Veld(Of Control)(afdruk, "cpp_PrintPreview"), C1.Win.C1Preview.C1PrintPreviewControl).PreviewPane.Text
    End Function

    <Fact>
    Public Sub StamkaartPerMail()
        Opzet()
        Werknemer("0001", "Jansen")
        ' The mail program is replaced by a script in Pad, whose .gestart file shows that it ran
        ' with the login name as its argument.
        Programma("LogiMail.exe")
        Dim tekst = ""
        MetAntwoord(Sub() Klik(Open("0001"), "cmd_StamKaart"), DialogResult.Yes, Venster(Of frm_PrintWerknemer)(Sub(afdruk)
                                                                                                                      tekst = Voorbeeld(afdruk)
                                                                                                                      Veld(Of Button)(afdruk, "cmd_Email").PerformClick()
                                                                                                                  End Sub))
        ' The script runs in its own process, so the test waits before reading the files it
        ' writes.
        Threading.Thread.Sleep(1000)
        Assert.Contains("Jansen", tekst)
        Assert.True(File.Exists(Pad.TrimEnd("\"c) & "/001/LMail001stamWerknemer0001.pdf"))
        Assert.Equal("jan", File.ReadAllText(Pad.TrimEnd("\"c) & "/LogiMail.exe.gestart").Trim)
    End Sub

    <Fact>
    Public Sub MeldingSocialeVerzekeringOpBlancoPapier()
        Opzet()
        Werknemer("0001", "Jansen")
        Dim tekst = ""
        MetAntwoord(Sub() Klik(Open("0001"), "cmd_MsvPrint"), DialogResult.Yes, Venster(Of frm_PrintWerknemer)(Sub(afdruk) tekst = Voorbeeld(afdruk),
                    Function(f)
                        ' This callback handles the other dialog, the one with a text box, and
                        ' confirms it with OK while leaving its input as it is.
                        If Not f.Controls.OfType(Of TextBox).Any Then Return False
                        f.DialogResult = DialogResult.OK
                        f.Close()
                        Return True
                    End Function))
        Assert.Contains("Reden van melding", tekst)
        Assert.Contains("1234.56.782", tekst)
    End Sub

    <Fact>
    Public Sub MeldingSocialeVerzekeringOpGakformulierMetUrenPerWeek()
        Opzet()
        Werknemer("0001", "Jansen")
        Dim tekst = ""
        MetAntwoord(Sub() Klik(Open("0001"), "cmd_MsvPrint"), DialogResult.Yes, Venster(Of frm_PrintWerknemer)(Sub(afdruk) tekst = Voorbeeld(afdruk),
                    Function(f)
                        If Not f.Controls.OfType(Of TextBox).Any Then Return False
                        ' Entering 2 selects the form variant that is expected to print the 40.00
                        ' hours per week from Emp(93).
                        f.Controls.OfType(Of TextBox).First.Text = "2"
                        f.DialogResult = DialogResult.OK
                        f.Close()
                        Return True
                    End Function))
        Assert.Contains("1234.56.782", tekst)
        Assert.Contains("40.00", tekst)
    End Sub

    <Fact>
    Public Sub EerstedagsmeldingXml()
        Opzet()
        Werknemer("0001", "Berg")
        ' Initials padded to ten characters, followed by the prefix. The XML is expected to carry
        ' the prefix uppercased and without the space.
        Emp(2) = "J.W.      van den"
        SchrijfEmpStam()
        Dim xml = Pad.TrimEnd("\"c) & "/edm.xml"
        MetAntwoord(Sub() Klik(Open("0001"), "cmd_Edm"), DialogResult.Yes, Bestand(xml))
        Dim tekst = File.ReadAllText(xml)
        ' The BSN stored with dots in Emp(9) must appear without them.
        Assert.Contains("<SofiNr>123456782</SofiNr>", tekst)
        Assert.Contains("<Voorv>VANDEN</Voorv>", tekst)
        Assert.Contains("<DatAanvWz>2026-01-01</DatAanvWz>", tekst)
    End Sub

    <Fact>
    Public Sub WebImportXml()
        Opzet()
        Dim map = Pad.TrimEnd("\"c) & "/"
        File.WriteAllLines(map & "import.xml", {"<?xml version=""1.0""?>", "<LogiSalImportEmp>", "", "", "", "", "", "", "",
                           "<SignNm>Bakker</SignNm>", "<Voorl>K.</Voorl>", "<Bsn>123456782</Bsn>", "<GebDat>1985-04-23</GebDat>",
                           "<Did>2026-02-01</Did>", "<LhKort>Ja</LhKort>", "<BruNet>Bruto</BruNet>", "<Salaris>2500,00</Salaris>",
                           "<Bank>NL91ABNA0417164300</Bank>", "<Reisk>50,00</Reisk>", "</LogiSalImportEmp>"})
        MetAntwoord(Sub()
                        Open("")
                        Dim nieuw As New Frm_NweNr
                        nieuw.Show()
                        Veld(Of Button)(nieuw, "cmd_Ok").PerformClick()
                        GetType(frm_KiesWerknemer).GetMethod("OpenWerkNemer", Vlag).Invoke(Application.OpenForms("frm_KiesWerknemer"), Nothing)
                        Dim frm = Application.OpenForms.OfType(Of frm_WerkNemer).Last
                        Klik(frm, "cmd_WebImport")
                    End Sub, DialogResult.OK, Bestand(map & "import.xml"))
        Assert.StartsWith("Bakker", Regel("0001", 1))
        ' The ISO birth date comes back as day/month/year.
        Assert.Equal("23/04/1985", Regel("0001", 10))
        Assert.StartsWith("NL91ABNA0417164300", Regel("0001", 16))
        Assert.Equal({"""100""", """2500.00""", """182""", """50.00"""}, File.ReadAllLines(map & "001/001LK0001.dat").Take(4))
    End Sub

    <Fact>
    Public Sub VPmeldExports()
        Opzet()
        Werknemer("0001", "Jansen")
        Dim map = Pad.TrimEnd("\"c) & "/"
        Dim wg = File.ReadAllLines(map & "001/001wg.dat")
        wg(43) = """1""" : wg(44) = """" & map & "vp"""
        File.WriteAllLines(map & "001/001wg.dat", wg)
        Directory.CreateDirectory(map & "vp")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Klik(frm, "cmd_VpmExport")
                        Klik(frm, "cmd_VpmMsvExport")
                    End Sub, DialogResult.No)
        Assert.StartsWith("001;0001;Jansen;J.;", File.ReadAllText(map & "vp/VP0010001.txt"))
        Assert.EndsWith(";1;N", File.ReadAllText(map & "vp/MSV0010001.txt").Trim)
    End Sub

    <Fact>
    Public Sub KopieVoorTweedeContract()
        Opzet()
        Werknemer("0001", "Jansen")
        File.WriteAllLines(Pad.TrimEnd("\"c) & "/001/001LK0001.dat", {"100", "2000.00"})
        MetAntwoord(Sub()
                        ' The copy starts from employee 0001 through cmd_TweedeContract, then
                        ' takes a new number through Frm_NweNr.
                        Klik(Open("0001"), "cmd_TweedeContract")
                        Dim nieuw As New Frm_NweNr
                        nieuw.Show()
                        Veld(Of Button)(nieuw, "cmd_Ok").PerformClick()
                        GetType(frm_KiesWerknemer).GetMethod("OpenWerkNemer", Vlag).Invoke(Application.OpenForms.OfType(Of frm_KiesWerknemer).Last, Nothing)
                        Dim frm = Application.OpenForms.OfType(Of frm_WerkNemer).Last
                        Assert.Equal("Nr. 0002", Veld(Of Label)(frm, "lbl_WerkNemerNummer").Text)
                        Assert.StartsWith("Jansen", Veld(Of TextBox)(frm, "txt_AchterNaam").Text)
                        ' The copy keeps the surname but has an empty start date.
                        Assert.True(Veld(Of LogiSalDateBox)(frm, "lgs_DatumInDienst").IsEmpty)
                    End Sub, DialogResult.Yes)
        Assert.Equal({"""0001 Jansen""", """0002 Jansen, J."""}, File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001emdex.dat"))
        Assert.Equal("""2000.00""", File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001LK0002.dat")(1))
    End Sub

    <Fact>
    Public Sub EssAanmakenBijwerkenVerwijderen()
        Opzet()
        Werknemer("0001", "Jansen")
        ' A random customer number keeps this run's portal file apart from others in the shared
        ' LessClass folder.
        LogiKlantnr = "T" & Guid.NewGuid.ToString("N").Substring(0, 6)
        LicGeg(9) = "licentie@example.nl"
        Dim portal = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LessClass", LogiKlantnr & ".001_123456782.txt")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        LicGeg(9) = "licentie@example.nl"
                        Klik(frm, "Opt_EssActief")
                        Assert.True(Veld(Of RadioButton)(frm, "Opt_EssActief").Checked)
                        Veld(Of TextBox)(frm, "txt_Email").Text = "nieuw@example.nl"
                        Klik(frm, "btn_UpdateLess")
                    End Sub, DialogResult.Yes)
        Assert.Contains("EmailAddress=nieuw@example.nl", File.ReadAllLines(portal))
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        LicGeg(9) = "licentie@example.nl"
                        Klik(frm, "btn_LessDelete")
                        Assert.True(Veld(Of RadioButton)(frm, "Opt_EssUitgezonderd").Checked)
                    End Sub, DialogResult.Yes, Function(f)
                                                   Dim invoer = f.Controls.OfType(Of TextBox).FirstOrDefault
                                                   If invoer Is Nothing Then Return False
                                                   ' The delete confirmation asks for the employee
                                                   ' number; 0001 is typed and OK is set without
                                                   ' closing the form here.
                                                   invoer.Text = "0001"
                                                   f.DialogResult = DialogResult.OK
                                                   Return True
                                               End Function)
        ' After deletion neither the portal file nor a .verwijderd copy may remain.
        Assert.False(File.Exists(portal) OrElse File.Exists(portal & ".verwijderd"))
    End Sub

    <Fact>
    Public Sub WachtwoordPerMail()
        Opzet()
        Werknemer("0001", "Jansen")
        Programma("LogiMail.exe")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of TextBox)(frm, "txtWwPdfSpec").Text = "Geheim12"
                        Klik(frm, "BtnMail")
                    End Sub)
        Threading.Thread.Sleep(1000)
        ' The mail file is named after the login and starts with the address, the subject and a
        ' body ending in the password.
        Assert.Equal({"jan@example.nl", "Wachtwoord Salarisspecificatie ", "Wij sturen u het wachtwoord voor SelnoDor Salarisspecificatie:  Geheim12"},
                     File.ReadAllLines(Pad.TrimEnd("\"c) & "/emeeljan.txt").Take(3))
        Assert.Equal("jan", File.ReadAllText(Pad.TrimEnd("\"c) & "/LogiMail.exe.gestart").Trim)
    End Sub

    <Fact>
    Public Sub LoonbelastingverklaringAlsPdf()
        Opzet()
        Werknemer("0001", "Jansen")
        Dim pdf = Pad.TrimEnd("\"c) & "/lb.pdf"
        MetAntwoord(Sub() Klik(Open("0001"), "btnLBverklaring"), DialogResult.Yes,
                    Venster(Of frm_LBverklaring)(Sub(lb) Veld(Of Button)(lb, "cmd_PDF").PerformClick(), Bestand(pdf)))
        Assert.True(New FileInfo(pdf).Length > 1000)
    End Sub

    <Fact>
    Public Sub DocumentVanWerknemerEnWerkgever()
        Opzet()
        Werknemer("0001", "Jansen")
        Programma("wn.sh")
        Programma("wg.sh")
        Emp(51) = Pad.TrimEnd("\"c) & "/wn.sh"
        SchrijfEmpStam()
        Dim wg = File.ReadAllLines(Pad.TrimEnd("\"c) & "/001/001wg.dat")
        wg(37) = """" & Pad.TrimEnd("\"c) & "/wg.sh"""
        File.WriteAllLines(Pad.TrimEnd("\"c) & "/001/001wg.dat", wg)
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Klik(frm, "cmd_Bestand")
                        Klik(frm, "Cmd0BestjeWg")
                    End Sub, DialogResult.OK, Bestand())
        Threading.Thread.Sleep(1000)
        Assert.True(File.Exists(Pad.TrimEnd("\"c) & "/wn.sh.gestart"))
        Assert.True(File.Exists(Pad.TrimEnd("\"c) & "/wg.sh.gestart"))
    End Sub

    <Fact>
    Public Sub CaoVanWerkgever()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of ComboBox)(frm, "cbo_Cao").Text = "9999 - GEEN"
                        Klik(frm, "cmd_CAO")
                        ' cmd_CAO replaces the chosen CAO with the employer's from wg(25), and the
                        ' global Emp(45) follows.
                        Assert.Equal("1461 - DETAILHANDEL", Veld(Of ComboBox)(frm, "cbo_Cao").Text)
                    End Sub)
        Assert.Equal("1461 - DETAILHANDEL", Emp(45))
    End Sub

    <Theory>
    <InlineData("1234.56.782", True)>
    <InlineData("123456782", True)>
    <InlineData("123456783", False)>
    <InlineData("000000000", False)>
    <InlineData("", False)>
    Public Sub BsnElfproef(bsn As String, goed As Boolean)
        ' CheckBSNNummer is shared and public. The expected outcomes match the eleven test: for
        ' 123456782, 9·1 + 8·2 + 7·3 + 6·4 + 5·5 + 4·6 + 3·7 + 2·8 − 2 = 154 = 14·11, while ending
        ' in 3 gives 153. The all-zero number is expected to fail and the dotted form to pass.
        Assert.Equal(goed, CBool(Algemeen.GetMethod("CheckBSNNummer").Invoke(Nothing, {bsn, False})))
    End Sub

    <Fact>
    Public Sub VastLoonZorgEnWelzijnMetVakantietoeslag()
        Opzet()
        LeesWgStam()
        LeesLoonKode(WgNr)
        Emp(90) = "1"
        ' The looncode table for this call is set directly: one line, code 100 with 500.00.
        WlkLaatste = 1 : Wlk(1, 1) = "100" : Wlk(2, 1) = "500.00"
        Dim loon = Algemeen.GetMethod("BerekenVastOvereengekomenLoon")
        ' The first call gives 26000.00. True as the third argument adds 8 %, so 26000 × 1.08 =
        ' 28080.00. 24 instead of 40 as the first argument gives 24/40 × 26000 = 15600.00.
        Assert.Equal("26000.00", loon.Invoke(Nothing, {40.0, 0.0, False, 2}))
        Assert.Equal("28080.00", loon.Invoke(Nothing, {40.0, 0.0, True, 2}))
        Assert.Equal("15600.00", loon.Invoke(Nothing, {24.0, 500.0, False, 2}))
    End Sub

    <Fact>
    Public Sub ArtiestZonderGageKrijgtStandaardGage()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        ' AP(25) holds the default fee. Checking the box on an employee without a
                        ' fee fills it in, and checking it again after unchecking must still give
                        ' 150.00.
                        AP(25) = "150.00"
                        Veld(Of CheckBox)(frm, "chk_ArtiestBinnenland").Checked = True
                        Assert.Equal("150.00", Veld(Of LogiSalNumberBox)(frm, "lgs_ArtiestGage").GetalAsFormatted)
                        Veld(Of CheckBox)(frm, "chk_ArtiestBinnenland").Checked = False
                        Veld(Of CheckBox)(frm, "chk_ArtiestBinnenland").Checked = True
                        Assert.Equal("150.00", Veld(Of LogiSalNumberBox)(frm, "lgs_ArtiestGage").GetalAsFormatted)
                    End Sub)
    End Sub
    <Fact>
    Public Sub SluitenMetFoutSlaatNietsOp()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of TextBox)(frm, "txt_Straat").Text = "Kerkstraat"
                        Veld(Of LogiSalDateBox)(frm, "lgs_DatumInDienst").Reset()
                        ' Closing with a missing start date keeps the form open and writes
                        ' nothing, just as cmd_Terug does.
                        frm.Close()
                        Assert.True(frm.Visible)
                    End Sub, DialogResult.Yes)
        Assert.Equal("", Regel("0001", 3))
    End Sub

    <Fact>
    Public Sub GeweigerdeHistorischeDatumNietOpgeslagen()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of LogiSalDateBox)(frm, "lgs_HistorischInDienst").AddValue("01/01/2030")
                        GetType(frm_WerkNemer).GetMethod("lgs_HistorischInDienst_Leave", Vlag).Invoke(frm, {frm, EventArgs.Empty})
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.Yes)
        Assert.Contains("Jaartal klopt niet.", String.Join("|", Beantwoord))
        Assert.Equal("00/00/0000", Regel("0001", 44))
    End Sub

    <Fact>
    Public Sub CaoVanEenTekenWordtOpgeslagen()
        Opzet()
        Werknemer("0001", "Jansen")
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of TextBox)(frm, "txt_Straat").Text = "Kerkstraat"
                        Veld(Of ComboBox)(frm, "cbo_Cao").Text = "9"
                        Klik(frm, "cmd_Terug")
                    End Sub, DialogResult.Yes)
        Assert.Equal("Kerkstraat", Regel("0001", 3))
        Assert.Equal("9", Regel("0001", 45))
    End Sub

    <Fact>
    Public Sub UurloonZonderUrenPerWeek()
        Opzet()
        Werknemer("0001", "Jansen")
        ' Without hours per week the hourly wage label stays empty.
        Emp(93) = ""
        SchrijfEmpStam()
        File.WriteAllLines(Pad.TrimEnd("\"c) & "/001/001LK0001.dat", {"100", "2000.00"})
        MetAntwoord(Sub() Assert.Equal("", Veld(Of Label)(Open("0001"), "lbl_Uurloon").Text))
    End Sub

    <Fact>
    Public Sub StamkaartElkeRijOpEigenRegel()
        Opzet()
        Werknemer("0001", "Jansen")
        Dim tekst = ""
        MetAntwoord(Sub()
                        Dim frm = Open("0001")
                        Veld(Of CheckBox)(frm, "chk_PersoneelsLening").Checked = True
                        Klik(frm, "cmd_StamKaart")
                    End Sub, DialogResult.Yes, Venster(Of frm_PrintWerknemer)(Sub(afdruk) tekst = Voorbeeld(afdruk)))
        ' Splits the preview text into trimmed lines, so each label can be checked as the start of
        ' its own line.
        Dim regels = Split(tekst, vbCrLf).Select(Function(r) r.Trim)
        For Each begin In {"Straat", "Huisnummer", "Postcode", "Banken Jansen", "Looncodes"}
            Assert.Contains(regels, Function(r) r.StartsWith(begin))
        Next
        Assert.Matches("Personeelslening +Ja", tekst)
    End Sub

    <Fact>
    Public Sub MeldingSocialeVerzekeringNeemtVlagVanEigenBlok()
        Opzet()
        Werknemer("0001", "Jansen")
        Dim tekst = ""
        MetAntwoord(Sub() Klik(Open("0001"), "cmd_MsvPrint"), DialogResult.Yes, Venster(Of frm_PrintWerknemer)(Sub(afdruk) tekst = Voorbeeld(afdruk),
                    Function(f)
                        If Not f.Controls.OfType(Of TextBox).Any Then Return False
                        f.DialogResult = DialogResult.OK
                        f.Close()
                        Return True
                    End Function))
        ' Each insurance row takes its flag from its own block: Pensioenfonds from block 1 and WW
        ' from block 11, both set to J in Opzet.
        Assert.Matches("Pensioenfonds +Ja", tekst)
        Assert.Matches("WW +Ja", tekst)
    End Sub

    <Fact>
    Public Sub EerstedagsmeldingInLatin1()
        Opzet()
        ' A surname with ü checks the character encoding of the XML.
        Werknemer("0001", "Müller")
        Dim xml = Pad.TrimEnd("\"c) & "/edm.xml"
        MetAntwoord(Sub() Klik(Open("0001"), "cmd_Edm"), DialogResult.Yes, Bestand(xml))
        ' Read as ISO-8859-1, the name must come out uppercased with the Ü intact.
        Assert.Contains("<SignNm>MÜLLER</SignNm>", File.ReadAllText(xml, Text.Encoding.GetEncoding("ISO-8859-1")))
    End Sub
End Class
