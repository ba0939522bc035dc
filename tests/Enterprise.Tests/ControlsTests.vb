' Drives the number, date, IBAN and BSN boxes and the employer list through their own classes.
' Values go in through AddValue or Text, leaving a field is simulated by calling its OnLeave, and
' results are read back from the boxes' properties. Messages raised on leaving are looked for in
' Beantwoord, which is cleared first, and such calls run inside MetAntwoord.
Imports System.Reflection

''' <summary>De regels van de invoervelden en van de werkgeverslijst, via de echte klassen.</summary>
Public Class ControlsTests
    ''' <summary>
    ''' OnLeave is protected, so it is called through reflection. Invoke dispatches virtually, so an
    ''' override in the box runs just as when focus leaves the field.
    ''' </summary>
    Private Shared Sub Verlaat(ByVal veld As Control)
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(veld, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub GetallenMetKommaDecimalenEnAanvullen()
        Dim bedrag As New LogiSalNumberBox With {.AantalDecimalen = 2, .MaxLength = 10}
        bedrag.AddValue("1234.5")
        Assert.Equal("1234,50", bedrag.Text)
        Assert.Equal("1234.50", bedrag.GetalAsFormatted)
        bedrag.Text = "12,345"
        Assert.Equal(12.345, bedrag.GetalAsDouble)
        ' A comma is read as the decimal sign, and leaving rounds to the two decimals: 12,345
        ' becomes 12,35.
        Verlaat(bedrag)
        Assert.Equal("12,35", bedrag.Text)
        bedrag.Reset()
        Assert.True(bedrag.IsEmpty)

        Dim nummer As New LogiSalNumberBox With {.AutoFill = True, .MaxLength = 3}
        ' With AutoFill the value is padded with zeros up to MaxLength, so 7 becomes 007.
        nummer.AddValue(7)
        Assert.Equal("007", nummer.Text)
        Assert.Equal("007", nummer.GetalAsFormatted)
        Assert.Equal(7, nummer.GetalAsInteger)
    End Sub

    <Fact>
    Public Sub DatumControle()
        NieuwePad()
        Dim inDienst As New LogiSalDateBox
        inDienst.AddValue("15-03-2024")
        Assert.Equal(New Date(2024, 3, 15), inDienst.DatumAsDate)
        Assert.Equal("15/03/2024", inDienst.DatumAsForFile)
        Dim uitDienst As New LogiSalDateBox
        uitDienst.AddValue(New Date(2024, 3, 1))
        Assert.True(uitDienst.ControleOpDatum(inDienst.DatumAsDate, LogiSalDateBox.CheckOpties.OnOfNa))
        Assert.True(inDienst.ControleOpDatum(uitDienst.DatumAsDate, LogiSalDateBox.CheckOpties.KleinerDan))
        Assert.True(inDienst.ControleOpJaar(2023, LogiSalDateBox.CheckOpties.RNGOutside))
        Assert.False(inDienst.ControleOpJaar(1900, LogiSalDateBox.CheckOpties.RNGBefore))

        uitDienst.AddValue("00/00/0000")
        Assert.True(uitDienst.IsEmpty)
        Assert.Equal("00/00/0000", uitDienst.DatumAsForFile)
        ' With True as second argument, the impossible 31 February is dropped silently; without
        ' it, leaving the box is expected to empty it and add a message containing "bestaat niet".
        uitDienst.AddValue("31/02/2024", True)
        Assert.True(uitDienst.IsEmpty)
        uitDienst.AddValue("31/02/2024")
        Beantwoord.Clear()
        MetAntwoord(Sub() Verlaat(uitDienst))
        Assert.True(uitDienst.IsEmpty)
        Assert.Contains(Beantwoord, Function(t) t.Contains("bestaat niet"))

        Dim dagMaand As New LogiSalDateBox With {.Mask = "00/00"}
        dagMaand.AddValue(inDienst.DatumAsDagMaand)
        Assert.Equal(New Date(2026, 3, 15), dagMaand.DatumAsDate)
        Assert.Equal("15/03", dagMaand.DatumAsForFile)
    End Sub

    <Fact>
    Public Sub IbanEnBsnControle()
        Dim iban As New LogiSalIbanBox
        iban.AddValue("nl91 abna 0417 1643 00")
        Assert.False(iban.ibanFout)
        Assert.Equal("ABNANL2A", New objBicNummer().GetBicNummer(iban.Text))
        ' Changing the last digit breaks the check digits and sets ibanFout; passing True as well
        ' drops the value instead of keeping it.
        iban.AddValue("NL91ABNA0417164301")
        Assert.True(iban.ibanFout)
        iban.AddValue("NL91ABNA0417164301", True)
        Assert.True(iban.IsEmpty)

        Dim bsn As New LogiSalBsnBox
        bsn.AddValue("1234.56.782")
        Assert.Equal("1234.56.782", bsn.BsnNummerAsForFile)
        Beantwoord.Clear()
        MetAntwoord(Sub() Verlaat(bsn))
        Assert.Empty(Beantwoord)
        ' Under the elfproef, 123456782 gives 9·1 + 8·2 + 7·3 + 6·4 + 5·5 + 4·6 + 3·7 + 2·8 − 2 =
        ' 154 = 14·11 and passes. For 123456789 the sum is 147, which is not a multiple of 11, so
        ' a message is expected.
        bsn.AddValue("123456789")
        MetAntwoord(Sub() Verlaat(bsn))
        Assert.Contains(Beantwoord, Function(t) t.Contains("elfproef"))
    End Sub

    <Fact>
    Public Sub WerkgeverslijstLezenSorterenEnToegang()
        Dim map As String = NieuwePad()
        File.WriteAllLines(map & "dexwg.kop", {"""002 Zeeman""", """001 Bakker""", """010 Aarts"""})
        Dim lijst As New objListWerkGever
        Dim werkGevers, gefilterd, eigen, geen As List(Of objListWerkGever)
        MetAntwoord(Sub()
                        werkGevers = lijst.ReadFile(instellingen, gebruiker, "")
                        ' The filter "ak" is expected to match Bakker only. With multiUser set,
                        ' alleenToegangTot limits the list to employer 002, and 003, which is
                        ' absent from the index, gives an empty list.
                        gefilterd = lijst.ReadFile(instellingen, gebruiker, "ak")
                        instellingen.multiUser = "199959"
                        gebruiker.alleenToegangTot = "002"
                        eigen = lijst.ReadFile(instellingen, gebruiker, "")
                        gebruiker.alleenToegangTot = "003"
                        geen = lijst.ReadFile(instellingen, gebruiker, "")
                    End Sub)
        lijst.Sorteer(werkGevers, True)
        Assert.Equal({"001", "002", "010"}, werkGevers.Select(Function(w) w.nummer))
        lijst.Sorteer(werkGevers, False)
        Assert.Equal({"Aarts", "Bakker", "Zeeman"}, werkGevers.Select(Function(w) w.naam))
        Assert.Equal("Bakker", gefilterd.Single.naam)
        Assert.Equal("Zeeman", eigen.Single.naam)
        Assert.Empty(geen)
    End Sub
End Class
