''' <summary>Bewerken van de scripts SCRIPT1..5.KOP van de serie.</summary>
Public Class frmScript
End Class
