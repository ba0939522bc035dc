Partial Public Module GeneralFunctions
    ''' <summary>The office's customer number; with WgNr it names the company in the self-service portal.</summary>
    Public LogiKlantnr As String = ""
End Module
