''' <summary>
''' One booking found by frmKeuzePeriodeAfdeling, as a row of its list; verwijderen marks it selected.
''' </summary>
Public Class objSlipsTeVerwijderen
    Public werkGeverNummer As String
    Public werkNemerNummer As String
    Public periode As String
    Public periodeDatum As String
    Public nettoBedrag As String
    Public eersteLoonCode As String
    Public bedrag As String
    Public productieDatum As String
    Public verwijderen As Boolean
End Class
