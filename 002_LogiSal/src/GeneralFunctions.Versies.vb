' Reports the operating system version string and the runtime version with a fixed prefix.
Partial Public Module GeneralFunctions
    Public Function GetOSVersion() As String
        Return Environment.OSVersion.VersionString
    End Function

    Public Function GetFrameworkVersion() As String
        Return ".NET Framework " & Environment.Version.ToString
    End Function
End Module
