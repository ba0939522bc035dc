''' <summary>Wat de stappen van WijzigDatum aan elkaar doorgeven.</summary>
Public Module ModWijzigDatum
    Public WgNaam As String = ""
    Public DDoud, DDnw, PerNr, Boekjaar, Bron As String
    Public BeginddDoen As Boolean
End Module
