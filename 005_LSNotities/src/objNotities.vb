''' <summary>
''' De inhoud van de notitieprint: de werkgever met zijn meldingen en notities, en de werknemers.
''' </summary>
Public Class objNotities
    Public header As String
    Public werkGever As String
    Public meldingBereken As String
    Public meldingNieuweWerkNemer As String
    Public notitiesWerkGever As String
    Public notitiesWerkNemers As New List(Of objNotitiesWerkNemer)
End Class
