''' <summary>De branchemasters (*.BRA): per bestand een kopregel (alleen naam) en de 30 inhoudingen.</summary>
Public Class objBrancheMasterFondsen
    Public reportTitel, printDatum, info As String
    Public listInhoudingen As New List(Of objBrancheMasterInhoudingen)
End Class

Public Class objBrancheMasterInhoudingen
    Public nummer, naam, koppelingMet, fondsWerkGever, fondsWerkNemer, jaar As String
End Class
