' Holds the looncodes of one employer or of the master table in eight parallel arrays, plus the
' ledger account names, the grondslag names and the flags shared by the looncode forms. The read
' routines choose the employer file or the master file from their argument, and SchrijfLoonCodes
' chooses its file from masterMuteer. Because of this, masterMuteer must match the mode that was
' used for reading, or the codes go to the other file. WgNr must be set before any call for an
' employer. Every routine catches its own exceptions, so a failed read can leave the arrays partly
' filled.
Imports System.IO
Imports LogiSal.GeneralFunctions

''' <summary>
''' De looncodes 100-199 van één werkgever (Pad\NNN\NNNlk.dat) of van de mastertabel (Pad\maslk.fix):
''' slot i = code 100 + i, per regel 8 velden tussen aanhalingstekens, gescheiden door ";".
''' </summary>
Public Module loonCodesGeneral
    ''' <summary>
    ''' LKn(i) holds field n of line i, and slot i is code 100 + i. For example, LK2(5) is field 2
    ''' of code 105.
    ''' </summary>
    Public LK1(99), LK2(99), LK3(99), LK4(99), LK5(99), LK6(99), LK7(99), LK8(99) As String
    ''' <summary>
    ''' Entry k holds line k, so index 0 is not used.
    ''' </summary>
    Public grootBoek(100) As String
    ''' <summary>
    ''' After LeesGrondslagen runs, index 0 is "" and entries 1 to 10 hold the names.
    ''' </summary>
    Public Grondslagen(10) As String
    Public currentLoonCode As Integer
    Public koppeling As Integer
    Public throughCode, gegevensGewijzigd, loonCodeAdvanced, masterMuteer As Boolean
    Public wgNaam As String = ""

    ''' <summary>Het sjabloon van LK4 per soort 00-21.</summary>
    Public ReadOnly Srt() As String = {
        "0000000000NNNNNNNNNNNNNNNRRNNR0", "1111111111JNNNNNNNNNNNNNNRRNN10", "1111111111NJNNNNNNNNNNNNNRRNN10",
        "0000000001NNJNNNNNNNNNNNNRRNN10", "0000000001NNNJNNNNNNNNNNNRRNN10", "1111111111NNNNJNNNNNNNNNNRRNN20",
        "0000000001NNNNNJNNNNNNNNNRRNN20", "0000111001NNNNNNNNNNNNNNNRRNNR0", "0000111001NNNNNNNNNNNNNNNRRNNR1",
        "0000111001NNNNNNJNNNNNNNNRRNNR1", "0000110001NNNNNNNNNNNNNNNRRNNR0", "0000000000NNNNNNNNNNNJNNNRRNNR0",
        "0000000001NNNNNNNNJNNNNNNRRNNR0", "0000000001NNNNNNNNNJNNNNNRRNNR0", "0000111000NNNNNNNNNNNNNNNRRWNR0",
        "0000111001NNNNNNNNNNNNNNJRRNNR0", "0000000000NNNNNNNNNNNNNJNRRNNR0", "0000000001NNNNNNNNNNNNNNNRRNNR0",
        "0000000001NNNNNNNNNNNNNNNRRNNR0", "0000111001NNNNNNNNNNJNNNNRRNNR0", "0000000001NNNNNNNNNNNNNNNRRNNR0",
        "0000000000NNNNNNNNNNNNNNNRRNNR0"}

    Private Function LoonCodeBestand(ByVal master As Boolean) As String
        ' Pad is joined without a separator, so it must end in one. With WgNr "012" the path
        ' becomes Pad & "012\012lk.dat".
        Return If(master, Pad & "maslk.fix", Pad & WgNr & "\" & WgNr & "lk.dat")
    End Function

    ''' <summary>Leest WG() en SectorID; de mastertabel hoort bij geen werkgever.</summary>
    Public Sub LeesWerkgever(ByVal master As Boolean)
        Try
            Fase = 0 : ErBnaam = ""
            If master Then
                ' Clears the employer data and the sector so that nothing is left over from an
                ' employer read earlier.
                Array.Clear(WG, 0, WG.Length)
                SectorID = ""
            Else
                LeesWgStam()
            End If
        Catch ex As Exception
            ErModule = "LoonCodes - loonCodesGeneral - LeesWerkgever" : ErPres()
        End Try
    End Sub

    Public Sub LeesLoonCodes(ByVal master As Boolean)
        Try
            Fase = 0
            ErBnaam = LoonCodeBestand(master)
            ' Exactly 100 lines are read. A shorter file, or a line with fewer than eight fields,
            ' raises an exception that goes to the Catch, and the slots read before that keep
            ' their new values.
            Using lezer As New StreamReader(ErBnaam)
                For i As Integer = 0 To 99
                    ' Fase holds the slot being read when an exception reaches the Catch.
                    Fase = i
                    ' Every quote is removed before the line is split on ";". For example, "A";"B"
                    ' gives A and B.
                    Dim v() As String = lezer.ReadLine.Replace("""", "").Split(";"c)
                    LK1(i) = v(0) : LK2(i) = v(1) : LK3(i) = v(2) : LK4(i) = v(3)
                    LK5(i) = v(4) : LK6(i) = v(5) : LK7(i) = v(6) : LK8(i) = v(7)
                Next
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - loonCodesGeneral - LeesLoonCodes" : ErPres()
        End Try
    End Sub

    ''' <summary>Regel k van het grootboek is rekening k.</summary>
    Public Sub LeesGrootBoek(ByVal master As Boolean)
        Try
            Fase = 0
            ' Chooses the master file or the employer file in the same way as LoonCodeBestand.
            ErBnaam = If(master, Pad & "masgrt.fix", Pad & WgNr & "\" & WgNr & "grt.dat")
            Dim regels() As String = File.ReadAllLines(ErBnaam)
            ' At most 100 lines are used. With a shorter file, the higher entries keep their old
            ' values.
            For i As Integer = 1 To Math.Min(100, regels.Length)
                grootBoek(i) = regels(i - 1).Replace("""", "").Trim
            Next
        Catch ex As Exception
            ErModule = "LoonCodes - loonCodesGeneral - LeesGrootBoek" : ErPres()
        End Try
    End Sub

    ''' <summary>De namen van de grondslagen: uit NNNgrsl.dat van de werkgever waar dat er is.</summary>
    Public Sub LeesGrondslagen()
        Try
            Fase = 0
            ErBnaam = Pad & WgNr & "\" & WgNr & "grsl.dat"
            ' The defaults are restored on every call, so names from another employer do not carry
            ' over.
            Grondslagen = {"", "Loon", "Pensioen", "Grondslag 3", "Grondslag 4", "Heffingsloon", "ZvwLoon", "SvwLoon", "Grondslag 8", "Vakantie", "Netto"}
            ' In master mode, or when the employer has no file, the default names stay.
            If masterMuteer OrElse Not File.Exists(ErBnaam) Then Exit Sub
            Dim regels() As String = File.ReadAllLines(ErBnaam)
            For i As Integer = 1 To Math.Min(10, regels.Length)
                ' A blank line keeps the default name for that slot.
                If regels(i - 1).Replace("""", "").Trim <> "" Then Grondslagen(i) = regels(i - 1).Replace("""", "").Trim
            Next
        Catch ex As Exception
            ErModule = "LoonCodes - loonCodesGeneral - LeesGrondslagen" : ErPres()
        End Try
    End Sub

    Public Sub SchrijfLoonCodes()
        Try
            Fase = 0
            ErBnaam = LoonCodeBestand(masterMuteer)
            ' The file is rewritten from the start.
            Using schrijver As New StreamWriter(ErBnaam)
                For i As Integer = 0 To 99
                    ' Each line is written as eight quoted fields joined by ";", for example
                    ' "A";"B";..., which is the layout LeesLoonCodes reads back.
                    schrijver.WriteLine("""" & String.Join(""";""", {LK1(i), LK2(i), LK3(i), LK4(i), LK5(i), LK6(i), LK7(i), LK8(i)}) & """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - loonCodesGeneral - SchrijfLoonCodes" : ErPres()
        End Try
    End Sub
End Module
