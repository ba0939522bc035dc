''' <summary>
''' One employee with numbers, flags and a counter; nieuw starts as True.
''' </summary>
Public Class objWerknemer
    Public nummer As String
    Public naam As String
    Public nieuwNummer As String
    Public userSelected As Boolean
    Public ontslagen As Boolean
    Public geenGeboorteDatum As Boolean
    Public nieuw As Boolean = True
    Public counter As Integer
End Class
