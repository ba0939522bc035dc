Imports System.IO

''' <summary>
''' De gedeelde functies en globale gegevens van alle LogiSal-programma's.
''' </summary>
Partial Public Module GeneralFunctions
    Public Fase As Integer
    Public ErBnaam As String = ""
    Public ErModule As String = ""
    Public Pad As String = ""
    Public applicationTitle As String = "LogiSal"
    Public instellingen As New objInstellingen
    Public gebruiker As New objUser
    Public StarterAlGedaan As Boolean
    Public quitingApplication As Boolean
    Public EmpLaatste As Integer

    ''' <summary>Meldt een fout met fase, bestand en module.</summary>
    Public Sub ErPres()
        Dim melding As String = "Er is een fout opgetreden." & vbCrLf & "Module: " & ErModule & vbCrLf & "Fase: " & Fase.ToString
        If ErBnaam <> "" Then melding &= vbCrLf & "Bestand: " & ErBnaam
        If Err.Description <> "" Then melding &= vbCrLf & Err.Description
        MessageBox.Show(melding, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>Zet Pad, leest de instellingen (en het boekjaar), bij meerdere gebruikers de gebruiker, algperc.fix (AP) en de werkgeversindex (WGdex).</summary>
    Public Sub StartAltijd()
        Try
            Fase = 1
            Pad = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar
            instellingen.ReadFile()
            ditJaar = ConvertToInt32(instellingen.boekJaar)
            gebruiker.ReadFile(instellingen)
            LeesAlgpercFix()
            If File.Exists(Pad & "dexwg.kop") Then LeesWgDex()
        Catch ex As Exception
            ErModule = "GeneralFunctions - StartAltijd"
            ErPres()
        End Try
    End Sub

    Private afsluitenBezig As Boolean

    ''' <summary>Sluit de vensters, het laatst geopende eerst, zodat hun FormClosing (de vraag om op te slaan) nog met een lopende berichtenlus werkt; blijft er een open (Annuleren), dan stopt het afsluiten en is quitingApplication weer False. Daarna (of bij een modaal venster) Application.Exit. Een aanroep uit FormClosing tijdens het afsluiten doet niets meer (Mono roept dan opnieuw FormClosing aan).</summary>
    Public Sub QuitApplication()
        quitingApplication = True
        If afsluitenBezig Then Exit Sub
        afsluitenBezig = True
        Try
            For Each frm As Form In Application.OpenForms.Cast(Of Form).Reverse.ToArray
                If frm.Modal Then Exit For
                frm.Close()
                If Not frm.IsDisposed AndAlso frm.Visible Then quitingApplication = False : Exit Sub
            Next
            Application.Exit()
        Finally
            afsluitenBezig = False
        End Try
    End Sub

    Public Sub CloseForm(ByVal formNaam As String)
        Dim frm As Form = Application.OpenForms(formNaam)
        If frm IsNot Nothing Then frm.Close()
    End Sub

    Public Function ConvertToInt32(ByVal waarde As Object) As Int32
        Dim getal As Double
        If waarde Is Nothing OrElse Not Double.TryParse(Convert.ToString(waarde, Globalization.CultureInfo.InvariantCulture).Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, getal) Then Return 0
        Return Convert.ToInt32(getal)
    End Function

    ''' <summary>Een getal zoals het in de bestanden staat (met een punt) of, zonder punt, met een decimale komma ("2310,45"); een fout getal geeft 0.</summary>
    Public Function ConvertToDouble(ByVal waarde As Object) As Double
        Dim getal As Double
        Dim tekst As String = Convert.ToString(waarde, Globalization.CultureInfo.InvariantCulture).Trim
        If Not tekst.Contains(".") Then tekst = tekst.Replace(",", ".")
        If Not Double.TryParse(tekst, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, getal) Then Return 0
        Return getal
    End Function

    Public Function ConvertToBoolean(ByVal waarde As Object) As Boolean
        If waarde Is Nothing Then Return False
        Select Case waarde.ToString.Trim.ToUpper
            Case "1", "J", "JA", "TRUE" : Return True
            Case Else : Return False
        End Select
    End Function

    Public Function ConvertToJaNee(ByVal waarde As Object) As String
        Return If(ConvertToBoolean(waarde), "Ja", "Nee")
    End Function

    ''' <summary>Zet een datum "dd/mm/jjjj" om (ook de andere vormen van LeesDatum); een lege of foute datum geeft False.</summary>
    Public Function ConvertToDate(ByVal waarde As String, ByRef datum As Date, Optional ByVal leeg As String = "00/00/0000", Optional ByVal meldFout As Boolean = False, Optional ByVal melding As String = "") As Boolean
        If waarde IsNot Nothing AndAlso waarde.Trim <> leeg AndAlso LeesDatum(waarde, datum) Then Return True
        If meldFout Then MessageBox.Show(melding, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function
End Module
