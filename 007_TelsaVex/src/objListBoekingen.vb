''' <summary>De checklist boekingen: per werkgever en werknemer het aantal boekingen per periode (1 = eerste gekozen periode).</summary>
Public Class objListBoekingen
    Public reportTitel, printDatum As String
    Public listBoekingenPerWerkgever As New List(Of objBoekingenPerWerkgever)
    ''' <summary>
    ''' PrintFunctions reads these totals by name through reflection, so renaming totaalPeriodeN or
    ''' totaalAllePeriodes breaks the printout.
    ''' </summary>
    Public totaalPeriode1, totaalPeriode2, totaalPeriode3, totaalPeriode4, totaalPeriode5, totaalPeriode6, totaalPeriode7, totaalPeriode8, totaalPeriode9, totaalPeriode10, totaalPeriode11, totaalPeriode12, totaalPeriode13, totaalAllePeriodes As Integer
End Class

Public Class objBoekingenPerWerkgever
    Public nummer, naam As String
    Public listBoekingenPerWerknemer As New List(Of objBoekingenPerWerknemer)
    Public totaalPeriode1, totaalPeriode2, totaalPeriode3, totaalPeriode4, totaalPeriode5, totaalPeriode6, totaalPeriode7, totaalPeriode8, totaalPeriode9, totaalPeriode10, totaalPeriode11, totaalPeriode12, totaalPeriode13, totaalAllePeriodes As Integer
End Class

Public Class objBoekingenPerWerknemer
    Public nummer, naam As String
    ''' <summary>
    ''' The same rule applies to periode1 to periode13, which are also read by name.
    ''' </summary>
    Public periode1, periode2, periode3, periode4, periode5, periode6, periode7, periode8, periode9, periode10, periode11, periode12, periode13 As Integer
    ''' <summary>
    ''' Compared with eerstePeriode + p - 1: with eerstePeriode 4 and a value of 6, the periode3
    ''' cell is printed bold.
    ''' </summary>
    Public periodeWerknemerAangemaakt As Integer
End Class
