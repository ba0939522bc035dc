''' <summary>LogiSal's eigen gegevensklassen, via hun echte bestanden.</summary>

Public Class LogiSalTests
    ''' <summary>
    ''' Round-trips a user through its own file: WriteFile stores the object and ReadFile fills a
    ''' fresh objUser by login name with the shared instellingen, so the password, zip folder and
    ''' mail address must come back unchanged.
    ''' </summary>
    <Fact>
    Public Sub GebruikerWordtGeschrevenEnTeruggelezen()
        NieuwePad()
        instellingen.multiUser = "199959"
        Dim jan As New objUser With {.loginNaam = "jan", .wachtWoord = "geheim", .rechten = New String("1"c, 50),
                                     .directoryForZip = "/tmp/zip", .EmailGebruiker = "jan@example.nl"}
        jan.WriteFile()
        Dim gelezen As New objUser
        ' ReadFile takes the settings object and the login name rather than a file path.
        gelezen.ReadFile(instellingen, "jan")
        Assert.Equal("geheim", gelezen.wachtWoord)
        Assert.Equal("/tmp/zip", gelezen.directoryForZip)
        Assert.Equal("jan@example.nl", gelezen.EmailGebruiker)
    End Sub

    ''' <summary>
    ''' Covers the two mail list kinds: a single mail with an attachment, then a series buffer line
    ''' with payment fields, each written, read back and deleted.
    ''' </summary>
    <Fact>
    Public Sub EnkeleMailEnSerieLijstSchrijvenLezenVerwijderen()
        Dim map As String = NieuwePad()
        ' The attachment sits in the test folder so the test can check that DeleteFiles removes
        ' it.
        Dim bijlage As String = map & "LMail1.pdf"
        File.WriteAllText(bijlage, "pdf")
        Dim mail As New objMailGegevens With {.Email = "a@example.nl", .Onderwerp = "Journaal", .BodyTekst = "Zie bijlage"}
        mail.listAttachments = New List(Of String) From {bijlage}
        Dim lijst As New List(Of objMailGegevens) From {mail}
        ' Written with VoorGebruiker but read back with Overig for the same user name; the test
        ' expects both options to reach the same list.
        Assert.True(mail.WriteFile(lijst, objMailGegevens.eOptie.VoorGebruiker, "jan"))
        Dim gelezen As New List(Of objMailGegevens)
        Assert.True(New objMailGegevens().ReadFile(gelezen, objMailGegevens.eOptie.Overig, "jan"))
        Assert.Equal("Journaal", gelezen(0).Onderwerp)
        Assert.Equal(bijlage, gelezen(0).listAttachments(0))
        ' DeleteFiles removes the attachment named in the list as well as the user's mail list
        ' file.
        Call New objMailGegevens().DeleteFiles(gelezen, objMailGegevens.eOptie.Overig, "jan")
        Assert.False(File.Exists(bijlage))
        Assert.False(File.Exists(map & "emeeljan.txt"))

        ' The semicolon-joined address list must survive the write and read as one field.
        Dim la As New objMailGegevens With {.NaamTijdvak = "januari", .OntvangstBetalingUiterlijk = "28-02-2026", .WerkgeverNummer = "001 Bakker",
                                            .BetaalKenmerk = "1234", .Bedrag = "100,00", .Email = "b@example.nl;c@example.nl"}
        ' alsBuffer writes the buffer that SerieLa reads back; the final assertion shows it is the
        ' user's LogiMailLa file.
        Assert.True(la.WriteFile(New List(Of objMailGegevens) From {la}, objMailGegevens.eOptie.alsBuffer, "jan"))
        gelezen.Clear()
        Assert.True(la.ReadFile(gelezen, objMailGegevens.eOptie.SerieLa, "jan"))
        Assert.Equal("1234", gelezen(0).BetaalKenmerk)
        Assert.Equal("b@example.nl;c@example.nl", gelezen(0).Email)
        la.DeleteFiles(gelezen, objMailGegevens.eOptie.SerieLa, "jan")
        Assert.False(File.Exists(map & "LogiMailLajan.tmp"))
    End Sub

    ''' <summary>
    ''' Mail server settings round trip, including a False tlsStart that must not come back True.
    ''' </summary>
    <Fact>
    Public Sub MailInstellingenSchrijvenEnLezen()
        NieuwePad()
        Dim mi As New objMailInstellingen With {.smtpServer = "127.0.0.1", .afzender = "loon@example.nl", .afzenderDisplayName = "Loon",
                                                .poortIndex = "3", .tlsStart = False, .authenticatie = False, .extraBeveiliging = "ONVEILIG"}
        mi.WriteFile()
        Dim gelezen As New objMailInstellingen
        gelezen.ReadFile()
        Assert.Equal("127.0.0.1", gelezen.smtpServer)
        Assert.Equal("Loon", gelezen.afzenderDisplayName)
        Assert.Equal("3", gelezen.poortIndex)
        Assert.False(gelezen.tlsStart)
    End Sub

    <Fact>
    Public Sub InstellingenSchrijvenEnLezen()
        NieuwePad()
        instellingen.keuzeMenu = "VanJaarX"
        instellingen.printerNaam = "PDF"
        instellingen.WriteFile(gebruiker)
        ' Entry 22 (zero-based) of instel.kop holds the printer name, written in quotes.
        Assert.Equal("""PDF""", File.ReadAllLines(Pad.TrimEnd("\"c) & "/instel.kop")(22))
        Dim gelezen As New objInstellingen
        gelezen.ReadFile()
        Assert.Equal("VanJaarX", gelezen.keuzeMenu)
        ' boekJaar is not set here, so 2026 comes from the settings already in place.
        Assert.Equal("2026", gelezen.boekJaar)
    End Sub

    ''' <summary>
    ''' An employee index exists, but without a licence key ReadFile returns an empty list and a
    ''' message mentioning the licence is recorded.
    ''' </summary>
    <Fact>
    Public Sub WerknemerIndexZonderSleutelBlijftLeeg()
        Dim map As String = NieuwePad()
        Directory.CreateDirectory(map & "001")
        File.WriteAllLines(map & "001/001emdex.dat", {"""0001 Jansen""", """0002 Pietersen"""})
        Dim lijst As List(Of objListWerkNemer) = Nothing
        MetAntwoord(Sub() lijst = New objListWerkNemer().ReadFile(instellingen, "001"))
        Assert.Empty(lijst)
        Assert.Contains(Beantwoord, Function(t) t.Contains("licentie"))
    End Sub
End Class
