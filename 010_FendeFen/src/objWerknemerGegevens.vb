''' <summary>
''' Eén regel van de betaalstaat (en één post van het Sepa-bestand).
''' </summary>
Public Class objWerknemerGegevens
    Public nummer As String
    Public naam As String
    Public woonPlaats As String
    Public gemaaktOp As String
    Public periode As String
    Public periodeDatum As String
    Public sepaOverslaan As Boolean
    Public iban As String
    Public bic As String
    Public bedrag As String
    Public omschrijving As String
    Public NettoLoon1 As Boolean

End Class
