Partial Public Module GeneralFunctions
    ''' <summary>Het antwoord op de laatste MsgBox (004, 011, 015, 016, 018).</summary>
    Public Resp As MsgBoxResult
    ''' <summary>Regels van een ingelezen XML-bestand (aangiften), vanaf 1.</summary>
    Public Ber(10000) As String
    ''' <summary>Laatste gevulde regel van Ber().</summary>
    Public BerLaatste As Integer
    ''' <summary>The office's customer number; with WgNr it names the company in the self-service portal.</summary>
    Public LogiKlantnr As String = ""
    Public Oude As String = ""
    Public Getal As Double
    Public Fout As Integer
    Public EmpNaam As String = ""
    Public SV(30) As String
    Public TC As String = ""
    Public CBO As Integer
    Public FN As Integer
    Public emailGemaakt As Boolean
    Private bhpLijst As List(Of String)
    Private bhpWgNr As String

    ''' <summary>
    ''' De exportinstellingen (boekhoudpakket) van werkgever WgNr, gelezen zodra Pad of WgNr wijzigt: regel n van
    ''' Pad\NNN\NNNbhp.dat in BHP(n). Zonder bestand: 1 = "Geen" (geen pakket), 2 = "" (exportbestand),
    ''' 3-15 = "0".
    ''' </summary>
    Public ReadOnly Property BHP As List(Of String)
        Get
            If bhpLijst Is Nothing OrElse bhpWgNr <> Pad & WgNr Then
                bhpWgNr = Pad & WgNr
                bhpLijst = New List(Of String) From {"", "Geen", ""}
                bhpLijst.AddRange(Enumerable.Repeat("0", 13))
                Dim bestand As String = Pad & WgNr & "\" & WgNr & "bhp.dat"
                If IO.File.Exists(bestand) Then
                    Dim regels() As String = LeesRegels(bestand)
                    For i As Integer = 0 To Math.Min(regels.Length, 15) - 1
                        bhpLijst(i + 1) = regels(i)
                    Next
                End If
            End If
            Return bhpLijst
        End Get
    End Property

    ''' <summary>Zonder licentiesleutel draait LogiSal als demoversie.</summary>
    Public ReadOnly Property DemoVersie As Boolean
        Get
            Return String.IsNullOrWhiteSpace(instellingen.sleutel)
        End Get
    End Property
End Module
