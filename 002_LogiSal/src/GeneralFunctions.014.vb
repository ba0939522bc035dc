Partial Public Module GeneralFunctions
    ''' <summary>Laatste gevulde regel van Ber().</summary>
    Public BerLaatste As Integer
End Module
