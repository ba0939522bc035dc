Imports System.Math
Imports System.IO
Imports System.Text
Imports System.IO.File
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Groups the employee card values as strings plus three Booleans; as a Structure, assigning it
''' copies every field, so changes to a copy never reach the original.
''' </summary>
Public Structure StamKaartGegevens
    Dim naamWn As String
    Dim dienstVerband As String
    Dim invloedVerzekeringsPlicht As String
    Dim caoCode As String
    Dim arbeidsPatroon As String
    Dim codeLagerLoon As String
    Dim duurContract As String
    Dim vrijstelling55Plus As Boolean
    Dim premieKortingUitkGerechtigde As Boolean
    Dim premieKortingJongere As Boolean
    Dim lkv As String
    Dim arbeidsGehandicaptenKorting As String
    Dim autoVanDeZaak As String
    Dim loonHeffingsKorting As String
    Dim tabelPeriode As String
End Structure

Module WerknemerGeneral
    ''' <summary>
    ''' VB array bounds are upper indexes: OriWlk holds 3 by 31 strings, while CumEmp and TydEmp
    ''' hold 212 strings each, indexes 0 to 211.
    ''' </summary>
    Public OriWlk(2, 30) As String
    Public CumEmp(211) As String
    Public TydEmp(211) As String
    Public AW As Integer
    Public NweEmp As Boolean
    Public ZFgrens As Double
    Public WGnaam As String
    Public ArbeidsVerhouding2 As Boolean
    Public AV2Emp As String
    Public AV2Wg As String
    Public TabNr As Integer
    Public VolgEmp As String
    Public UnloadStopper As Boolean
    Public AllesNaarVPmeld As Boolean
    Public OpslNweEmp As Boolean
    Public WnHoogsteNieuwe As Integer
    Public roosterUren As Double
    Public roosterDagen As Integer
    Public TG As Integer
    Public Messkop As String
    Public Messbody As String
    Public Antw As DialogResult
    Public SectorGrBlPl As Boolean
    Public StatusImport As Boolean
    Public quitingApplication As Boolean = False
    Public Landen As New List(Of String)
    Public Sub SluitWerkNemer()
        Try
            ' Fase and ErBnaam are set before the work so that, if an exception is caught, they
            ' hold the step and file current at that moment.
            Fase = 0
            ErBnaam = ""
            ModuleUitLijst("Werknemer")

            ' Only when multiUser equals this exact string are the last-opened and ordering
            ' choices copied into gebruiker; otherwise gebruiker is written as it already stands.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            ' Runs in both cases and after the copy, so the saved record includes the values
            ' copied above.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - SluitWerkNemer"
            ErPres()
        End Try
    End Sub

    Public Sub LeesLandenFix()

        Try
            Fase = 0
            ' ErBnaam also serves as the path opened below; Pad is joined to landen.fix with no
            ' separator added, so Pad must already end with one.
            ErBnaam = GeneralFunctions.Pad & "landen.fix"

            Fase = 6
            Using oLees As New System.IO.StreamReader(ErBnaam, System.Text.Encoding.UTF7)
                While oLees.EndOfStream = False
                    ' Every double quote is removed from each line before it is appended; Landen
                    ' is not cleared first, so a second call adds each country again, and a read
                    ' that fails part way keeps the lines already added.
                    Landen.Add(oLees.ReadLine.Replace("""", ""))
                End While
            End Using

        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - LeesLandenFix"
            ErPres()
        End Try
    End Sub

End Module
