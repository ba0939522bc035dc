Imports System.IO

''' <summary>
''' De gegevensbestanden: één waarde tussen aanhalingstekens per regel, tenzij anders vermeld.
''' Per werkgever Pad\NNN\: NNNwg.dat, NNNemdex.dat, NNNEMeeee.dat, NNNSLeeee.dat, NNNlk.dat, NNNLKeeee.dat,
''' NNNreser.dat, NNNafd.dat; in Pad de vaste tabellen en de registers van open bestanden en modules.
''' </summary>
Partial Public Module GeneralFunctions
    Public WgNr As String = ""
    Public EmpNr As String = ""
    Public Bnaam As String = ""
    Public ditJaar As Integer
    ''' <summary>
    ''' WG(n) holds line n of NNNwg.dat, and index 0 is not used.
    ''' </summary>
    Public WG(1000) As String
    Public SectorID As String = ""
    Public WGdex(1000) As String
    Public WGDexlaatste As Integer
    ''' <summary>
    ''' Emp(n) holds line n of the employee file, for n from 1 to 211.
    ''' </summary>
    Public Emp(211) As String
    Public sociaalInformatie As New objSociaalInformatie
    Public olpInformatie As New objOlpInformatie
    Public EmpDex(10000) As String
    Public OntslagenWgMeenemen As Boolean = True
    ''' <summary>
    ''' Rows 1 to lsfLaatste and columns 1 to 15 hold data. Row 0 and column 0 are not used.
    ''' </summary>
    Public lsf(10000, 15) As String
    Public lsfLaatste As Integer
    ''' <summary>
    ''' Holds the rows of the one booking that LeesBoeking copies out of lsf.
    ''' </summary>
    Public SL(1000, 15) As String
    Public SlLaatste As Integer
    Public BoeknEind As Boolean
    ''' <summary>
    ''' LK(k, i) is field k of line i, so it belongs to code 100 + i.
    ''' </summary>
    Public LK(8, 99) As String
    ''' <summary>
    ''' For each pair n, Wlk(1, n) holds the code and Wlk(2, n) the amount, with n from 1 to
    ''' WlkLaatste (at most 30).
    ''' </summary>
    Public Wlk(4, 32) As String
    Public WlkLaatste As Integer
    Public ResStam(9, 30) As String
    ''' <summary>
    ''' Filled by LeesAlgpercFix with the lines as strings.
    ''' </summary>
    Public AP(200) As Object
    ''' <summary>
    ''' Row r holds the 24 fields of line r of the fondsen file, for r from 1 to LvpLaatste.
    ''' </summary>
    Public lvp6(2000, 25) As String
    Public LvpLaatste As Integer
    Public Cao(1000) As String
    Public CaoLaatste As Integer
    Public DagenFix(200) As String
    Public Natn(500) As String
    Public NatnLaatste As Integer
    Public MinLoon(200) As Double
    Public Afd(151) As String
    Public LicGeg(30) As String

    Private Function LeesRegels(ByVal bestand As String) As String()
        ' ErBnaam is set before the read, so when ReadAllLines throws (for example, on a missing
        ' file) the caller's Catch already has the name.
        ErBnaam = bestand
        ' Every double quote in a line is removed, not only the outer pair.
        Return File.ReadAllLines(bestand).Select(Function(r) r.Replace("""", "")).ToArray
    End Function

    Private Sub SchrijfRegels(ByVal bestand As String, ByVal regels As IEnumerable(Of String))
        ErBnaam = bestand
        ' The file is overwritten, and each line is written wrapped in quotes.
        File.WriteAllLines(bestand, regels.Select(Function(r) """" & r & """"))
    End Sub

    ''' <summary>Zet regel i in doel(i) (vanaf 1); de rest wordt "". Geeft het aantal gelezen regels.</summary>
    Private Function Vul(ByVal doel() As String, ByVal regels() As String, Optional ByVal legeOverslaan As Boolean = False) As Integer
        Dim n As Integer
        For i As Integer = 1 To doel.Length - 1
            doel(i) = ""
        Next
        For Each regel As String In regels
            If n = doel.Length - 1 Then Exit For
            ' With legeOverslaan, a blank line takes no slot. For example, the lines "A", "", "B"
            ' give doel(1) = "A" and doel(2) = "B", and the function returns 2.
            If legeOverslaan AndAlso regel.Trim = "" Then Continue For
            n += 1
            doel(n) = regel
        Next
        Return n
    End Function

    Private Function WgBestand(ByVal wg As String, ByVal naam As String) As String
        Return Pad & wg & "\" & wg & naam
    End Function

    ''' <summary>Leest NNNwg.dat in WG(1..950); SectorID = de 3 tekens na de eerste regel "SRCODE=".</summary>
    Public Sub LeesWgStam()
        Try
            Fase = 0
            ' Vul stores as many lines as WG has slots from 1 up.
            Vul(WG, LeesRegels(WgBestand(WgNr, "wg.dat")))
            SectorID = ""
            ' Only WG(1) to WG(900) are searched. The length of at least 10 makes sure
            ' Substring(7, 3) fits: "SRCODE=ABC" gives "ABC".
            For i As Integer = 1 To 900
                If WG(i).Length >= 10 AndAlso WG(i).StartsWith("SRCODE=") Then
                    SectorID = WG(i).Substring(7, 3)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWgStam"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfWgStam()
        Try
            Fase = 0
            ' Writes WG(1) to WG(950). Lines read into higher slots are not written back.
            SchrijfRegels(WgBestand(WgNr, "wg.dat"), WG.Skip(1).Take(950))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfWgStam"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest de werkgeversindex Pad\dexwg.kop ("NNN Naam") in WGdex(1..WGDexlaatste).</summary>
    Public Sub LeesWgDex()
        Try
            Fase = 0
            ' Blank lines are skipped, and WGDexlaatste counts only the lines that were kept.
            WGDexlaatste = Vul(WGdex, LeesRegels(Pad & "dexwg.kop"), True)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWgDex"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Leest NNNEMeeee.dat: regel 1-211 in Emp(), regel 212 en 213 (velden gescheiden door ";") in
    ''' sociaalInformatie en olpInformatie. Een nieuwe werknemer zonder bestand krijgt een leeg record.
    ''' </summary>
    Public Sub LeesEmpStam()
        Try
            Fase = 0
            Dim bestand As String = WgBestand(WgNr, "EM" & EmpNr & ".dat")
            ' With no file, the empty array makes Vul clear Emp, and both objects below start with
            ' their default values.
            Dim regels() As String = If(File.Exists(bestand), LeesRegels(bestand), New String() {})
            Vul(Emp, regels)
            sociaalInformatie = New objSociaalInformatie
            olpInformatie = New objOlpInformatie
            If regels.Length > 211 Then RegelNaarObject(regels(211), sociaalInformatie)
            If regels.Length > 212 Then RegelNaarObject(regels(212), olpInformatie)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmpStam"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfEmpStam()
        Try
            Fase = 0
            ' Writes Emp(1) to Emp(211) and then the two object lines, 213 lines in all, in the
            ' layout LeesEmpStam reads.
            SchrijfRegels(WgBestand(WgNr, "EM" & EmpNr & ".dat"),
                          Emp.Skip(1).Concat({ObjectNaarRegel(sociaalInformatie), ObjectNaarRegel(olpInformatie)}))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfEmpStam"
            ErPres()
        End Try
    End Sub

    Private Function ObjectNaarRegel(ByVal obj As Object) As String
        ' Each field value is written with CStr in the order GetFields returns, joined by ";".
        ' RegelNaarObject matches values by position, so both sides depend on that same order. A
        ' Boolean is written as "True" or "False".
        Return String.Join(";", obj.GetType.GetFields.Select(Function(f) CStr(f.GetValue(obj))))
    End Function

    Private Sub RegelNaarObject(ByVal regel As String, ByVal obj As Object)
        Dim waarden() As String = regel.Split(";"c)
        Dim velden = obj.GetType.GetFields
        For i As Integer = 0 To Math.Min(waarden.Length, velden.Length) - 1
            ' An empty value leaves the field at its default, and values beyond the number of
            ' fields are ignored. ChangeType turns "3" into 3 for an Integer field. A value that
            ' cannot be converted throws, and the caller's Catch handles it.
            If waarden(i) <> "" Then velden(i).SetValue(obj, Convert.ChangeType(waarden(i), velden(i).FieldType))
        Next
    End Sub

    ''' <summary>
    ''' Leest NNNemdex.dat ("eeee Naam") in EmpDex(1..EmpLaatste). Met OntslagenWgMeenemen = False vallen
    ''' werknemers met Emp(18) = "1" (ontslagen) weg.
    ''' </summary>
    Public Sub LeesEmpDex()
        Try
            Fase = 0
            Dim bestand As String = WgBestand(WgNr, "emdex.dat")
            Dim regels() As String = If(File.Exists(bestand), LeesRegels(bestand), New String() {})
            If Not OntslagenWgMeenemen Then
                ' A line shorter than four characters is kept. Otherwise the first four characters
                ' are the employee number whose file is checked, so "0007 Naam" looks at
                ' NNNEM0007.dat.
                regels = regels.Where(Function(r) r.Length < 4 OrElse Not IsOntslagen(WgBestand(WgNr, "EM" & r.Substring(0, 4) & ".dat"))).ToArray
            End If
            EmpLaatste = Vul(EmpDex, regels, True)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmpDex"
            ErPres()
        End Try
    End Sub

    Private Function IsOntslagen(ByVal bestand As String) As Boolean
        Return File.Exists(bestand) AndAlso If(File.ReadLines(bestand).Skip(17).FirstOrDefault, "").Replace("""", "") = "1"
    End Function

    Public Sub SchrijfEmpDex()
        Try
            Fase = 0
            ' Writes EmpDex(1) to EmpDex(EmpLaatste) only.
            SchrijfRegels(WgBestand(WgNr, "emdex.dat"), EmpDex.Skip(1).Take(EmpLaatste))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfEmpDex"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Leest NNNSLeeee.dat (velden tussen aanhalingstekens, gescheiden door ";") in lsf(rij, 1..15).
    ''' Zonder bestand: lsf(1,1) = "LEEG" en lsfLaatste = 0.
    ''' </summary>
    Public Sub LeesSlipFile(ByVal wg As String, ByVal emp As String)
        Try
            Fase = 0
            BoeknEind = False
            ' The whole array, row 0 and column 0 included, is cleared on every call.
            For r As Integer = 0 To 10000
                For k As Integer = 0 To 15
                    lsf(r, k) = ""
                Next
            Next
            lsfLaatste = 0
            ErBnaam = WgBestand(wg, "SL" & emp & ".dat")
            If Not File.Exists(ErBnaam) Then
                ' "LEEG" in lsf(1, 1) marks that there is no slip file. An empty file gets the
                ' same marker below.
                lsf(1, 1) = "LEEG"
                Exit Sub
            End If
            ' TextFieldParser splits on ";" and removes the quotes around fields, so a ";" inside
            ' quotes stays part of its value.
            Using lezer As New FileIO.TextFieldParser(ErBnaam)
                lezer.TextFieldType = FileIO.FieldType.Delimited
                lezer.Delimiters = {";"}
                lezer.TrimWhiteSpace = False
                Do While Not lezer.EndOfData
                    Dim velden() As String = lezer.ReadFields
                    lsfLaatste += 1
                    ' Fields after the fifteenth are ignored. A file with more than 10000 rows
                    ' goes past the end of lsf, and the resulting exception is reported by the
                    ' Catch.
                    For k As Integer = 1 To Math.Min(velden.Length, 15)
                        lsf(lsfLaatste, k) = velden(k - 1)
                    Next
                Loop
            End Using
            If lsfLaatste = 0 Then lsf(1, 1) = "LEEG"
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesSlipFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zet boeking nummer n (van de n-de "STARTSLIP" tot en met "EINDESLIP") in SL(1..SlLaatste, 1..15).
    ''' Na de laatste boeking: SL(1,1) = "LEEG", SlLaatste = 0 en BoeknEind = True.
    ''' </summary>
    Public Sub LeesBoeking(ByVal n As Integer)
        Try
            Fase = 0
            Dim teller As Integer
            ' Counts the "STARTSLIP" rows, so n = 2 finds the second booking.
            For r As Integer = 1 To lsfLaatste
                If lsf(r, 1) <> "STARTSLIP" Then Continue For
                teller += 1
                If teller = n Then
                    ' Clears at least 150 rows, or more if the previous booking was longer, so no
                    ' rows of an earlier booking are left behind.
                    For rij As Integer = 1 To Math.Max(SlLaatste, 150)
                        For k As Integer = 1 To 15
                            SL(rij, k) = ""
                        Next
                    Next
                    SlLaatste = 0
                    ' Copies rows from the STARTSLIP row through the EINDESLIP row, both included,
                    ' or up to lsfLaatste if no EINDESLIP follows.
                    Do
                        SlLaatste += 1
                        For k As Integer = 1 To 15
                            SL(SlLaatste, k) = lsf(r, k)
                        Next
                        ' The loop variable is moved by hand here. Exit Sub follows straight
                        ' after, so the For statement's own step never runs on it.
                        r += 1
                    Loop Until SL(SlLaatste, 1) = "EINDESLIP" OrElse r > lsfLaatste
                    Exit Sub
                End If
            Next
            ' Reached when there are fewer than n bookings. BoeknEind is set back to False only by
            ' LeesSlipFile.
            SL(1, 1) = "LEEG"
            SlLaatste = 0
            BoeknEind = True
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesBoeking"
            ErPres()
        End Try
    End Sub

    ''' <summary>Schrijft lsf(1..lsfLaatste, 1..15); zonder boekingen verdwijnt het bestand.</summary>
    Public Sub SchrijfSlipFile(ByVal wg As String, ByVal emp As String)
        Try
            Fase = 0
            ErBnaam = WgBestand(wg, "SL" & emp & ".dat")
            If lsfLaatste = 0 Then
                ' With no rows the file is removed. File.Delete does not throw when the file is
                ' already missing.
                File.Delete(ErBnaam)
                Exit Sub
            End If
            ' Each row becomes 15 quoted fields joined by ";", the layout LeesSlipFile reads back.
            File.WriteAllLines(ErBnaam, Enumerable.Range(1, lsfLaatste).Select(
                               Function(r) String.Join(";", Enumerable.Range(1, 15).Select(Function(k) """" & lsf(r, k) & """"))))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfSlipFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Leest NNNlk.dat: 100 regels (code 100-199), 8 velden gescheiden door ";" (oud: ",") in LK(1..8, 0..99).
    ''' </summary>
    Public Sub LeesLoonKode(ByVal wg As String)
        Try
            Fase = 0
            Dim regels() As String = LeesRegels(WgBestand(wg, "lk.dat"))
            Dim scheider As Char = ";"c
            ' Only the first line decides the separator, and quotes are already removed at this
            ' point. If character 2 or 3 of that line is a comma, every line is split on ",".
            If regels.Length > 0 AndAlso regels(0).Length > 2 AndAlso (regels(0)(1) = ","c OrElse regels(0)(2) = ","c) Then scheider = ","c
            For i As Integer = 0 To 99
                ' A missing line gives eight empty fields, so all 100 slots are always set.
                Dim velden() As String = If(i < regels.Length, regels(i).Split(scheider), New String() {})
                For k As Integer = 1 To 8
                    LK(k, i) = If(k <= velden.Length, velden(k - 1), "")
                Next
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesLoonKode"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest NNNLKeeee.dat, paren regels code/bedrag, in Wlk(1..2, 1..WlkLaatste); lege codes vallen weg.</summary>
    Public Sub LeesEmployeeLoonCodes()
        Try
            Fase = 0
            ' The whole array is cleared, so a missing file leaves it empty and WlkLaatste at 0.
            For i As Integer = 0 To 4
                For j As Integer = 0 To 32
                    Wlk(i, j) = ""
                Next
            Next
            WlkLaatste = 0
            Dim bestand As String = WgBestand(WgNr, "LK" & EmpNr & ".dat")
            If Not File.Exists(bestand) Then Exit Sub
            Dim regels() As String = LeesRegels(bestand)
            For r As Integer = 0 To regels.Length - 1 Step 2
                ' A pair with an empty code is skipped, and pairs after the thirtieth stored one
                ' are ignored. For example, the lines "200", "50.00", "", "", "210", "10" give
                ' pair 1 = 200/50.00 and pair 2 = 210/10.
                If regels(r) = "" OrElse WlkLaatste = 30 Then Continue For
                WlkLaatste += 1
                Wlk(1, WlkLaatste) = regels(r)
                Wlk(2, WlkLaatste) = If(r + 1 < regels.Length, regels(r + 1), "")
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmployeeLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>Schrijft 30 paren code/bedrag; na WlkLaatste lege paren.</summary>
    Public Sub SchrijfLooncodesWn()
        Try
            Fase = 0
            ' Writes 60 lines. An even r writes the code of pair r \ 2 + 1 and an odd r writes its
            ' amount; for example, r = 3 is Wlk(2, 2). Pairs after WlkLaatste are written as "".
            SchrijfRegels(WgBestand(WgNr, "LK" & EmpNr & ".dat"), Enumerable.Range(0, 60).Select(
                          Function(r) If(r \ 2 < WlkLaatste, Wlk(r Mod 2 + 1, r \ 2 + 1), "")))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfLooncodesWn"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest NNNreser.dat: 9 reserveringen van 30 regels in ResStam(1..9, 1..30).</summary>
    Public Sub LeesReserveringen(ByVal wg As String)
        Try
            Fase = 0
            Dim regels() As String = LeesRegels(WgBestand(wg, "reser.dat"))
            For i As Integer = 1 To 9
                For j As Integer = 1 To 30
                    Dim r As Integer = (i - 1) * 30 + j - 1
                    ResStam(i, j) = If(r < regels.Length, regels(r), "")
                Next
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesReserveringen"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfWgReserv()
        Try
            Fase = 0
            ' Does the inverse mapping of LeesReserveringen: r = 30 writes ResStam(2, 1), always
            ' 270 lines.
            SchrijfRegels(WgBestand(WgNr, "reser.dat"), Enumerable.Range(0, 270).Select(Function(r) ResStam(r \ 30 + 1, r Mod 30 + 1)))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfWgReserv"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest de afdelingen Pad\NNN\NNNafd.dat in Afd(1..151); zonder bestand blijven ze leeg.</summary>
    Public Sub LeesWgAfd()
        Try
            Fase = 0
            Dim bestand As String = WgBestand(WgNr, "afd.dat")
            Vul(Afd, If(File.Exists(bestand), LeesRegels(bestand), New String() {}))
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWgAfd"
            ErPres()
        End Try
    End Sub

    ''' <summary>algperc.fix: regel n als tekst in AP(n) (Object: de delen rekenen er ook mee); regel 33 is het boekjaar.</summary>
    Public Sub LeesAlgpercFix()
        Try
            Fase = 0
            Dim regels(200) As String
            ' Vul fills entries 1 to 200 of regels and leaves regels(0) at Nothing, so the copy
            ' sets AP(0) to Nothing.
            Vul(regels, LeesRegels(Pad & "algperc.fix"))
            Array.Copy(regels, AP, 201)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesAlgpercFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' fondsen.fix (of het opgegeven bestand): per regel 24 velden gescheiden door ";" in lvp6(rij, 1..24),
    ''' tot de regel met "EINDE".
    ''' </summary>
    Public Sub LeesFondsen2006(ByVal anderBestand As Boolean, ByVal bestand As String)
        Try
            Fase = 0
            ' The given file is used only when anderBestand is True and a name is given. Otherwise
            ' fondsen.fix is read.
            If Not anderBestand OrElse bestand = "" Then bestand = Pad & "fondsen.fix"
            Array.Clear(lvp6, 0, lvp6.Length)
            LvpLaatste = 0
            For Each regel As String In LeesRegels(bestand)
                ' Stops at the first line that contains "EINDE" anywhere, and later lines are not
                ' read.
                If regel.IndexOf("EINDE") <> -1 Then Exit For
                LvpLaatste += 1
                Dim velden() As String = regel.Split(";"c)
                For k As Integer = 1 To 24
                    lvp6(LvpLaatste, k) = If(k <= velden.Length, velden(k - 1), "")
                Next
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesFondsen2006"
            ErPres()
        End Try
    End Sub

    ''' <summary>cao.fix: één CAO per regel, "nnnn - NAAM".</summary>
    Public Sub LeesCaoFix()
        Try
            Fase = 0
            CaoLaatste = Vul(Cao, LeesRegels(Pad & "cao.fix"), True)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesCaoFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>DAGEN.FIX: regel n in DagenFix(n), datums "dd/mm" (10-35 en 70-95 vierweken, 40-63 maanden).</summary>
    Public Sub LeesDagenFix()
        Try
            Fase = 0
            Vul(DagenFix, LeesRegels(Pad & "DAGEN.FIX"))
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesDagenFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>natioos.fix: één nationaliteit per regel, "Naam nnnn".</summary>
    Public Sub LeesNatioosFix()
        Try
            Fase = 0
            NatnLaatste = Vul(Natn, LeesRegels(Pad & "natioos.fix"), True)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesNatioosFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>minloon.fix: regel n in MinLoon(n), bedragen met een punt.</summary>
    Public Sub LeesMinLoonFix()
        Try
            Fase = 0
            ' Slots past the end of the file stay 0.
            Array.Clear(MinLoon, 0, MinLoon.Length)
            Dim regels() As String = LeesRegels(Pad & "minloon.fix")
            For i As Integer = 1 To Math.Min(regels.Length, MinLoon.Length - 1)
                ' Val always reads a point as the decimal sign and stops at the first character it
                ' cannot use. For example, "12.34" gives 12.34 and text with no leading number
                ' gives 0.
                MinLoon(i) = Val(regels(i - 1))
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesMinLoonFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>LICGEG.KOP: de gegevens van de licentiehouder, regel n in LicGeg(n).</summary>
    Public Sub LeesLicentieGegevens()
        Try
            Fase = 0
            Vul(LicGeg, LeesRegels(Pad & "LICGEG.KOP"))
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesLicentieGegevens"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfLicentieGegevens()
        Try
            Fase = 0
            ' Writes LicGeg(1) to LicGeg(30), the slots LeesLicentieGegevens fills.
            SchrijfRegels(Pad & "LICGEG.KOP", LicGeg.Skip(1))
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfLicentieGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>Haalt sleutel uit het register (één per regel) of zet hem erin.</summary>
    Private Sub Registreer(ByVal bestand As String, ByVal sleutel As String, ByVal openen As Boolean)
        Dim regels As New List(Of String)(If(File.Exists(bestand), LeesRegels(bestand), New String() {}))
        ' Every line equal to the key, ignoring case, is removed, so duplicates collapse into one.
        ' When opening, the key is then added at the end, and the whole file is rewritten.
        regels.RemoveAll(Function(r) String.Equals(r, sleutel, StringComparison.OrdinalIgnoreCase))
        If openen Then regels.Add(sleutel)
        SchrijfRegels(bestand, regels)
    End Sub

    ''' <summary>True (en CBO = 1) met een melding als bestand Bnaam in Pad\openbest.fix staat.</summary>
    Public Function CheckBestandOpen() As Boolean
        Try
            Fase = 0
            ' CBO starts at 0, so an exception before the check makes the function return False.
            CBO = 0
            ErBnaam = Pad & "openbest.fix"
            ' A line must match the whole of Bnaam, ignoring case. A partial match does not count.
            If File.Exists(ErBnaam) AndAlso LeesRegels(ErBnaam).Any(Function(r) String.Equals(r, Bnaam, StringComparison.OrdinalIgnoreCase)) Then
                CBO = 1
                MessageBox.Show("Bestand " & Bnaam & " is reeds in gebruik." & vbCrLf & "Sluit eerst de andere module af.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - CheckBestandOpen"
            ErPres()
        End Try
        Return CBO = 1
    End Function

    ''' <summary>Zet Bnaam in openbest.fix (openen) of haalt hem eruit; met Bnaam = "" wordt het register leeg.</summary>
    Public Sub SchrijfOpenBestandenFix(ByVal openen As Boolean, Optional ByVal extra As Boolean = False)
        Try
            Fase = 0
            ' An empty Bnaam clears the whole register, not just one entry.
            If Bnaam = "" Then
                SchrijfRegels(Pad & "openbest.fix", New String() {})
            Else
                Registreer(Pad & "openbest.fix", Bnaam, openen)
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfOpenBestandenFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>Het register van open modules, Pad\openmod.fix, één modulenaam (met gebruiker) per regel.</summary>
    Public Sub SchrijfOpenModuleFix(ByVal openen As Boolean, ByVal naam As String)
        Try
            Fase = 0
            Registreer(Pad & "openmod.fix", naam, openen)
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfOpenModuleFix"
            ErPres()
        End Try
    End Sub

    Public Sub ModuleUitLijst(ByVal naam As String)
        ' Removes the key made of naam followed directly by the login name.
        SchrijfOpenModuleFix(False, naam & gebruiker.loginNaam)
    End Sub

    Public Sub LeegOpenBestandModule()
        Try
            Fase = 0
            ' Clears the register of open modules for every module and user at once.
            SchrijfRegels(Pad & "openmod.fix", New String() {})
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeegOpenBestandModule"
            ErPres()
        End Try
    End Sub

    Public Sub WerkGeverSorteer(ByVal opNummer As Boolean)
        ' Employer numbers are three characters long. Employee numbers, used in the next routine,
        ' are four.
        Sorteer(WGdex, WGDexlaatste, 3, opNummer)
    End Sub

    Public Sub WerkNemerSorteer(ByVal opNummer As Boolean)
        Sorteer(EmpDex, EmpLaatste, 4, opNummer)
    End Sub

    ''' <summary>Sorteert lijst(1..laatste) ("nummer naam") op het nummer of op de naam.</summary>
    Private Sub Sorteer(ByVal lijst() As String, ByVal laatste As Integer, ByVal lengte As Integer, ByVal opNummer As Boolean)
        Try
            Fase = 0
            ' By number, the whole string is the key. By name, the key is the text after the
            ' number and one space, followed by the whole string to break ties. Mid counts from 1,
            ' so with lengte 3 "012 Jansen" gives "Jansen 012 Jansen".
            Dim sleutel As Func(Of String, String) = Function(s) If(opNummer, s, Mid(s, lengte + 2) & " " & s)
            ' Sorts only entries 1 to laatste, ignoring case, and leaves slot 0 and the higher
            ' slots in place.
            Array.Sort(lijst, 1, laatste, Comparer(Of String).Create(Function(a, b) String.Compare(sleutel(a), sleutel(b), StringComparison.OrdinalIgnoreCase)))
        Catch ex As Exception
            ErModule = "GeneralFunctions - Sorteer"
            ErPres()
        End Try
    End Sub
End Module

''' <summary>Sociale gegevens van de werknemer, regel 212 van NNNEMeeee.dat.</summary>
Public Class objSociaalInformatie
    Public Less As Integer
    Public arbeidsPatroon As Integer
    Public codeCollandAgrarisch As Integer
    Public CodeRedenEindeFlexwerker As Integer
    Public codeLagerLoon As Integer
    Public contractDuur As Integer
    Public gehandicaptenKorting As Integer
    Public invloedVerzekeringsPlicht As Integer
    Public nietMeenemenInSepa As Integer
    Public nietMeenemenOlp As Integer
End Class

''' <summary>Gegevens voor de sectorfondsen (OLP) van de werknemer, regel 213 van NNNEMeeee.dat.</summary>
Public Class objOlpInformatie
    Public beroepenCode As String = ""
    Public caoCode As String = ""
    Public gemoedsBezwaard As Boolean
    Public individueleVrijstelling As Boolean
    Public meetellen As Boolean
    Public olpCode As String = ""
    Public redenEindeIkvCode As String = ""
    Public soortLoonCode As Integer
    Public verbijzonderingIkvCode As String = ""
End Class
