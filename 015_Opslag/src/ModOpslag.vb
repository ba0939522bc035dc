Imports LogiSal.GeneralFunctions

''' <summary>
''' De gegevens die frmKies, FrmLK, FrmOpslag en FrmPrOpslag aan elkaar doorgeven.
''' </summary>
Public Module ModOpslag
    Public WgNaam As String = ""
    ''' <summary>0 = alle werknemers, 1 = één werknemer (EmpNr, EmpNaam), 2 = alle werknemers gedaan.</summary>
    Public Keuze As Integer
    Public SchaalSalVerh As Boolean
    Public LoonK As Integer
    Public Perc As Double
    ''' <summary>Per werknemer: 1 "nummer naam", 2 oud bedrag, 3 nieuw bedrag; rijen 1 t/m ToevNr.</summary>
    Public Toev(10000, 3) As String
    Public ToevNr As Integer
    Public afrondenHeleEuros, afrondenStandaard, afrondenBoven, afrondenBeneden As Boolean

    Public Sub Starter()
        Try
            Fase = 0 : ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
            End If
        Catch ex As Exception
            ErModule = "OpslagDN - ModOpslag - Starter" : ErPres()
        End Try
    End Sub

    Public Sub SluitOpslag()
        Try
            Fase = 0 : ErBnaam = ""
            ' WriteFile zet bij meerdere gebruikers de lijstvoorkeuren ook in het gebruikersbestand.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "OpslagDN - ModOpslag - SluitOpslag" : ErPres()
        End Try
    End Sub
End Module
