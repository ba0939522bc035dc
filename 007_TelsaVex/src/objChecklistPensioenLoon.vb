''' <summary>De checklist aangiften (menu 28 loon, 32 pensioen): per werkgever de perioden en de gevonden bestanden.</summary>
Public Class objChecklistPensioenLoon
    Public reportTitel, printDatum As String
    Public listCheckListPeriode As New List(Of objChecklistPeriode)
    Public listCheckListOverig As New List(Of objCheckListOverig)
End Class

''' <summary>Eén werkgever; periode1..13 "Ja" als er een aangifte is, periode14 de correctie ("CorN").</summary>
Public Class objChecklistPeriode
    Public werkGever As String
    Public periode1, periode2, periode3, periode4, periode5, periode6, periode7, periode8, periode9, periode10, periode11, periode12, periode13, periode14 As String
End Class

Public Class objCheckListOverig
    Public omschrijving As String
End Class
