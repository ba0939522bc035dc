''' <summary>
''' Finds the BIC of a Dutch IBAN from its bank code (characters 5 to 8): "NL91ABNA0417164300" gives
''' "ABNANL2A". No file ships for this, so the banks are a small table here.
''' </summary>
Public Class objBicNummer
    Private Shared ReadOnly banken As New Dictionary(Of String, String) From {
        {"ABNA", "ABNANL2A"}, {"ASNB", "ASNBNL21"}, {"BUNQ", "BUNQNL2A"}, {"DEUT", "DEUTNL2N"}, {"FVLB", "FVLBNL22"},
        {"INGB", "INGBNL2A"}, {"KNAB", "KNABNL2H"}, {"RABO", "RABONL2U"}, {"RBRB", "RBRBNL21"}, {"SNSB", "SNSBNL2A"},
        {"TRIO", "TRIONL2U"}, {"BNGH", "BNGHNL2G"}, {"NWAB", "NWABNL2G"}, {"HAND", "HANDNL2A"}}

    ''' <summary>Returns the BIC, or "" for a foreign IBAN or an unknown bank.</summary>
    Public Function GetBicNummer(ByVal iban As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            iban = iban.Replace(" ", "").ToUpper
            If iban.Length < 8 OrElse Not iban.StartsWith("NL") OrElse Not banken.ContainsKey(iban.Substring(4, 4)) Then Return ""
            Return banken(iban.Substring(4, 4))
        Catch ex As Exception
            ErModule = "DataClasses - objBicNummer - GetBicNummer"
            ErPres()
            Return ""
        End Try
    End Function
End Class
