' Supports importing administrations: data files are read from a source folder and rewritten under
' Pad, in a folder named by the administration's number or its new number. Starter fills the
' shared importSettings from instellingen and loads fixed tables. Paired Lees and Schrijf methods
' move data through module or shared arrays (ResStam, LK, Wlk, lsf, wkr), so a read must run
' before the write that empties the same array. LeesWgStamForImport sets
' administratie.dotNetVersie, and other readers use that flag to pick a text encoding. Most
' methods set Fase and ErBnaam before risky steps, catch exceptions themselves, set ErModule and
' call ErPres.
Imports LogiSal
Imports LogiSal.GeneralFunctions

Module ImpAdmGeneral
    ''' <summary>
    ''' Filled by Starter; LeesSlipFileIA takes its bron as the root folder of the source slip
    ''' files.
    ''' </summary>
    Public importSettings As New objImportSettings
    Public Fise As Int32
    Public localHelp As String = "Importeren_Administraties_1.htm"
    Public VorigJaarSchrikkeljaar As Boolean = False
    Public DitJaarSchrikkeljaar As Boolean = False
    Public importGegevensLaatste As Integer
    ''' <summary>
    ''' SchrijfWerkGeverForImport writes elements 1 to 950 as the lines of wg.dat, so slot 0 and
    ''' slots above 950 never reach the file.
    ''' </summary>
    Public importGegevens(1000) As String
    ''' <summary>
    ''' Rows follow WKR.dat line numbers starting at 1, and columns 1 to 3 hold the three quoted
    ''' fields of a line; this module never uses column 0.
    ''' </summary>
    Public wkr(10000, 3) As String
    Public volOpslag As Double
    Public WgUrenWk As Double
    Public SubsidieLwMx As Integer
    Public SubsidieOnMx As Integer
    ''' <summary>
    ''' wkrWit and wkrGroen go into row 2, columns 1 and 2, of WKR.dat when importJaarloon is on.
    ''' </summary>
    Public wkrWit As Double
    Public wkrGroen As Double
    Public ReserveringenCum(9) As Double
    Public wAOkorting55 As Boolean
    Public werkNemerNieuwNummer As String
    Public werknemerNieuw As Boolean
    ''' <summary>
    ''' Only increased in this module and never reset, so it sums over every call of
    ''' LeesSlipFileForImport.
    ''' </summary>
    Public aantalBoekingen As Integer
    Public ConvVbNaarDn As Boolean
    Public GrafischEerste As Integer
    Public GrafischTweede As Integer

    ''' <summary>
    ''' Prepares shared state for an import: leap-year flags from ditJaar, importSettings defaults
    ''' from instellingen.boekJaar narrowed by conversieID, then the fixed tables.
    ''' </summary>
    Public Sub Starter()
        Try
            Fase = 751
            ErBnaam = ""

            ' A year counts when dividing by 4 gives a whole number. For ditJaar 2024, 2023/4 =
            ' 505.75 leaves VorigJaarSchrikkeljaar False, and 2024/4 = 506 sets
            ' DitJaarSchrikkeljaar True. The flags are only ever set to True here.
            Dim werk As Integer = ditJaar - 1
            Dim werk2 As Double = werk / 4
            If Int(werk2) = werk2 Then
                VorigJaarSchrikkeljaar = True
            End If
            werk2 = ditJaar / 4
            If Int(werk2) = werk2 Then
                DitJaarSchrikkeljaar = True
            End If

            Fase = 10
            ' importJaar is one below the book year and huidigJaar is the book year itself. A
            ' non-numeric boekJaar makes Integer.Parse throw, which jumps to the Catch and skips
            ' every later step, including the table reads.
            importSettings.importJaar = Integer.Parse(instellingen.boekJaar) - 1
            importSettings.huidigJaar = Integer.Parse(instellingen.boekJaar) ' aangepast vanwege conversie 2007 - 2008
            importSettings.importOntslag = True
            importSettings.importVolDoen = True
            importSettings.importJaarloon = True
            importSettings.importCumulatieven = True
            importSettings.importVakantieGeld = True
            importSettings.importWerkgeverVerwijderd = True
            importSettings.importVpDoen = True
            importSettings.importMasterBestanden = True
            importSettings.importLayOut = True
            importSettings.importCorrectie = True
            importSettings.importWachtwoord = True
            importSettings.importThuisWerk = False
            importSettings.importLicentieGegevens = True
            importSettings.importAutoZaak = True
            importSettings.importEenWerknemerBij = False

            Fase = 30
            Dim conversieJaar As Integer
            ' The first four characters of conversieID are a year. Only when that year equals
            ' huidigJaar do letters after position 4 switch imports off: M clears
            ' importMasterBestanden, L importLayOut, G importLicentieGegevens and W
            ' importWachtwoord. For "2008MW" with huidigJaar 2008, the master and password imports
            ' are cleared. The search starts at index 4, so the year digits are never matched. A
            ' non-numeric year part makes Convert.ToInt16 throw into the Catch.
            If instellingen.conversieID <> "0" And _
                instellingen.conversieID <> "" And _
                instellingen.conversieID <> Nothing _
                Then
                If instellingen.conversieID.Length >= 4 Then
                    conversieJaar = Convert.ToInt16(instellingen.conversieID.Substring(0, 4))
                    If conversieJaar = importSettings.huidigJaar Then
                        If instellingen.conversieID.IndexOf("M", 4) <> -1 Then
                            importSettings.importMasterBestanden = False
                        End If
                        If instellingen.conversieID.IndexOf("L", 4) <> -1 Then
                            importSettings.importLayOut = False
                        End If
                        If instellingen.conversieID.IndexOf("G", 4) <> -1 Then
                            importSettings.importLicentieGegevens = False
                        End If
                        If instellingen.conversieID.IndexOf("W", 4) <> -1 Then
                            importSettings.importWachtwoord = False
                        End If
                    End If
                End If
            End If

            Fase = 60
            LeesDagenFix()

            Fase = 70
            LeesCaoFix()

            ' ConvAfb is loaded only when ditJaar is 2017; in other years it keeps whatever it
            ' already held.
            If ditJaar = 2017 Then
                LeesConversieTabelAfbouw2017()
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - Starter"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Rows 1 to 99 hold the first two semicolon-separated fields of each line of
    ''' conversieberoepafbouw.fix; row 0 is not filled.
    ''' </summary>
    Public ConvAfb(99, 1) As String
    Public Sub LeesConversieTabelAfbouw2017()
        Try
            Fase = 0
            Dim inhoudBestand As String
            inhoudBestand = ""
            Dim velden() As String
            Dim inLezen As IO.StreamReader

            Fase = 5
            ErBnaam = Pad & "conversieberoepafbouw.fix"

            inLezen = New IO.StreamReader(ErBnaam)
            Using inLezen
                ' Exactly 99 lines are read. A shorter file makes ReadLine return Nothing, so
                ' Split throws; a line without a semicolon makes velden(1) throw. Either way the
                ' Catch runs and the rows already stored remain.
                For i As Int32 = 1 To 99
                    inhoudBestand = inLezen.ReadLine
                    velden = inhoudBestand.Split(Chr(59))
                    ConvAfb(i, 0) = velden(0)
                    ConvAfb(i, 1) = velden(1)
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesConversieTabelAfbouw2017"
            ErPres()
        End Try
    End Sub

    Public Function GetJaarFromAlgPerc(ByVal bestand As String) As Integer
        GetJaarFromAlgPerc = 0
        Dim inhoudBestand As String = ""
        Try
            Fase = 753
            ErBnaam = bestand
            If IO.File.Exists(ErBnaam) = False Then
                Exit Function
            End If
            ' Only the 33rd line is kept. A file with fewer lines leaves Nothing, which
            ' Convert.ToInt16 turns into 0. A non-numeric line throws and the Catch returns 0, the
            ' same value as a missing file.
            Using inLezen As New IO.StreamReader(ErBnaam)
                For i As Int32 = 1 To 33
                    inhoudBestand = inLezen.ReadLine
                Next
            End Using
            GetJaarFromAlgPerc = Convert.ToInt16(inhoudBestand)
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - GetJaarFromAlgPerc"
            ErPres()
            GetJaarFromAlgPerc = 0
        End Try
    End Function


    Function GetSubFolders(ByVal root As String, ByVal includeRoot As Boolean, ByVal backSlashAtEnd As Boolean) As String()
        ' Slot 0 is never assigned and folders start at index 1, so callers skip element 0. With
        ' no subfolders the result has length 1, and after an error it holds the folders gathered
        ' so far.
        Dim subFolders(0) As String
        Dim aantal As Integer = 1
        Try
            Fase = 755
            ErBnaam = ""

            Dim folders = From folder In IO.Directory.EnumerateDirectories(root) Select folder

            ' When includeRoot is True, full paths are kept and backSlashAtEnd is ignored.
            ' Otherwise only the text after the last \ or / is kept, plus "\" when backSlashAtEnd
            ' is True, so a folder C:\Lon\0012 becomes "0012\".
            If includeRoot = True Then
                For Each folder In folders
                    ' ReDim Preserve enlarges the array by one for each folder, copying its
                    ' contents every time.
                    ReDim Preserve subFolders(aantal)
                    subFolders(aantal) = folder
                    aantal = aantal + 1
                Next
                Return subFolders
            Else
                For Each folder In folders
                    ReDim Preserve subFolders(aantal)
                    subFolders(aantal) = folder.Substring(folder.LastIndexOfAny({"\"c, "/"c}) + 1) & If(backSlashAtEnd = True, "\", "")
                    aantal = aantal + 1
                Next
                Return subFolders
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - GetSubFolders"
            ErPres()
            Return subFolders
        End Try
    End Function

    Public Function GetWerkgeverNaam(ByVal administratie As objAdministratie) As String
        Try
            Fase = 757
            ' The name is the first line of wg.dat with quotes removed and trimmed, or "" when the
            ' file is missing. An empty file makes ReadLine return Nothing, so Replace throws and
            ' the Catch also returns "".
            ErBnaam = administratie.directory & "\" & administratie.nummer & "wg.dat"
            If IO.File.Exists(ErBnaam) = False Then
                Return ""
            End If
            ' Files not marked dotnet are read in the system ANSI code page with byte-order-mark
            ' detection; dotnet files use StreamReader's default UTF-8.
            If administratie.dotNetVersie = False Then
                Using inLezen As New IO.StreamReader(ErBnaam, System.Text.Encoding.Default, True)
                    Return inLezen.ReadLine.Replace(Chr(34), "").Trim
                End Using
            Else
                Using inLezen As New IO.StreamReader(ErBnaam)
                    Return inLezen.ReadLine.Replace(Chr(34), "").Trim
                End Using
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - GetWerkgeverNaam"
            ErPres()
            Return ""
        End Try
    End Function

    Public Sub LeesReserveringenForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 759
            ErBnaam = ""

            Fase = 300
            ErBnaam = administratie.directory & "\" & administratie.nummer & "reser.dat"
            Fase = 6
            If administratie.dotNetVersie = True Then
                Using inLezen As New IO.StreamReader(ErBnaam)
                    For i As Integer = 1 To 9
                        For j As Integer = 1 To 30
                            ResStam(i, j) = inLezen.ReadLine.Replace(Chr(34), "")
                        Next
                    Next
                End Using
            Else
                Using inLezen As New IO.StreamReader(ErBnaam, System.Text.Encoding.Default, True)
                    For i As Integer = 1 To 9
                        For j As Integer = 1 To 30
                            ResStam(i, j) = inLezen.ReadLine.Replace(Chr(34), "")
                        Next
                    Next
                End Using
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesReserveringenForImport"
            ErPres()
        End Try
    End Sub

    Public Sub LeesLoonCodeForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 761
            ErBnaam = administratie.directory & "\" & administratie.nummer & "lk.dat"

            ' Bij een Belgische administratie is de scheider een komma! Bijv: "056";"V";"1.16";"0.22";"0.00";"0";"0.00";"0.00"
            Dim inhoudBestand As String
            Dim stukken() As String
            Dim scheider As String
            ' alleen de eerste regel inlezen
            Using inLezen As New IO.StreamReader(ErBnaam)
                ' The separator is a comma when, after quotes are removed, character 1 or 2 of the
                ' first line is a comma. "56,V,1.16" has a comma at index 2, so comma is chosen;
                ' "056;V;..." has 5 and 6 there, so semicolon is chosen. A first line shorter than
                ' three characters makes Substring throw.
                inhoudBestand = inLezen.ReadLine.Replace(Chr(34), "")
                If inhoudBestand.Substring(2, 1) = "," Or inhoudBestand.Substring(1, 1) = "," Then
                    scheider = ","
                Else
                    scheider = ";"
                End If
            End Using
            ' hele bestand inlezen
            Using inLezen As New IO.StreamReader(ErBnaam)
                ' Reads 100 lines into LK(1..8, 0..99), eight fields per line. A line with fewer
                ' than eight fields, or a file shorter than 100 lines, throws into the Catch and
                ' keeps the rows already stored. SchrijfLoonCodesForImport always writes
                ' semicolons, so comma files come out semicolon-separated.
                For i = 0 To 99
                    inhoudBestand = inLezen.ReadLine.Replace(Chr(34), "")
                    ' Chr(Asc(scheider)) passes the separator to Split as a single Char.
                    stukken = inhoudBestand.Split(Chr(Asc(scheider)))
                    LK(1, i) = stukken(0)
                    LK(2, i) = stukken(1)
                    LK(3, i) = stukken(2)
                    LK(4, i) = stukken(3)
                    LK(5, i) = stukken(4)
                    LK(6, i) = stukken(5)
                    LK(7, i) = stukken(6)
                    LK(8, i) = stukken(7)
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesLoonCodeForImport"
            ErPres()
        End Try
    End Sub

    Public Sub LeesWgStamForImport(ByRef administratie As objAdministratie)
        Dim inhoudBestand As String = ""
        Try
            Fase = 763
            ErBnaam = ""

            ErBnaam = administratie.directory & "\" & administratie.nummer & "wg.dat"
            Using inLezen As New IO.StreamReader(ErBnaam)
                For i As Integer = 1 To 46
                    inhoudBestand = inLezen.ReadLine
                Next
            End Using
            If inhoudBestand.IndexOf("dotnet") <> -1 Then administratie.dotNetVersie = True
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesWgEmdexForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfReserveringenForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 765
            ErBnaam = ""

            ' The writers share this target rule. A new administration, or one without
            ' nieuwNummer, uses nummer for both folder and file prefix; otherwise nieuwNummer is
            ' used. For nummer 0012 and nieuwNummer 0040, the target is Pad &
            ' "0040\0040reser.dat".
            If administratie.nieuw Then
                'nieuwe administratie
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "reser.dat"
            ElseIf administratie.nieuwNummer = Nothing Then
                'bestaande dotnet administratie met hetzelfde administratienummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "reser.dat"
            Else
                'bestaande dotnet administratie met nieuw administratienummer
                ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "reser.dat"
            End If

            ' Writes the 270 values in the same order LeesReserveringenForImport reads them, each
            ' wrapped in quotes again. StreamWriter(path) overwrites the file and writes UTF-8
            ' without a byte-order mark, so a file read as ANSI comes out as UTF-8.
            Using outSchrijven As New IO.StreamWriter(ErBnaam)
                For i As Integer = 1 To 9
                    For j As Integer = 1 To 30
                        outSchrijven.WriteLine(Chr(34) & ResStam(i, j) & Chr(34))
                    Next
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfReserveringenForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfLogosForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 765
            ErBnaam = ""

            Dim werkfolder As String
            ' Picks the destination folder with the same nummer/nieuwNummer rule as the other
            ' writers.
            If administratie.nieuw Then
                ' nieuwe administratie
                werkfolder = Pad & administratie.nummer & "\"
            ElseIf administratie.nieuwNummer = Nothing Then
                werkfolder = Pad & administratie.nummer & "\"
            Else
                ' administratienummer is gewijzigd
                ' nieuwe administratie aanmaken met nieuw administratienummer.
                werkfolder = Pad & administratie.nieuwNummer & "\"
            End If

            ' Logo Alle .jpg bestanden naar de nieuwe map kopieren
            ' ------------------------------------------------------------------------
            ' Zet de bestanden in de CurrentDirectory in een directoryInfo-tabel.
            Dim maakDir As New System.IO.DirectoryInfo(administratie.directory)
            ' met de GetFiles-methode worden alle voldoende bestanden verkregen en in een FIleInfo-tabel gezet.
            Dim bron As System.IO.FileInfo() = maakDir.GetFiles("*.jpg")
            Dim bestand As System.IO.FileInfo
            ' kopieer alle bestanden
            For Each bestand In bron
                ' Each match of *.jpg in the source folder is copied, overwriting any file of the
                ' same name. File.Copy does not create the destination folder, so it must already
                ' exist. A failed copy ends the loop, and the copies made before it remain.
                System.IO.File.Copy(bestand.FullName, werkfolder & bestand.Name, True)
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfLogosForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfWerkGeverForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 622
            If administratie.nieuw Then
                'nieuwe administratie
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "wg.dat"
            ElseIf administratie.nieuwNummer = Nothing Then
                'bestaande dotnet administratie met hetzelfde administratienummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "wg.dat"
            Else
                'bestaande dotnet administratie met nieuw administratienummer
                ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "wg.dat"
            End If

            ' Writes importGegevens(1..950) as quoted lines and overwrites wg.dat, so
            ' importGegevens must be filled before this runs.
            Using outSchrijven As New IO.StreamWriter(ErBnaam)
                For i As Integer = 1 To 950
                    outSchrijven.WriteLine(Chr(34) & importGegevens(i) & Chr(34))
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfWerkGeverForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfGrootboekForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 767
            ErBnaam = ""
            Dim bestemmingsMap As String

            ' bronbestand
            ErBnaam = administratie.directory & "\" & administratie.nummer & "grt.dat"
            ' Nothing is written when the source ledger file is missing.
            If Not IO.File.Exists(ErBnaam) Then Exit Sub
            ' kijk of grootboek conform CAO is opgebouwd voor dotnet. Zo ja, dan wordt grootboek niet geconverteerd.
            ' Zo nee? dan overschrijven.
            If administratie.dotNetVersie = False Then
                ' The array has 101 slots, but only 0 to 99 are read and written.
                Dim grootboekRegels(100) As String
                ' lezen bronbestand
                Using inLezen As New IO.StreamReader(ErBnaam, System.Text.Encoding.Default, True)
                    For i = 0 To 99
                        ' Fase holds the current line index, so a failing read leaves that index
                        ' in Fase.
                        Fase = i
                        grootboekRegels(i) = inLezen.ReadLine.Replace(Chr(34), "")
                    Next
                    inLezen.Close()
                End Using
                If administratie.nieuw Then
                    'nieuwe administratie
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                Else
                    'bestaande dotnet administratie met nieuw administratienummer
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "grt.dat"
                End If
                'samengesteld grootboek wegschrijven
                Using outSchrijven As New IO.StreamWriter(ErBnaam)
                    For i As Integer = 0 To 99
                        outSchrijven.WriteLine(Chr(34) & grootboekRegels(i) & Chr(34))
                    Next
                End Using
            Else
                ' grootboek gewoon kopiëren in dotNet administratie
                If administratie.nieuw Then
                    'nieuwe administratie
                    bestemmingsMap = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                ElseIf administratie.nieuwNummer = Nothing Then
                    'bestaande dotnet administratie met hetzelfde administratienummer
                    bestemmingsMap = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                Else
                    'bestaande dotnet administratie met nieuw administratienummer
                    bestemmingsMap = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "grt.dat"
                End If

                ' grootboek kopiëren
                IO.File.Copy(ErBnaam, bestemmingsMap, True)
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfGrootboekForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfLoonCodesForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 773

            If administratie.nieuw Then
                ' nieuwe administratie
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "lk.dat"
            ElseIf administratie.nieuwNummer = Nothing Then
                ' bestaande dotnet administratie met hetzelfde administratienummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "lk.dat"
            Else
                ' bestaande dotnet administratie met nieuw administratienummer
                ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "lk.dat"
            End If

            ' Writes 100 rows from LK(1..8, 0..99), each as eight quoted fields joined by
            ' semicolons, such as "056";"V";"1.16";"0.22";"0.00";"0";"0.00";"0.00".
            Using outSchrijven As New IO.StreamWriter(ErBnaam)
                For i = 0 To 99
                    outSchrijven.WriteLine(
                         Chr(34) & LK(1, i) & Chr(34) & ";" &
                         Chr(34) & LK(2, i) & Chr(34) & ";" &
                         Chr(34) & LK(3, i) & Chr(34) & ";" &
                         Chr(34) & LK(4, i) & Chr(34) & ";" &
                         Chr(34) & LK(5, i) & Chr(34) & ";" &
                         Chr(34) & LK(6, i) & Chr(34) & ";" &
                         Chr(34) & LK(7, i) & Chr(34) & ";" &
                         Chr(34) & LK(8, i) & Chr(34))
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfLoonCodesForImport"
            ErPres()
        End Try
    End Sub

    Public Sub LeesSlipFileForImport(ByVal administratie As objAdministratie, ByVal werknemer As objWerknemer)
        Try
            Dim i As Integer
            Fase = 5
            ' LeesSlipFileIA loads the slip file into lsf. Then each row from 0 to lsfLaatste
            ' whose column 0 holds "STARTSLIP" adds one to aantalBoekingen.
            LeesSlipFileIA(administratie.nummer, werknemer.nummer)
            For i = 0 To lsfLaatste
                If lsf(i, 0) = "STARTSLIP" Then
                    aantalBoekingen += 1
                End If
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesSlipFileForImport"
            'fix voor SLP255
            If Fase = 5 Then
                Err.Clear()
                lsf(1, 1) = "LEEG"
                lsfLaatste = 0
            Else
                ErPres()
            End If
        End Try
    End Sub

    Public Function LeesSlipFileIA(ByVal strLocWgNr As String, _
                               ByVal strLocEmpnr As String) As Boolean
        Dim k As Int32
        Dim m As Int32
        Dim stukken() As String
        Dim onderdeel As Integer
        Dim werk1 As Integer
        Dim werk2 As Integer

        Try
            Fase = 0
            ErBnaam = strLocWgNr
            BoeknEind = False

            'lege rijen vullen, start rij=1
            Fase = 3
            ' Clears rows 0 to 10000 and columns 0 to 15, so no cell from a previous employee
            ' survives into this one.
            For m = 0 To 10000
                For k = 0 To 15
                    lsf(m, k) = ""
                Next
            Next

            'negeren dat de oude entree een slip zonder datum heeft
            Fase = 5
            ' The path is built from importSettings.bron, not from administratie.directory. For
            ' employer 0012 and employee 7, it is bron & "0012\0012SL7.dat".
            ErBnaam = importSettings.bron & strLocWgNr & "\" & strLocWgNr & "SL" & strLocEmpnr & ".dat"

            ' A missing file leaves lsf(1,1) = "LEEG" and lsfLaatste = 1, and the function returns
            ' False.
            If IO.File.Exists(ErBnaam) = False Then
                ' de werknemer heeft geen boekingen
                lsf(1, 1) = "LEEG"
                lsfLaatste = 1
                Return False
            End If
            Using inLezen = New FileIO.TextFieldParser(ErBnaam)
                Fase = 6
                With inLezen
                    .TextFieldType = FileIO.FieldType.Delimited
                    ' Fields are split on commas when ditJaar is 2016 and on semicolons in all
                    ' other years.
                    If ditJaar = 2016 Then
                        .Delimiters = New String() {","}
                    Else
                        .Delimiters = New String() {";"}
                    End If
                    Try
                        ' Each record fills row werk2, counted from 1, with its fields in columns
                        ' from 1; column 0 stays "". A first record "STARTSLIP";"01" gives
                        ' lsf(1,1) = "STARTSLIP" and lsf(1,2) = "01". The Replace removes any
                        ' quote the parser left inside a field.
                        Do While Not (.EndOfData)
                            stukken = .ReadFields()
                            werk2 += 1
                            For onderdeel = 0 To stukken.Length - 1
                                werk1 += 1
                                ' ErBnaam is overwritten with "column= row", so after an error it
                                ' names the cell being stored.
                                ErBnaam = werk1.ToString & "= " & werk2.ToString
                                lsf(werk2, werk1) = stukken(onderdeel).Replace(Chr(34), "")
                            Next
                            werk1 = 0
                        Loop
                        ' lsfLaatste becomes the record count only after the whole file is read;
                        ' when reading fails, the value set by an earlier call remains.
                        lsfLaatste = werk2
                    Catch ex As FileIO.MalformedLineException
                        ' A MalformedLineException adds " malformed" to the position already in
                        ' ErBnaam and returns False.
                        ErBnaam = ErBnaam & " malformed"
                        ErModule = "ImpAdm - LeesSlipFile"
                        ErPres()
                        Return False
                    Catch ex As Exception
                        ErModule = "ImpAdm - LeesSlipFile"
                        ErPres()
                        Return False
                    End Try
                End With
            End Using
            Return True
        Catch ex As Exception
            ErModule = "ImpAdmGeneral - LeesSlipFileIA"
            ErPres()
            Return False
        End Try
    End Function

    Sub LeesLoonCodeWnForImport(ByVal administratie As objAdministratie, ByVal werkNemer As objWerknemer)
        Try
            Fase = 731
            ErBnaam = administratie.directory & "\" & administratie.nummer & "lk" & werkNemer.nummer & ".dat"

            Dim Ans As String
            Dim teller As Integer = 0
            ' Clears the first 120 elements of Wlk in storage order before reading.
            Array.Clear(Wlk, 0, 120)

            If IO.File.Exists(ErBnaam) = True Then
                Using inLezen As New IO.StreamReader(ErBnaam)
                    ' Up to 30 slots are filled. A non-empty line fills Wlk(1,i) and the following
                    ' line fills Wlk(2,i), while an empty line uses up slot i without reading a
                    ' value line. So lines A1, 5, (empty), B2, 7 give slots 1 and 3 and WlkLaatste
                    ' 2, which counts filled slots, not the highest index. A code line without a
                    ' following value line makes Replace throw, and WlkLaatste is not updated.
                    For i As Int32 = 1 To 30
                        Ans = inLezen.ReadLine
                        If Ans IsNot Nothing Then
                            Ans = Ans.Replace(Chr(34), "")
                            If Ans.Length <> 0 Then
                                Wlk(1, i) = Ans
                                Wlk(2, i) = inLezen.ReadLine.Replace(Chr(34), "")
                                teller += 1
                            End If
                        End If
                    Next
                End Using
                WlkLaatste = teller
            Else
                WlkLaatste = 0
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesLoonCodeWnForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfLoonCodesWnForImport(ByVal administratie As objAdministratie, ByVal werkNemer As objWerknemer)
        Try
            Fase = 733

            ' The per-employee target is checked in this order: a new administration, then a new
            ' administration number (which keeps the employee's old number), then a new employee,
            ' else the employee's nieuwNummer. Administration 0012 with no new number and employee
            ' 7 renumbered to 9 gives Pad & "0012\0012LK9.dat".
            If administratie.nieuw Then
                ' nieuwe administratie
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK" & werkNemer.nummer & ".dat"
            ElseIf administratie.nieuwNummer <> Nothing Then
                ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "LK" & werkNemer.nummer & ".dat"
            ElseIf werkNemer.nieuw Then
                ' bestaande dotnet administratie met hetzelfde administratienummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK" & werkNemer.nummer & ".dat"
            Else
                ' bestaande dotnet administratie met nieuw werknemerummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK" & werkNemer.nieuwNummer & ".dat"
            End If

            ' Writes all 30 slots as 60 quoted lines, in the layout LeesLoonCodeWnForImport reads,
            ' whatever WlkLaatste holds; empty slots come out as pairs of "".
            Using outSchrijven As New IO.StreamWriter(ErBnaam)
                For i As Integer = 1 To 30
                    outSchrijven.WriteLine(Chr(34) & Wlk(1, i) & Chr(34))
                    outSchrijven.WriteLine(Chr(34) & Wlk(2, i) & Chr(34))
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfLoonCodesWnForImport"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfWerkNemerForImport(ByVal administratie As objAdministratie, ByVal werkNemer As objWerknemer)
        Try
            Fase = 716

            ' Uses the same target rule as SchrijfLoonCodesWnForImport and sets WgNr and EmpNr to
            ' the numbers that appear in the path.
            If administratie.nieuw Then
                ' nieuwe administratie
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "EM" & werkNemer.nummer & ".dat"
                WgNr = administratie.nummer
                EmpNr = werkNemer.nummer
            ElseIf administratie.nieuwNummer <> Nothing Then
                ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "EM" & werkNemer.nummer & ".dat"
                WgNr = administratie.nieuwNummer
                EmpNr = werkNemer.nummer
            ElseIf werkNemer.nieuw Then
                ' bestaande dotnet administratie met hetzelfde administratienummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "EM" & werkNemer.nummer & ".dat"
                WgNr = administratie.nummer
                EmpNr = werkNemer.nummer
            Else
                ' bestaande dotnet administratie met nieuw werknemerummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "EM" & werkNemer.nieuwNummer & ".dat"
                WgNr = administratie.nummer
                EmpNr = werkNemer.nieuwNummer
            End If

            ' SchrijfEmpStam is called only after ErBnaam, WgNr and EmpNr have been set for the
            ' target.
            SchrijfEmpStam()
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - SchrijfWerkNemerForImport"
            ErPres()
        End Try
    End Sub

    Public Sub LeesSchrijfWerkkostenRegelingForImport(ByVal administratie As objAdministratie)
        Try
            Fase = 7435
            ErBnaam = ""
            Dim regel As Integer
            Dim inLezen As IO.StreamReader
            Dim outSchrijven As IO.StreamWriter

            ' The WKR.dat file that is read is the one at the destination, not in the source
            ' administration.
            If administratie.nieuw Then
                'nieuwe administratie
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "WKR.dat"
            ElseIf administratie.nieuwNummer = Nothing Then
                'bestaande dotnet administratie met hetzelfde administratienummer
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "WKR.dat"
            Else
                'bestaande dotnet administratie met nieuw administratienummer
                ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "WKR.dat"
            End If

            ' Each line loses its outer quotes and is split on the three-character sequence
            ' quote-comma-quote, so "a","b","c" becomes a, b, c in wkr(regel, 1..3). A line
            ' shorter than two characters, or with fewer than three fields, throws before the
            ' Delete, so the file stays in place.
            If IO.File.Exists(ErBnaam) = True Then
                ' als bestand aanwezig is: eerst inlezen en dan weggooien.
                inLezen = New IO.StreamReader(ErBnaam)
                Using inLezen
                    Do While Not (inLezen.EndOfStream)
                        regel += 1
                        Dim lijn As String = inLezen.ReadLine
                        Dim velden() As String = lijn.Substring(1, lijn.Length - 2).Split(New String() {Chr(34) & "," & Chr(34)}, StringSplitOptions.None)
                        wkr(regel, 1) = velden(0)
                        wkr(regel, 2) = velden(1)
                        wkr(regel, 3) = velden(2)
                    Loop
                End Using
                ' The file is deleted and then created again with the merged rows.
                IO.File.Delete(ErBnaam)
            Else
                ' With no existing file, rows 1 to 10 of the module-level wkr array are written as
                ' they stand.
                regel = 10
            End If

            ' Double.ToString follows the current culture, so the decimal separator depends on
            ' machine settings. If the existing file had a single line, regel is 1 and row 2 is
            ' never written.
            If importSettings.importJaarloon Then
                wkr(2, 1) = wkrWit.ToString
                wkr(2, 2) = wkrGroen.ToString
            Else
                ' ontbrekende waarde aanvullen
                wkr(2, 1) = ""
                wkr(2, 2) = ""
            End If

            ' Nu wegschrijven bestand
            outSchrijven = New IO.StreamWriter(ErBnaam)
            Using outSchrijven
                ' The row count is the number of lines read, or 10 when there was no file.
                For i As Int32 = 1 To regel
                    outSchrijven.WriteLine(Chr(34) & wkr(i, 1) & Chr(34) & "," & Chr(34) _
                                           & wkr(i, 2) & Chr(34) & "," & Chr(34) _
                                           & wkr(i, 3) & Chr(34))
                Next
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesSchrijfWerkkostenRegelingForImport"
            ErPres()
        End Try
    End Sub

    Public Sub LeesDagenFixForImport()
        Try
            Fase = 738
            ErBnaam = ""

            Dim inLezen As IO.StreamReader
            Dim teller As Integer

            ' Stores every line of DAGEN.FIX, quotes removed, in DagenFix from index 1; the line
            ' count is not kept. A missing file ends in the Catch.
            ErBnaam = Pad & "DAGEN.FIX"
            Fase = 21
            inLezen = New IO.StreamReader(ErBnaam)
            Using inLezen
                Do While Not (inLezen.EndOfStream)
                    teller += 1
                    DagenFix(teller) = inLezen.ReadLine.Replace(Chr(34), "")
                Loop
            End Using
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - LeesDagenFixForImport"
            ErPres()
        End Try

    End Sub

    Public Function CheckGeboorteDatum() As Boolean
        Try
            Fase = 743
            ErBnaam = ""
            Dim datum As Date
            ' Returns whatever ConvertToDate yields for Emp(10) with the mask "00/00/0000"; an
            ' exception returns False.
            If ConvertToDate(Emp(10), datum, "00/00/0000", False, "") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - CheckGeboorteDatum"
            ErPres()
            Return False
        End Try
    End Function

    Public Function CheckIfWerknemerUitDienst() As Boolean
        Dim jaar As String
        Try
            Fase = 745
            ErBnaam = ""
            ' Only when Emp(18) is "1" are the last four characters of Emp(19) compared with
            ' instellingen.boekJaar. "31/12/2016" against "2017" returns True; a date ending in
            ' 2017 returns False. An Emp(19) shorter than four characters throws, and the Catch
            ' returns False.
            If Emp(18) = "1" Then ' Direkt if Uitdienst=True, dan wel loon boeken
                jaar = Emp(19).Substring(Emp(19).Length - 4, 4)
                If jaar < instellingen.boekJaar Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "ElvoTo - ImpAdmGeneral - CloseForm"
            ErPres()
            Return False
        End Try
    End Function

    Public Sub SelecteerGebruikersAdministratie(ByRef administratie As objAdministratie)
        Try
            Fase = 747
            ErBnaam = ""

            ' Every employee in the list is marked selected; none is deselected.
            For Each werknemer As objWerknemer In administratie.listWerknemers
                werknemer.userSelected = True
            Next
        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleWerkGevers - SelecteerGebruikersAdministratie"
            ErPres()
        End Try
    End Sub


    Public Sub IrPris()
        Try
            Dim meldText As String
            ' Reads the Visual Basic Err object, which a VB Catch block sets. Numbers 7, 372, 57,
            ' 61, 68, 70, 71, 75 and 380 get their own advice text, and every other number gets
            ' the generic text. Chr(13) separates the lines.
            If Err.Number = 7 Or Err.Number = 372 Then
                meldText = "Err. " & Str(Err.Number) & " .Er zijn onvoldoende systeembronnen beschikbaar om dit programma te starten."
                meldText += Chr(13)
                meldText += "Sluit de pc en start haar opnieuw op."
            ElseIf Err.Number = 57 Then
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Deze fout geeft aan dat niet gecommuniceerd kan worden met bijvoorbeeld een diskettepoort of cd-rom."
                meldText += Chr(13)
                meldText += "Probeer een andere diskette of andere cd of maak de cd schoon of vraag een nieuwe aan."
                meldText += Chr(13)
                meldText += "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 61 Then
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Deze fout geeft aan dat de disk of diskette vol is."
                meldText += Chr(13)
                meldText += "Probeer een andere diskette."
                meldText += Chr(13)
                meldText += "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 68 Then
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Deze fout geeft aan dat de logische eenheid (=A of C enz.) niet beschikbaar is."
                meldText += Chr(13)
                meldText += "Probeer een andere logische eenheid."
                meldText += Chr(13)
                meldText += "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 70 Then
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Deze fout geeft aan dat geen toegang verkregen wordt. Dit kan veroorzaakt worden door bijvoorbeeld:"
                meldText += Chr(13)
                meldText += "Het linker-onder-hokje van een diskette open is."
                meldText += Chr(13)
                meldText += "Een bestand door een ander reeds in gebruik is."
                meldText += Chr(13)
                meldText += "U geen rechten heeft op dit gebied/bestand."
                meldText += Chr(13)
                meldText += "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 71 Then
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Deze fout geeft aan dat de disk niet klaar is."
                meldText += Chr(13)
                meldText += "Controleer of de diskette of cd er in zit en het station naar behoren functioneert."
                meldText += Chr(13)
                meldText += "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 75 Then
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Deze fout geeft aan dat geen toegang verkregen wordt tot een pad of bestand."
                meldText += Chr(13)
                meldText += "Sluit uw PC af en start haar opnieuw op. Doe deze module daarna nog eens."
            ElseIf Err.Number = 380 Then
                meldText = "Er is een onverwachte fout opgetreden. Dit onderdeel wordt afgesloten."
                meldText += Chr(13)
                meldText += "Dit kan liggen aan een printerinstelling. Ga eerst naar menu Instellingen > Printer (standaard) en stel de printer in. "
                meldText += Chr(13)
                meldText += "Probeer daarna Beheer > Reorganiseren Bestanden."
            Else
                meldText = "Er is een onverwachte fout opgetreden."
                meldText += Chr(13)
                meldText += "Dit programma-onderdeel wordt afgesloten. Probeer eerst via BEHEER - REORGANISEREN BESTANDEN of daarmee het probleem wordt opgelost."
            End If
            ' Appends the helpdesk note, then Err.Number and Err.Description, ErModule, Fise,
            ' ErBnaam and instellingen.versieNummer.
            meldText += Chr(13)
            meldText += Chr(13)
            meldText += "Als deze foutmelding blijft komen neem dan kontakt op met de helpdesk en zorg dat u onderstaande gegevens beschikbaar hebt."
            meldText += Chr(13)
            meldText = meldText & "Fout       : " & Str(Err.Number) & " : " & Err.Description
            meldText += Chr(13)
            meldText = meldText & "Module  : " & ErModule
            meldText += Chr(13)
            meldText = meldText & "Fase      : " & Str(Fise)
            meldText += Chr(13)
            meldText = meldText & "Bestand : " & ErBnaam
            meldText += Chr(13)
            meldText = meldText & "Versie  : " & instellingen.versieNummer
            meldText += Chr(13)
            MessageBox.Show(meldText, "LogiSal DN Foutmelding")
            ' The application exits once the message box is closed. If building or showing the
            ' message throws, the Catch shows only ex.Message and Application.Exit is never
            ' reached.
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Module
