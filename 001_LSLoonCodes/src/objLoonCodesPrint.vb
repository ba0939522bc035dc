''' <summary>De gegevens van de geprinte looncodelijst: kop en regels.</summary>
Public Class objLoonCodesPrint
    Public printDatum, werkGever As String
    Public grondSlag1, grondSlag2, grondSlag3, grondSlag4, grondSlag5, grondSlag6, grondSlag7, grondSlag8, grondSlag9, grondSlag10 As String
    Public listLoonCodes As New List(Of objLoonCode)
End Class
