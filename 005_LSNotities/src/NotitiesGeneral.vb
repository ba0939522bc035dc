Imports LogiSal.GeneralFunctions

''' <summary>
''' De gegevens en startroutine van Notities.
''' </summary>
Module NotitiesGeneral
    Public wgNaam As String

    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""
            ' Bij meerdere gebruikers gelden de lijstvoorkeuren en knopkleuren van de gebruiker.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
            End If
        Catch ex As Exception
            ErModule = "Notities - Starter"
            ErPres()
        End Try
    End Sub
End Module
