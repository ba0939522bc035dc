' Drives the LoonCodes screens, starting from the employer chooser, and checks the in-memory
' arrays (LK2, LK3 … LK7) and the saved 001lk.dat or maslk.fix. MaakWerkgever writes employer 001
' with one filled wage code, and OpenLoonCodes moves through frm_KiesWerkgever to frm_LoonCode.
' Events that PerformClick cannot raise, such as list clicks, Leave and LostFocus, are called by
' name through Roep. Saving happens on closing and depends on the dialog answer given to
' MetAntwoord, and quitingApplication, Beantwoord and gegevensGewijzigd are shared between tests.
Imports LS_LoonCodes.loonCodesGeneral

''' <summary>LSLoonCodes (001): de looncodes van een werkgever, vanaf het kiesvenster.</summary>
Public Class LSLoonCodesTests
    ''' <summary>
    ''' Public is included because VB exposes WithEvents controls as properties, while the event
    ''' handlers may be non-public.
    ''' </summary>
    Private Const Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public

    Private Shared Function C(Of T)(frm As Form, naam As String) As T
        ' Looks up a control through its property by name and casts it to the wanted type.
        Return CType(frm.GetType.GetProperty(naam, Flags).GetValue(frm), T)
    End Function

    Private Shared Sub Roep(frm As Form, naam As String)
        ' Calls an event handler directly with the form as sender, for events a test cannot raise
        ' through the control itself.
        frm.GetType.GetMethod(naam, Flags).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    ''' <summary>Werkgever 001 met deductie 3 "Pensioen", code 100 Salaris (soort 01), de rest leeg.</summary>
    Private Shared Function MaakWerkgever(Optional scheider As String = ";") As String
        Dim map = NieuwePad()
        ' Shared state from an earlier test could make the program think it is shutting down or
        ' fill the answer list.
        quitingApplication = False
        Beantwoord.Clear()
        File.WriteAllText(map & "dexwg.kop", """001 Bakkerij""")
        Directory.CreateDirectory(map & "001")
        File.WriteAllLines(map & "001/001wg.dat", Enumerable.Range(1, 950).Select(Function(i) """" & If(i = 110, "Pensioen", "") & """"))
        ' 100 wage-code lines of eight quoted fields joined by scheider; only slot 0 is filled
        ' (Salaris, soort 01, fields "1" and "50"), and a "," separator writes the old format.
        File.WriteAllLines(map & "001/001lk.dat", Enumerable.Range(0, 100).Select(
            Function(i) String.Join(scheider, {i.ToString, If(i = 0, "Salaris", ""), If(i = 0, "01", "00"), Srt(If(i = 0, 1, 0)), If(i = 0, "1", "0"), If(i = 0, "50", "0"), "0.0000", ""}.Select(Function(v) """" & v & """"))))
        ' 100 ledger-account lines, "Rekening 1" to "Rekening 100".
        File.WriteAllLines(map & "001/001grt.dat", Enumerable.Range(1, 100).Select(Function(i) """Rekening " & i & """"))
        Return map
    End Function

    ''' <summary>Kiest 001 in het startvenster en geeft frm_LoonCode terug.</summary>
    Private Shared Function OpenLoonCodes(kies As Form) As Form
        kies.Show()
        C(Of Button)(kies, "cmd_LoonCodes").PerformClick()
        ' Clicking opens frm_LoonCode without returning it, so it is looked up among the open
        ' forms.
        Return Application.OpenForms("frm_LoonCode")
    End Function

    Private Shared Sub KiesCode(lc As Form, slot As Integer)
        ' Setting SelectedIndex does not raise Click, so the handler is called directly
        ' afterwards.
        CType(lc.Controls.Find("lst_LoonCodes", True)(0), ListBox).SelectedIndex = slot
        Roep(lc, "lst_LoonCodes_Click")
    End Sub

    <Fact>
    Public Sub KiesWerkgeverToontLoonCodesEnTerugToontKiezer()
        MaakWerkgever()
        MetAntwoord(Sub()
                        Dim kies As New LS_LoonCodes.frm_KiesWerkgever
                        Dim lc = OpenLoonCodes(kies)
                        Assert.Equal("001", WgNr)
                        ' The employer name is stored without its number, taken from "001
                        ' Bakkerij".
                        Assert.Equal("Bakkerij", LS_LoonCodes.loonCodesGeneral.wgNaam)
                        ' The chooser is hidden while the wage codes are open and comes back when
                        ' they close.
                        Assert.False(kies.Visible)
                        ' Slot 0 is shown as code 100, so the codes are listed as 100 plus the
                        ' slot.
                        Assert.Equal("100 Salaris", CType(lc.Controls.Find("lst_LoonCodes", True)(0), ListBox).Items(0))
                        Assert.Equal("50 = Rekening 50", CType(lc.Controls.Find("lst_Debet", True)(0), ListBox).Items(50))
                        lc.Close()
                        Assert.True(kies.Visible)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SoortEnNaamWijzigenWordtBijSluitenOpgeslagen()
        Dim map = MaakWerkgever()
        MetAntwoord(Sub()
                        ' Dutch culture makes "12,50" read as 12.5; the file then stores it with a
                        ' dot as 12.50.
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
                        Dim lc = OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        KiesCode(lc, 5)
                        lc.Controls.Find("lgs_LoonCodeBedrag", True)(0).Text = "12,50"
                        Roep(lc, "lgs_LoonCodeBedrag_Leave")
                        lc.Controls.Find("txt_Naam", True)(0).Text = "Bonus"
                        Roep(lc, "txt_Naam_LostFocus")
                        CType(lc.Controls.Find("lst_Soort", True)(0), ListBox).SelectedIndex = 2
                        Roep(lc, "lst_Soort_Click")
                        Roep(lc, "lst_Soort_Click")
                        lc.Close()
                    End Sub, DialogResult.Yes)
        ' Slot 5 keeps its slot number, the name is padded with spaces, soort 02 brings the fields
        ' "1" and "50", and the amount becomes "12.50".
        Assert.Equal("""5"";""Bonus                         "";""02"";""" & Srt(2) & """;""1"";""50"";""0.0000"";""12.50""", File.ReadAllLines(map & "001/001lk.dat")(5))
    End Sub

    <Fact>
    Public Sub HandmatigePremieAnnulerenHoudtDeOudeSoort()
        MaakWerkgever()
        MetAntwoord(Sub()
                        Dim lc = OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        KiesCode(lc, 5)
                        Dim soort = CType(lc.Controls.Find("lst_Soort", True)(0), ListBox)
                        ' Index 15 is a soort that leads to a question; answering Cancel must
                        ' leave slot 5 as it was.
                        soort.SelectedIndex = 15
                        Roep(lc, "lst_Soort_Click")
                        Assert.Equal({"00", Srt(0), "0", "0"}, {LK3(5), LK4(5), LK5(5), LK6(5)})
                        ' The list also jumps back to the old soort 00.
                        Assert.Equal(0, soort.SelectedIndex)
                    End Sub, DialogResult.Cancel)
    End Sub

    <Fact>
    Public Sub GeavanceerdSchrijftGrondslagenEnKostprijsInLK4()
        MaakWerkgever()
        MetAntwoord(Sub()
                        Dim lc = OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        Dim gl As New LS_LoonCodes.frm_Geavanceerd
                        gl.Show()
                        CType(gl.Controls.Find("chk_Grondslag2", True)(0), CheckBox).Checked = False
                        CType(gl.Controls.Find("chk_KostPrijs", True)(0), CheckBox).Checked = True
                        CType(gl.Controls.Find("cmd_OK", True)(0), Button).PerformClick()
                        ' Both check boxes are written into LK4 of slot 0, and OK disposes the
                        ' form.
                        Assert.Equal("1011111111JNNNNNNJNNNNNNNRRNN10", LK4(0))
                        Assert.True(gl.IsDisposed)
                    End Sub)
    End Sub

    <Fact>
    Public Sub EindeNaWijzigingVraagtAnnulerenHoudtHetVensterJaSlaatOpEnSluit()
        Dim map = MaakWerkgever()
        Dim antwoord = DialogResult.Cancel
        MetAntwoord(Sub()
                        Dim kies As New LS_LoonCodes.frm_KiesWerkgever
                        Dim lc = OpenLoonCodes(kies)
                        KiesCode(lc, 10)
                        lc.Controls.Find("txt_Naam", True)(0).Text = "Reiskosten woon-werk"
                        Roep(lc, "txt_Naam_LostFocus")
                        C(Of Button)(lc, "cmd_Einde").PerformClick()
                        ' With Cancel nothing is saved and the application does not start to
                        ' close.
                        Assert.True(lc.Visible)
                        Assert.False(quitingApplication)
                        Assert.DoesNotContain("Reiskosten", File.ReadAllText(map & "001/001lk.dat"))
                        antwoord = DialogResult.Yes
                        C(Of Button)(lc, "cmd_Einde").PerformClick()
                        ' With Yes the change is saved and both the wage-code form and the chooser
                        ' are closed.
                        Assert.True(lc.IsDisposed)
                        Assert.True(kies.IsDisposed)
                    End Sub, invullen:=Function(f)
                                           f.DialogResult = antwoord : f.Close()
                                           Return True
                                       End Function)
        Assert.StartsWith("""10"";""Reiskosten woon-werk", File.ReadAllLines(map & "001/001lk.dat")(10))
    End Sub

    <Fact>
    Public Sub KoppelingWeigertWerknemersverzekeringEnZetAndereOp9NN()
        MaakWerkgever()
        MetAntwoord(Sub()
                        Dim lc = OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        KiesCode(lc, 6)
                        Dim fk As New LS_LoonCodes.frm_Koppeling
                        fk.Show()
                        Dim lijst = CType(fk.Controls.Find("lst_Koppelingen", True)(0), ListBox)
                        Assert.Equal("Pensioen", lijst.Items(3))
                        ' Index 12 is refused with a message about employee insurance: LK7 stays
                        ' at 0.0000 and the form stays open.
                        lijst.SelectedIndex = 12
                        Roep(fk, "lst_Koppelingen_Click")
                        Assert.Equal("0.0000", LK7(6))
                        Assert.False(fk.IsDisposed)
                        lijst.SelectedIndex = 3
                        Roep(fk, "lst_Koppelingen_Click")
                        ' Linking deduction 3 stores 900 plus the index, so 3 becomes "903", and
                        ' the data is marked as changed.
                        Assert.Equal("903", LK7(6))
                        Assert.True(gegevensGewijzigd)
                    End Sub)
        Assert.Contains(Beantwoord, Function(t) t.Contains("werknemersverzekering"))
    End Sub

    <Fact>
    Public Sub PrintenToontDeLijstEnMaaktEenPdf()
        Dim map = MaakWerkgever()
        MetAntwoord(Sub()
                        Dim lc = OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        CType(lc.Controls.Find("cmd_Printen", True)(0), Button).PerformClick()
                        Dim fp = Application.OpenForms("frm_PrintLoonCode")
                        ' The wage-code form is hidden while the print preview is open.
                        Assert.False(lc.Visible)
                        ' The report is read through reflection and called late-bound, so no
                        ' report type is needed here.
                        Dim rapport As Object = fp.GetType.GetField("report", Flags).GetValue(fp)
                        rapport.Export(map & "lc.pdf")
                        fp.Close()
                        Assert.True(lc.Visible)
                    End Sub)
        Assert.StartsWith("%PDF", File.ReadAllText(map & "lc.pdf"))
    End Sub

    <Fact>
    Public Sub OudKommabestandWordtOmgezetEnGelezen()
        Dim map = MaakWerkgever(",")
        ' Opening alone converts the comma file to ";" and reads it correctly.
        MetAntwoord(Sub() OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever))
        Assert.Equal("Salaris", LK2(0))
        Assert.StartsWith("""0"";""Salaris"";""01""", File.ReadAllLines(map & "001/001lk.dat")(0))
    End Sub

    <Fact>
    Public Sub VerlatenVanNaamEnBedragZonderWijzigingMarkeertNiets()
        MaakWerkgever()
        MetAntwoord(Sub()
                        Dim lc = OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        KiesCode(lc, 0)
                        ' Leaving the fields without changing them must not set gegevensGewijzigd,
                        ' so closing asks no save question.
                        Roep(lc, "txt_Naam_LostFocus")
                        Roep(lc, "lgs_LoonCodeBedrag_Leave")
                        Assert.False(gegevensGewijzigd)
                        lc.Close()
                    End Sub)
        Assert.DoesNotContain(Beantwoord, Function(t) t.Contains("Opslaan"))
    End Sub

    <Fact>
    Public Sub VerwijderenZetCodeTerugEnMasterSchrijftMaslkFix()
        Dim map = MaakWerkgever()
        File.WriteAllLines(map & "maslk.fix", File.ReadAllLines(map & "001/001lk.dat").Select(Function(r, i) If(i = 0, r.Replace(";""""", ";""15.00"""), r)))
        File.Copy(map & "001/001grt.dat", map & "masgrt.fix")
        MetAntwoord(Sub()
                        Dim kies As New LS_LoonCodes.frm_KiesWerkgever
                        kies.Show()
                        ' In master mode the form works on maslk.fix, which shows in the title
                        ' "Muteren Looncodes.".
                        C(Of CheckBox)(kies, "chk_Master").Checked = True
                        C(Of Button)(kies, "cmd_LoonCodes").PerformClick()
                        Dim lc = Application.OpenForms("frm_LoonCode")
                        Assert.Equal("Muteren Looncodes.", lc.Text)
                        KiesCode(lc, 0)
                        CType(lc.Controls.Find("cmd_Verwijderen", True)(0), Button).PerformClick()
                        ' Deleting resets slot 0 to the values of an empty code.
                        Assert.Equal(Srt(0), LK4(0))
                        lc.Close()
                    End Sub, DialogResult.Yes)
        Assert.StartsWith("""0"";"""";""00""", File.ReadAllLines(map & "maslk.fix")(0))
        Assert.EndsWith(";""0"";""""", File.ReadAllLines(map & "maslk.fix")(0))
        Assert.StartsWith("""0"";""Salaris""", File.ReadAllLines(map & "001/001lk.dat")(0))
    End Sub

    <Fact>
    Public Sub GeavanceerdAndereTyperingNaNettoBankrekeningBlijftGekozen()
        MaakWerkgever()
        Dim gekozen = -1
        MetAntwoord(Sub()
                        OpenLoonCodes(New LS_LoonCodes.frm_KiesWerkgever)
                        ' Opens Geavanceerd three times: it picks 14, then 1, and the third time
                        ' only reads what is selected.
                        For Each keuze In {14, 1, -1}
                            Dim gl As New LS_LoonCodes.frm_Geavanceerd
                            gl.Show()
                            Dim lijst = CType(gl.Controls.Find("lst_Typeringen", True)(0), ListBox)
                            If keuze < 0 Then gekozen = lijst.SelectedIndex : Exit For
                            lijst.SelectedIndex = keuze
                            CType(gl.Controls.Find("cmd_OK", True)(0), Button).PerformClick()
                        Next
                    End Sub)
        ' After 14, the later choice 1 is kept and not replaced by 14.
        Assert.Equal(1, gekozen)
    End Sub
End Class
