''' <summary>De fondsenlijst uit fondsen.fix.</summary>
Public Class objFondsen
    Public reportTitel, printDatum As String
    Public listFondsen As New List(Of objFondsGegevens)
End Class

''' <summary>
''' One fund as text; the field order matches the columns of the fund list.
''' </summary>
Public Class objFondsGegevens
    Public naam, sector, franchise, maximum, percentageWerkGever, percentageWerkNemer, leeftijd, jaar, controle As String
End Class
