' Tests the PAWW module through its forms. Kies opens the period choice from the start form,
' Overzicht fills a period range and opens the overview, and Totaal and Tekst read that overview's
' private total and report text by reflection. Opzet writes one employer with two employees whose
' bookings give known sums. This lets the tests check the total over periods, over a date range
' and in the SEPA file.
Imports System.Xml.Linq
Imports System.Reflection
Imports LS_Spaww

''' <summary>
''' LSSpaww (008) via zijn eigen vensters: werkgever, perioden of tijdvak (Frm_KeuzePer), het PAWW-overzicht en de
''' SEPA van één periode.
''' </summary>
Public Class LSSpawwTests
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Knop(frm As Form, naam As String) As Object
        ' Searches recursively by name and takes the first match; an absent name throws
        ' IndexOutOfRangeException.
        Return frm.Controls.Find(naam, True)(0)
    End Function

    ''' <summary>
    ''' Pad met werkgever 001 (PAWW in inhoudingsvak 20): werknemer 0001 met boekingen in periode 1 en 2 (220: 6.00 over
    ''' 3000, 720: 3.00) en werknemer 0002 met een 320 van 4.00 in periode 2.
    ''' </summary>
    Private Shared Function Opzet(Optional paww As Boolean = True) As String
        Dim map = NieuwePad()
        ditJaar = 2026
        File.WriteAllLines(map & "dexwg.kop", {"""001 Bakker"""})
        Directory.CreateDirectory(map & "001")
        Dim w(950) As String
        ' Every slot is filled, so each line is written as a quoted empty string. File line n then
        ' holds w(n), because w(0) is skipped.
        For i = 0 To 950 : w(i) = "" : Next
        ' The IBAN is padded to 34 characters with the BIC after it; the SEPA test expects the
        ' IBAN back without the padding.
        w(1) = "Bakker" : w(11) = "NL91ABNA0417164300".PadRight(34) & "ABNANL2A" : w(27) = "02" : w(36) = map
        ' Without these two fields the overview shows the message that
        ' ZonderPawwInDeAdministratieGeenOverzicht checks for.
        If paww Then w(620) = "PAWW-regeling" : w(622) = "SPAWW"
        File.WriteAllLines(map & "001/001wg.dat", w.Skip(1).Select(Function(v) """" & v & """"))
        File.WriteAllLines(map & "001/001emdex.dat", {"""0001 Jansen""", """0002 Pietersen"""})
        File.WriteAllLines(map & "001/001SL0001.dat", Boeking(1, "31/01/2026", "220", "6.00", "720", "3.00").Concat(Boeking(2, "28/02/2026", "220", "6.00", "720", "3.00")))
        File.WriteAllLines(map & "001/001SL0002.dat", Boeking(2, "28/02/2026", "320", "4.00", "100", "2000.00"))
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>Eén boeking: STARTSLIP, lege rijen tot 20, dan per looncode een regel (grondslag 3000) en EINDESLIP.</summary>
    Private Shared Function Boeking(per As Integer, datum As String, ParamArray codes() As String) As IEnumerable(Of String)
        Dim rijen As New List(Of String) From {"""STARTSLIP"";""" & per & """;""" & datum & """"}
        ' Rows 2 to 19 stay empty, so the first code line is row 20. Each code line holds the
        ' code, a fixed base of 3000.00 and the amount.
        For r = 2 To 19 : rijen.Add("""""") : Next
        For i = 0 To codes.Length - 1 Step 2
            rijen.Add("""" & codes(i) & """;""3000.00"";""" & codes(i + 1) & """")
        Next
        rijen.Add("""EINDESLIP""")
        Return rijen
    End Function

    ''' <summary>Kiest 001 in het startvenster en opent de periodekeuze.</summary>
    Private Shared Function Kies() As Frm_KeuzePer
        Dim frm As New frm_WerkgeverKies
        frm.Show()
        Knop(frm, "cmd_Open").PerformClick()
        Return CType(Application.OpenForms("Frm_KeuzePer"), Frm_KeuzePer)
    End Function

    Private Shared Function Overzicht(kp As Frm_KeuzePer, van As String, tm As String) As Frm_PrintPaww
        Knop(kp, "GPerVan").Text = van
        Knop(kp, "GPerTM").Text = tm
        Knop(kp, "CmdGo").PerformClick()
        Return CType(Application.OpenForms("Frm_PrintPaww"), Frm_PrintPaww)
    End Function

    Private Shared Function Totaal(frm As Frm_PrintPaww) As Double
        Return CDbl(GetType(Frm_PrintPaww).GetField("Totaal", Vlag).GetValue(frm))
    End Function

    Private Shared Function Tekst(frm As Frm_PrintPaww) As String
        Dim doc = GetType(Frm_PrintPaww).GetField("report", Vlag).GetValue(frm)
        ' The report's own Tekst method is private too, so it is looked up on the runtime type of
        ' the field value.
        Return CStr(doc.GetType.GetMethod("Tekst", Vlag).Invoke(doc, Nothing))
    End Function

    <Fact>
    Public Sub OverzichtTeltDePawwPremieOverDePerioden()
        Opzet()
        Dim t As String = ""
        Dim som As Double
        Dim sepa As Boolean
        MetAntwoord(Sub()
                        Dim frm = Overzicht(Kies(), "01", "02")
                        t = Tekst(frm)
                        som = Totaal(frm)
                        sepa = CType(Knop(frm, "cmd_Sepa"), Button).Enabled
                    End Sub)
        ' Employee 0001 has 220 = 6.00 and 720 = 3.00 in periods 1 and 2, giving a base of 2 ×
        ' 3000 = 6000, a 220 total of 12.00 and a 720 total of 6.00. Employee 0002 has only period
        ' 2, with 320 = 4.00 and no 720.
        Assert.Matches("0001\s+Jansen\s+6[.,]000[.,]00\s+12[.,]00\s+6[.,]00", t)
        Assert.Matches("0002\s+Pietersen\s+3[.,]000[.,]00\s+4[.,]00\s+0[.,]00", t)
        ' The total is 12.00 + 6.00 + 4.00 = 22 over both employees and both periods.
        Assert.Equal(22, som)
        ' Over a range of two periods the SEPA button stays disabled; the SEPA test uses period 02
        ' alone.
        Assert.False(sepa)
    End Sub

    <Fact>
    Public Sub TijdvakNeemtAlleenBoekingenBinnenDeDatums()
        Opzet()
        Dim som As Double
        MetAntwoord(Sub()
                        Dim kp = Kies()
                        Knop(kp, "rdb_TijdVak").Checked = True
                        Knop(kp, "MebDdVan").Text = "01/02"
                        Knop(kp, "CmdGo").PerformClick()
                        som = Totaal(CType(Application.OpenForms("Frm_PrintPaww"), Frm_PrintPaww))
                    End Sub)
        ' From 01/02 only the February slips count: 6.00 + 3.00 for 0001 plus 4.00 for 0002 gives
        ' 13.
        Assert.Equal(13, som)
    End Sub

    <Fact>
    Public Sub ZonderPawwInDeAdministratieGeenOverzicht()
        Opzet(False)
        Dim t As String = ""
        MetAntwoord(Sub() t = Tekst(Overzicht(Kies(), "01", "02")))
        Assert.Contains("De PAWW-regeling is niet opgenomen in deze administratie.", t)
    End Sub

    ''' <summary>Geeft het IBAN van het fonds en slaat het bestand op zodra de knoppen te kiezen zijn.</summary>
    Private Shared Function SepaInvullen(f As Form) As Boolean
        ' Collects the form's controls and their direct children only, not deeper levels.
        Dim alle = f.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(c.Controls.Cast(Of Control))).ToList
        Dim knop = alle.OfType(Of Button).FirstOrDefault(Function(b) If(f.Text = "Sepa", b.Text = "OK", b.Text = "Save"))
        ' Returns False for any other form, including a form titled Sepa before its text box
        ' exists. It returns True without clicking while the button cannot be selected yet, so a
        ' later call can finish the job.
        If knop Is Nothing OrElse (f.Text = "Sepa" AndAlso Not alle.OfType(Of TextBox).Any) Then Return False
        If Not knop.CanSelect Then Return True
        ' The Sepa dialog gets the fund's IBAN; a save dialog is confirmed as it stands.
        If f.Text = "Sepa" Then alle.OfType(Of TextBox).First.Text = "NL20 INGB 0001 2345 67"
        knop.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub SepaVanEenPeriodeNaarHetFonds()
        Dim map = Opzet()
        MetAntwoord(Sub()
                        CType(Knop(Overzicht(Kies(), "02", "02"), "cmd_Sepa"), Button).PerformClick()
                    End Sub, invullen:=AddressOf SepaInvullen)
        Dim x = XDocument.Load(map & "SEPA001paww2.XML")
        Dim ns As XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"
        ' Period 2 alone gives 6.00 + 3.00 + 4.00 = 13.00.
        Assert.Equal("13.00", x.Descendants(ns + "InstdAmt").Single.Value)
        ' The first IBAN matches the employer record's w(11), and the fund IBAN entered with
        ' spaces is expected without them.
        Assert.Equal({"NL91ABNA0417164300", "NL20INGB0001234567"}, x.Descendants(ns + "IBAN").Select(Function(i) i.Value))
        Assert.Equal("PAWW-regeling", x.Descendants(ns + "Cdtr").Single.Value)
    End Sub

    <Fact>
    Public Sub VanDatumVolgtDeKiezerOokNaDeKalender()
        Opzet()
        Dim tekst = ""
        MetAntwoord(Sub()
                        Dim kp = Kies()
                        Dim dtp = CType(Knop(kp, "DtpDdVan"), DateTimePicker)
                        ' The protected drop-down and close-up handlers are invoked to imitate
                        ' opening and closing the calendar before the value changes.
                        GetType(DateTimePicker).GetMethod("OnDropDown", Vlag).Invoke(dtp, {EventArgs.Empty})
                        GetType(DateTimePicker).GetMethod("OnCloseUp", Vlag).Invoke(dtp, {EventArgs.Empty})
                        dtp.Value = New Date(2026, 3, 5)
                        tekst = Knop(kp, "MebDdVan").Text
                    End Sub)
        ' The chosen date must reach the text box as day/month.
        Assert.Equal("05/03", tekst)
    End Sub
End Class
