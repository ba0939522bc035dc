''' <summary>
''' One pay-code line of an employee, with code, description and amount all kept as text.
''' </summary>
Public Class objWerkNemerForPrintLoonCode

    Public code As String
    Public omschrijving As String
    Public bedrag As String

End Class
