''' <summary>Het jaarbestand: per werkgever een kopregel (alleen naam) en de 30 inhoudingen.</summary>
Public Class objJaarBestand
    Public reportTitel, printDatum, info As String
    Public listInhoudingen As New List(Of objJaarBestandInhouding)
End Class

Public Class objJaarBestandInhouding
    Public nummer, naam, gekoppeldAan, actief, werkgeverWgDeel, werkgeverWnDeel, fondsWgDeel, fondsWnDeel, jaar As String
End Class
