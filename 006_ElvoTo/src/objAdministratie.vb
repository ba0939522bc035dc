''' <summary>
''' Holds one administration: its number, name and directory, a new number, an error message, state
''' flags and a list of its employees.
''' </summary>
Public Class objAdministratie
    Public nummer As String
    Public naam As String
    Public directory As String
    Public nieuwNummer As String
    Public foutMelding As String
    Public nieuw As Boolean
    Public geweigerd As Boolean
    Public dotNetVersie As Boolean
    Public Property userSelected As Boolean
    Public listWerknemers As New List(Of objWerknemer)
End Class
