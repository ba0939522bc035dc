''' <summary>
''' Eén werknemer in de notitieprint: stamgegevens als tekst en zijn notities.
''' </summary>
Public Class objNotitiesWerkNemer
    Public werkNemerNummer As String
    Public werkNemerNaam As String
    Public werkNemerGeslacht As String
    Public werkNemerAfdeling As String
    Public werkNemerBsn As String
    Public werkNemerGeboortedatum As String
    Public werkNemerInDienst As String
    Public werkNemerUitDienst As String
    Public werkNemerOntslag As String
    Public werkNemerOpmerkingen As String
    Public werkNemerOpmerkingenBereken As String
End Class
