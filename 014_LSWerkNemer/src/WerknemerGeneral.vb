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

    Public OriEmp(211) As String
    Public LI As String = "LogiSal"
    Public VPCodeAard As Integer

    ''' <summary>Elfproef van een BSN (punten tellen niet mee, korter dan 9 cijfers krijgt voorloopnullen).</summary>
    Public Function CheckBSNNummer(ByVal bsn As String, ByVal melden As Boolean) As Boolean
        Dim som As Integer
        Try
            Fase = 0
            ErBnaam = ""
            Dim c As String = New String(If(bsn, "").Where(AddressOf Char.IsDigit).ToArray).PadLeft(9, "0"c)
            If c.Length = 9 AndAlso c <> "000000000" Then
                For i As Integer = 0 To 7
                    som += (9 - i) * CInt(c.Substring(i, 1))
                Next
                If (som - CInt(c.Substring(8, 1))) Mod 11 = 0 Then Return True
            End If
            If melden Then MessageBox.Show("Het BSN " & bsn & " is niet juist.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - CheckBSNNummer"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>De leeftijd in hele jaren op peilDatum; False als geboorteDatum geen datum is.</summary>
    Public Function BerekenLeefTijd(ByVal geboorteDatum As String, ByVal peilDatum As Date, ByRef leeftijd As Integer) As Boolean
        If Not IsDatum(geboorteDatum) Then Return False
        leeftijd = LeeftijdOpDatum(geboorteDatum, peilDatum.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture))
        Return True
    End Function

    ''' <summary>Leest een web-importbestand (XML) regel voor regel in Ber(1..BerLaatste).</summary>
    Public Sub LeesWebImport(ByVal bestand As String)
        Try
            Fase = 0
            ErBnaam = bestand
            BerLaatste = 0
            For Each regel As String In File.ReadAllLines(bestand)
                BerLaatste += 1
                Ber(BerLaatste) = regel.Trim
            Next
        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - LeesWebImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Het vast overeengekomen jaarloon: het schaalsalaris naar rato van de uren per week (WG(18) is voltijd), anders
    ''' de looncodes die salarisdeel zijn (LK(4) begint met "1"), maal de tijdvakken per jaar van Emp(90); met
    ''' zwVerzekerd (pensioen Zorg en Welzijn) telt de vakantietoeslag van 8% mee.
    ''' </summary>
    Public Function BerekenVastOvereengekomenLoon(ByVal uren As Double, ByVal schaal As Double, ByVal zwVerzekerd As Boolean, ByVal decimalen As Integer) As String
        Dim loon As Double
        Try
            Fase = 0
            ErBnaam = ""
            If schaal > 0 And Val(WG(18)) > 0 Then
                loon = schaal * uren / Val(WG(18))
            Else
                For i As Integer = 1 To WlkLaatste
                    If Strings.Left(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 1) = "1" Then loon += Val(Wlk(2, i))
                Next
            End If
            loon *= {12, 52, 13, 4, 261, 1}(Math.Min(Math.Max(ConvertToInt32(Emp(90)), 0), 5))
            If zwVerzekerd Then loon *= 1.08
            Return DoubleToDecs(Math.Round(loon, decimalen), decimalen)
        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - BerekenVastOvereengekomenLoon"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Zet werknemer EmpNr van werkgever WgNr klaar voor VPmeld/Plato in de map WG(45), als één regel met velden
    ''' gescheiden door ";": het persoonsbestand VP(wg)(emp).txt, of met melding de melding sociale verzekering
    ''' MSV(wg)(emp).txt met daarachter de aard (VPCodeAard) en J/N voor gelijk verzenden.
    ''' </summary>
    Public Sub VPMeldSchrijven(ByVal melding As Boolean, ByVal verzenden As Boolean)
        Try
            Fase = 0
            Dim velden As New List(Of String) From {WgNr, EmpNr, Emp(1).Trim, Emp(2).Trim, Emp(30).Trim, Emp(9), Emp(10), Emp(3), Emp(4), Emp(5), Emp(6), Emp(14), Emp(19)}
            If melding Then velden.AddRange({VPCodeAard.ToString, If(verzenden, "J", "N")})
            ErBnaam = WG(45).TrimEnd("\"c) & "\" & If(melding, "MSV", "VP") & WgNr & EmpNr & ".txt"
            File.WriteAllText(ErBnaam, String.Join(";", velden) & vbCrLf)
        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - VPMeldSchrijven"
            ErPres()
        End Try
    End Sub
End Module
