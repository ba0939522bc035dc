Partial Public Module GeneralFunctions
    ''' <summary>
    ''' Een XML-regel "&lt;Tag&gt;waarde&lt;/Tag&gt;": de waarde ingekort tot maximaal tekens en met
    ''' &amp;, &lt;, &gt;, ' en " als entiteit.
    ''' </summary>
    Public Function TekenCheck(ByVal regel As String, ByVal maximaal As Integer) As String
        Dim begin As Integer = regel.IndexOf(">") + 1
        Dim einde As Integer = regel.LastIndexOf("</")
        If begin = 0 Or einde < begin Then Return regel
        Dim waarde As String = regel.Substring(begin, einde - begin)
        If waarde.Length > maximaal Then waarde = waarde.Substring(0, maximaal)
        waarde = waarde.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("'", "&apos;").Replace("""", "&quot;")
        Return regel.Substring(0, begin) & waarde & regel.Substring(einde)
    End Function
End Module
