Imports C1.C1Preview
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Vult de tabellen van de lijsten van Instellingen, vanaf rij 1 (rij 0 houdt de kolomkoppen).
''' </summary>
Module PrintFunctions

    Private reportFunctions As New ReportFunctions

    ''' <summary>
    ''' Per werkgever een regel per werknemer (kolom 0 werkgever, 1 werknemer, 2-14 de 13 perioden vanaf
    ''' eerstePeriode, 15 niets) en een vette totaalregel met in kolom 15 het totaal; tot slot de totalen
    ''' van alle werkgevers. Een aantal 0 blijft leeg; de periode waarin de werknemer is aangemaakt staat vet.
    ''' </summary>
    Public Sub FillTableRangeBoekingen(report As C1PrintDocument, tableName As String, eerstePeriode As Integer, boekingen As objListBoekingen)
        Dim rij As Integer = 1
        Try
            Fase = 0
            ErBnaam = ""
            Dim tabel As RenderTable = reportFunctions.FindTable(report, tableName)
            If tabel Is Nothing Then Exit Sub
            For Each werkgever As objBoekingenPerWerkgever In boekingen.listBoekingenPerWerkgever
                For Each werknemer As objBoekingenPerWerknemer In werkgever.listBoekingenPerWerknemer
                    tabel.Cells(rij, 0).Text = werkgever.nummer
                    tabel.Cells(rij, 1).Text = werknemer.nummer & " " & werknemer.naam
                    For p As Integer = 1 To 13
                        tabel.Cells(rij, p + 1).Text = Aantal(werknemer, "periode" & p)
                        If werknemer.periodeWerknemerAangemaakt = eerstePeriode + p - 1 Then tabel.Cells(rij, p + 1).Style.FontBold = True
                    Next
                    rij += 1
                Next
                Fase = 10
                tabel.Cells(rij, 0).Text = werkgever.nummer
                tabel.Cells(rij, 1).Text = "Totaal"
                VulTotalen(tabel, rij, werkgever)
                rij += 1
            Next
            Fase = 20
            tabel.Cells(rij, 1).Text = "Totalen"
            VulTotalen(tabel, rij, boekingen)
        Catch ex As Exception
            ErModule = "Instellingen - PrintFunctions - FillTableRangeBoekingen"
            ErPres()
        End Try
    End Sub

    Private Sub VulTotalen(tabel As RenderTable, rij As Integer, totalen As Object)
        For p As Integer = 1 To 13
            tabel.Cells(rij, p + 1).Text = Aantal(totalen, "totaalPeriode" & p)
        Next
        tabel.Cells(rij, 15).Text = Aantal(totalen, "totaalAllePeriodes")
        tabel.Rows(rij).Style.FontBold = True
    End Sub

    Private Function Aantal(obj As Object, veld As String) As String
        Dim waarde As Integer = CInt(obj.GetType.GetField(veld).GetValue(obj))
        Return If(waarde = 0, "", waarde.ToString)
    End Function

    ''' <summary>
    ''' Zet per item de velden in volgorde in de kolommen 0, 1, ... Een item zonder eerste veld is een
    ''' kopregel (de werkgever of branchemaster boven zijn inhoudingen) en staat vet.
    ''' </summary>
    Public Sub FillTableRange(report As C1PrintDocument, tableName As String, items As IEnumerable, velden() As String)
        Dim rij As Integer = 1
        Try
            Fase = 0
            ErBnaam = ""
            Dim tabel As RenderTable = reportFunctions.FindTable(report, tableName)
            If tabel Is Nothing Then Exit Sub
            For Each item As Object In items
                For k As Integer = 0 To velden.Length - 1
                    tabel.Cells(rij, k).Text = CStr(item.GetType.GetField(velden(k)).GetValue(item))
                Next
                If item.GetType.GetField(velden(0)).GetValue(item) Is Nothing Then tabel.Rows(rij).Style.FontBold = True
                rij += 1
            Next
        Catch ex As Exception
            ErModule = "Instellingen - PrintFunctions - FillTableRange"
            ErPres()
        End Try
    End Sub
End Module
