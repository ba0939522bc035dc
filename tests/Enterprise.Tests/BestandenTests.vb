''' <summary>De lees- en schrijfroutines van de gegevensbestanden en de hulpfuncties erbij.</summary>
Public Class BestandenTests
    ''' <summary>
    ''' Makes a fresh data folder through NieuwePad with employer folder 001 inside it, and sets the
    ''' employer and employee numbers to 001 and 0001 for the read and write routines; tests append
    ''' file names straight to the returned path.
    ''' </summary>
    Private Function NieuweWerkgever() As String
        Dim map As String = NieuwePad()
        Directory.CreateDirectory(map & "001")
        WgNr = "001" : EmpNr = "0001"
        Return map
    End Function

    <Fact>
    Public Sub WerkgeverEnIndexHeenEnTerug()
        Dim map As String = NieuweWerkgever()
        WG(1) = "Bakkerij" : WG(27) = "03" : WG(28) = "31/03/2026" : WG(78) = "SRCODE=03501"
        SchrijfWgStam()
        Assert.Equal("""03""", File.ReadAllLines(map & "001/001wg.dat")(26))
        Array.Clear(WG, 0, WG.Length) : SectorID = ""
        LeesWgStam()
        Assert.Equal("31/03/2026", WG(28))
        ' SectorID is expected to come from WG(78): the three characters after "SRCODE=" in
        ' "SRCODE=03501" are "035", and WG(950), left Nothing by Array.Clear, must read back as an
        ' empty string.
        Assert.Equal("035", SectorID)
        Assert.Equal("", WG(950))

        File.WriteAllLines(map & "dexwg.kop", {"""002 Aalders""", """001 Zwart"""})
        LeesWgDex()
        Assert.Equal(2, WGDexlaatste)
        ' True is expected to order by the leading number (001 before 002) and False by the name
        ' after it (Aalders before Zwart); WGdex counts from 1.
        WerkGeverSorteer(True)
        Assert.Equal("001 Zwart", WGdex(1))
        WerkGeverSorteer(False)
        Assert.Equal("002 Aalders", WGdex(1))
    End Sub

    <Fact>
    Public Sub WerknemerEnIndexHeenEnTerug()
        Dim map As String = NieuweWerkgever()
        Emp(1) = "Zwart" : Emp(2) = "J.        van" : Emp(18) = "1" : Emp(211) = "01-01-2026"
        sociaalInformatie.Less = 1 : olpInformatie.caoCode = "18" : olpInformatie.gemoedsBezwaard = True
        SchrijfEmpStam()
        Assert.Equal(213, File.ReadAllLines(map & "001/001EM0001.dat").Length)
        Emp(1) = "" : sociaalInformatie = New objSociaalInformatie : olpInformatie = New objOlpInformatie
        LeesEmpStam()
        Assert.Equal("Zwart", Emp(1))
        ' The initials "J." are padded to ten characters before the prefix, and that padding must
        ' survive the round trip for Substring(10) to give "van".
        Assert.Equal("van", Emp(2).Substring(10))
        Assert.Equal(1, sociaalInformatie.Less)
        Assert.Equal("18", olpInformatie.caoCode)
        Assert.True(olpInformatie.gemoedsBezwaard)
        ' Employee 0009 has no record file; reading it is expected to blank Emp rather than keep
        ' Zwart from the previous read.
        EmpNr = "0009"
        LeesEmpStam()
        Assert.Equal("", Emp(1))

        EmpDex(1) = "0002 Aalders" : EmpDex(2) = "0001 Zwart, J." : EmpLaatste = 2
        SchrijfEmpDex()
        LeesEmpDex()
        Assert.Equal(2, EmpLaatste)
        WerkNemerSorteer(True)
        Assert.Equal("0001 Zwart, J.", EmpDex(1))
        ' With OntslagenWgMeenemen off, employee 0001, written above with Emp(211) = 01-01-2026,
        ' is expected to drop out of the index, while 0002, which has no record, stays. Finally
        ' restores the flag so later tests see it on.
        Try
            OntslagenWgMeenemen = False
            LeesEmpDex()
            Assert.Equal(1, EmpLaatste)
            Assert.Equal("0002 Aalders", EmpDex(1))
        Finally
            OntslagenWgMeenemen = True
        End Try
    End Sub

    <Fact>
    Public Sub BoekingenHeenEnTerug()
        Dim map As String = NieuweWerkgever()
        Dim rij As Integer
        For Each periode As String In {"05", "06"}
            For r As Integer = 1 To 21
                rij += 1
                For k As Integer = 1 To 15
                    lsf(rij, k) = ""
                Next
                lsf(rij, 1) = If(r = 1, "STARTSLIP", If(r = 21, "EINDESLIP", "100"))
            Next
            ' Per slip, rij - 20 is its STARTSLIP row, rij - 19 its first booking and rij - 1 the
            ' last row before EINDESLIP; for period 06 rij is 42, giving rows 22, 23 and 41.
            lsf(rij - 20, 2) = periode : lsf(rij - 20, 3) = If(periode = "05", "31", "30") & "/" & periode & "/2026" : lsf(rij - 1, 3) = "2500.00" : lsf(rij - 19, 4) = "0110 "
        Next
        lsfLaatste = rij
        SchrijfSlipFile(WgNr, EmpNr)
        Assert.StartsWith("""STARTSLIP"";""05"";""31/05/2026""", File.ReadAllLines(map & "001/001SL0001.dat")(0))
        LeesSlipFile(WgNr, EmpNr)
        Assert.Equal(42, lsfLaatste)
        ' LeesBoeking(2) is expected to load the second slip into SL from row 1, so lsf row 23
        ' becomes SL(2, 4) and lsf row 41 becomes SL(20, 3).
        LeesBoeking(2)
        Assert.Equal("06", SL(1, 2))
        Assert.Equal("30/06/2026", SL(1, 3))
        Assert.Equal(21, SlLaatste)
        Assert.Equal("2500.00", SL(20, 3))
        Assert.Equal("0110 ", SL(2, 4))
        LeesBoeking(3)
        Assert.Equal("LEEG", SL(1, 1))
        Assert.True(BoeknEind)

        ' With no rows left, writing is expected to remove the existing slip file, and reading a
        ' missing file to put LEEG in lsf(1, 1).
        lsfLaatste = 0
        SchrijfSlipFile(WgNr, EmpNr)
        Assert.False(File.Exists(map & "001/001SL0001.dat"))
        LeesSlipFile(WgNr, EmpNr)
        Assert.Equal("LEEG", lsf(1, 1))
    End Sub

    <Fact>
    Public Sub LoonCodesReserveringenEnLicentieHeenEnTerug()
        Dim map As String = NieuweWerkgever()
        File.WriteAllLines(map & "001/001lk.dat", Enumerable.Range(0, 100).Select(Function(i) """" & i & """,""Code " & i & """,""01"""))
        LeesLoonKode(WgNr)
        ' The sixth line, whose first field is 5, holds "Code 5", which is expected in LK(2, 5);
        ' column 8, which no line has, is expected to be empty.
        Assert.Equal("Code 5", LK(2, 5))
        Assert.Equal("", LK(8, 5))

        Wlk(1, 1) = "100" : Wlk(2, 1) = "2500.00" : Wlk(1, 2) = "110" : WlkLaatste = 1
        SchrijfLooncodesWn()
        ' The file is expected to have 60 lines whatever WlkLaatste is. Only the first code comes
        ' back: Wlk(1, 2) was set but lies past WlkLaatste = 1.
        Assert.Equal(60, File.ReadAllLines(map & "001/001LK0001.dat").Length)
        LeesEmployeeLoonCodes()
        Assert.Equal(1, WlkLaatste)
        Assert.Equal("2500.00", Wlk(2, 1))
        Assert.Equal("", Wlk(1, 2))

        ResStam(2, 15) = "102" : ResStam(9, 30) = "J"
        SchrijfWgReserv()
        ResStam(2, 15) = ""
        LeesReserveringen(WgNr)
        Assert.Equal("102", ResStam(2, 15))
        Assert.Equal("""J""", File.ReadAllLines(map & "001/001reser.dat")(269))

        LicGeg(18) = "/tmp/xml/"
        SchrijfLicentieGegevens()
        LicGeg(18) = ""
        LeesLicentieGegevens()
        Assert.Equal("/tmp/xml/", LicGeg(18))
    End Sub

    <Fact>
    Public Sub OpenBestandenEnModules()
        Dim map As String = NieuweWerkgever()
        Bnaam = Pad & "001\001EM0001.dat"
        SchrijfOpenBestandenFix(True, False)
        Dim open As Boolean
        ' CheckBestandOpen runs inside MetAntwoord, as the tests do for calls that may raise a
        ' message; the file just registered is expected to be found, with CBO at 1.
        MetAntwoord(Sub() open = CheckBestandOpen())
        Assert.True(open)
        Assert.Equal(1, CBO)
        SchrijfOpenBestandenFix(False, False)
        Assert.False(CheckBestandOpen())
        SchrijfOpenBestandenFix(True, False)
        Bnaam = ""
        SchrijfOpenBestandenFix(True, False)
        Assert.Empty(File.ReadAllLines(map & "openbest.fix"))

        gebruiker.loginNaam = "jan"
        SchrijfOpenModuleFix(True, "Journaaljan")
        SchrijfOpenModuleFix(True, "LoonAangiftejan")
        ModuleUitLijst("Journaal")
        Assert.Equal({"""LoonAangiftejan"""}, File.ReadAllLines(map & "openmod.fix"))
    End Sub

    <Fact>
    Public Sub MeegeleverdeTabellenLaden()
        Dim map As String = NieuweWerkgever()
        For Each bestand As String In {"algperc.fix", "fondsen.fix", "DAGEN.FIX", "cao.fix", "natioos.fix", "minloon.fix", "maslk.fix", "LICGEG.KOP"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, bestand), map & bestand)
        Next
        LeesAlgpercFix()
        Assert.Equal(2026, ConvertToInt32(AP(33)))
        LeesFondsen2006(False, "")
        Assert.Equal(3, LvpLaatste)
        Assert.Equal("SR=03501", lvp6(1, 15))
        LeesDagenFix()
        Assert.Equal("31/01", DagenFix(41))
        Assert.Equal(DagenFix(10), DagenFix(70))
        LeesCaoFix()
        Assert.StartsWith("9999", Cao(CaoLaatste))
        LeesNatioosFix()
        Assert.Equal("Nederlandse 0001", Natn(2))
        LeesMinLoonFix()
        Assert.Equal(2549.4, MinLoon(31), 2)
        File.Copy(map & "maslk.fix", map & "001/001lk.dat")
        LeesLoonKode(WgNr)
        Assert.Equal("Salaris", LK(2, 0).Trim)
        Assert.Equal(31, LK(4, 99).Length)
        LeesLicentieGegevens()
        Assert.Equal("", LicGeg(30))
    End Sub

    <Fact>
    Public Sub DatumsOpvullenEnGetallen()
        Assert.True(IsDatum("29/02/2024"))
        Assert.False(IsDatum("29/02/2026"))
        Assert.False(IsDatum("00/00/0000"))
        Assert.False(IsDatum("31/01"))
        Assert.Equal(#3/1/2026#, CDatum("2026-03-01", "00/00/0000"))
        Assert.Equal(#3/1/2026#, CDatum("1-3-2026", "00/00/0000"))
        Assert.Equal(Nothing, CDatum("00/00/0000", "00/00/0000"))
        ' For someone born 15/06/1960, the age is 65 the day before the 2026 birthday and 66 on
        ' it, and the two-digit year 26 is expected to be read as 2026.
        Assert.Equal(65, LeeftijdOpDatum("15/06/1960", "14/06/2026"))
        Assert.Equal(66, LeeftijdOpDatum("15/06/1960", "15/06/26"))

        Assert.Equal(" 5", AddCharToString("5", " ", 2, StartPosition.LeftPlaceValue))
        ' With zeros, "150" filled to 10 becomes "0000000150". With Right, SRCODE=03501 keeps its
        ' start, so index 7 onward still begins "035". With Left, the 42-character IBAN-and-BIC
        ' text is cut to its first 34 characters: the IBAN plus 16 spaces.
        Assert.Equal("0000000150", AddCharToString("150", "0", 10, StartPosition.Behind, 0))
        Assert.Equal("035", AddCharToString("SRCODE=03501", " ", 23, StartPosition.Right, 0).Substring(7, 3))
        Assert.Equal("NL91ABNA0417164300", AddCharToString("NL91ABNA0417164300                ABNANL2A", " ", 34, StartPosition.Left, 0).Trim)
        Assert.Equal("Zwart   ", AddCharToString("Zwart", " ", 8))
        ' The position is 1-based: replacing position 2 in "0000" gives "0100", and an empty
        ' string is padded with spaces up to position 3.
        Assert.Equal("0100", VervangDeelString("0000", 2, "1"))
        Assert.Equal("  1", VervangDeelString("", 3, "1"))

        Assert.Equal("1234.5", DoubleToString(1234.5))
        Assert.Equal("2.50", DoubleToDecs(2.5, 2))
        Assert.Equal("-3.00", Mooigetal(-3))
        ' 38.5 is expected to round up to 39 rather than to the even 38, while Afkap cuts toward
        ' zero: 1.15 becomes 1.1 and -2.99 becomes -2.
        Assert.Equal("39", MooiIntGetal(38.5))
        Assert.Equal(1.1, Afkap(1.15, 1))
        Assert.Equal(-2, Afkap(-2.99, 0))
        Assert.Equal((1234.5).ToString("F2"), FormatNumber("1234.5", 2, False, False, False, 0))
        Assert.True(CheckIban("NL91ABNA0417164300                ", True))
        Assert.False(CheckIban("NL91ABNA0417164301", True))
        Assert.True(CheckEmail("jan@example.nl", False))
        Assert.False(CheckEmail("jan.example.nl", False))
    End Sub
End Class
