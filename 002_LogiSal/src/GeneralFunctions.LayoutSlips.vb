Imports System.IO

Partial Public Module GeneralFunctions
    Public LayoutSlips(6000) As String

    ''' <summary>Leest de layouts van de loonstroken, Pad\layout.kop, in LayoutSlips(1..6000); zonder bestand blijven ze leeg.</summary>
    Public Sub LeesLayoutSlips()
        Try
            Fase = 0
            Dim bestand As String = Pad & "layout.kop"
            Vul(LayoutSlips, If(File.Exists(bestand), LeesRegels(bestand), New String() {}))
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesLayoutSlips"
            ErPres()
        End Try
    End Sub
End Module
