''' <summary>Wat de stappen van PremieKorr aan elkaar doorgeven.</summary>
Public Module ModPremieKorr
    Public WgNaam As String = ""
    Public InhKeuze, ChInhNr, NrWa, NrWaoBasis, NrWaoDiff, Reeks, T, Y, Keuze, Pvan, Ptm As Integer
    Public GaatOmSector, PeriodeKeuze, EmpDeelOok, SRchange As Boolean
    Public Reser(270) As String
    Public ProcOud, ProcNw As Double
    Public ProcOudTx, ProcNwTx, SectOud, SectNieuw As String
    Public DDvan, DDtm As Date
    ''' <summary>
    ''' SlOud and SlNw have bounds 0..10000 by 0..15, so each holds 10001 rows of 16 string columns.
    ''' </summary>
    Public SlOud(10000, 15), SlNw(10000, 15) As String
End Module
