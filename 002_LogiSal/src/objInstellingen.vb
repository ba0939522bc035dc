' Keeps the LogiSal settings as 23 fields that map one to one onto the lines of instel.kop in Pad.
' ReadFile strips the quotes from each line, pads the list to 23 entries and assigns by position.
' WriteFile writes the fields back in the same order through Waarden, each between quotes. In
' multi-user mode it first copies the four list preferences into the given objUser and writes that
' user's file. Pad must be set before either call, since both build the path from it.
Imports LogiSal.GeneralFunctions
Imports System.IO

''' <summary>
''' De algemene instellingen van LogiSal in Pad &amp; "instel.kop": één waarde tussen aanhalingstekens per regel.
''' </summary>
Public Class objInstellingen
    Public versieNummer As String = ""          'regel 1
    Public naamKantoor As String = ""           'regel 2
    Public sleutel As String = ""               'regel 3
    Public multiUser As String = ""             'regel 4
    Public currentUser As String = ""           'regel 5
    Public werkGeverVolgorde As String = ""     'regel 6
    Public werkGeverLaatstGeopend As String = "" 'regel 7
    Public werkNemerVolgorde As String = ""     'regel 8
    Public werkNemerLaatstGeopend As String = "" 'regel 9
    Public boekJaar As String = ""              'regel 10
    Public smtpMail As String = ""              'regel 11
    Public copieerAdres As String = ""          'regel 12
    Public leeg13 As String = ""                'regel 13
    Public keuzeMenu As String = ""             'regel 14
    Public conversieID As String = ""           'regel 15
    Public opties As String = ""                'regel 16
    Public KnoppenHoofdmenu As String = ""      'regel 17
    Public StartSchermInstelling As String = "" 'regel 18
    Public schermInstelling As String = ""      'regel 19
    Public wachtWoord As String = ""            'regel 20
    Public SlipIDPrinten As String = ""         'regel 21
    Public kleineLicentie As String = ""        'regel 22
    Public printerNaam As String = ""           'regel 23

    ''' <summary>
    ''' This order must match the indexes ReadFile assigns from and the line comments above; a new
    ''' setting needs a place in both.
    ''' </summary>
    Private Function Waarden() As String()
        Return {versieNummer, naamKantoor, sleutel, multiUser, currentUser, werkGeverVolgorde, werkGeverLaatstGeopend,
                werkNemerVolgorde, werkNemerLaatstGeopend, boekJaar, smtpMail, copieerAdres, leeg13, keuzeMenu, conversieID,
                opties, KnoppenHoofdmenu, StartSchermInstelling, schermInstelling, wachtWoord, SlipIDPrinten, kleineLicentie, printerNaam}
    End Function

    Public Sub ReadFile()
        Try
            Fase = 0
            ErBnaam = Pad & "instel.kop"
            Dim r As New List(Of String)
            For Each regel As String In File.ReadAllLines(ErBnaam)
                ' Every double quote in the line is removed, not only the surrounding ones, so a
                ' value containing a quote comes back without it.
                r.Add(regel.Replace("""", "").Trim())
            Next
            ' A shorter file leaves the missing trailing settings empty instead of failing on an
            ' index, and lines after the 23rd are ignored. If the file cannot be read, the Catch
            ' is reached before any field is assigned, so none changes.
            Do While r.Count < 23
                r.Add("")
            Loop
            versieNummer = r(0) : naamKantoor = r(1) : sleutel = r(2) : multiUser = r(3) : currentUser = r(4)
            werkGeverVolgorde = r(5) : werkGeverLaatstGeopend = r(6) : werkNemerVolgorde = r(7) : werkNemerLaatstGeopend = r(8)
            boekJaar = r(9) : smtpMail = r(10) : copieerAdres = r(11) : leeg13 = r(12) : keuzeMenu = r(13) : conversieID = r(14)
            opties = r(15) : KnoppenHoofdmenu = r(16) : StartSchermInstelling = r(17) : schermInstelling = r(18)
            wachtWoord = r(19) : SlipIDPrinten = r(20) : kleineLicentie = r(21) : printerNaam = r(22)
        Catch ex As Exception
            ErModule = "DataClasses - Instellingen - ReadFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>Schrijft de instellingen; bij meerdere gebruikers gaan de lijstvoorkeuren naar het gebruikersbestand.</summary>
    Public Sub WriteFile(ByVal gebruiker As objUser)
        Try
            Fase = 0
            ' This applies only when multiUser holds exactly this value and a user is passed; the
            ' four preferences are still written to instel.kop as well.
            If multiUser = "199959" AndAlso gebruiker IsNot Nothing Then
                gebruiker.werkGeverVolgorde = werkGeverVolgorde
                gebruiker.werkGeverLaatstGeopend = werkGeverLaatstGeopend
                gebruiker.werkNemerVolgorde = werkNemerVolgorde
                gebruiker.werkNemerLaatstGeopend = werkNemerLaatstGeopend
                gebruiker.WriteFile()
            End If
            ErBnaam = Pad & "instel.kop"
            ' StreamWriter overwrites the whole file; if writing fails after the user file was
            ' saved, that file already holds the new preferences.
            Using writer As New StreamWriter(ErBnaam)
                For Each waarde As String In Waarden()
                    writer.WriteLine("""" & waarde & """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "DataClasses - Instellingen - WriteFile"
            ErPres()
        End Try
    End Sub
End Class
