Partial Public Module GeneralFunctions
    ''' <summary>Regels van een ingelezen XML-bestand (aangiften), vanaf 1.</summary>
    Public Ber(10000) As String
End Module
