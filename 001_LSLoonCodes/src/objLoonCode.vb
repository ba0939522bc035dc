''' <summary>Eén regel van de looncodelijst.</summary>
Public Class objLoonCode
    Public code, omschrijving, debet, credit, FK, typering, grondSlag, Waarde, Kolom, Bedrag, ort As String
End Class
