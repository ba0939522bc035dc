''' <summary>
''' Globals of LogiZip, and the start of the reorganisation after a restore.
''' </summary>
Public Module LogiZipGeneral
    Public files(9999) As String
    Public filesLaatste As Integer
    Public ErIsTerugGezet As Boolean
    Public Bestemming As String = ""
    Public TijdelijkeMap As String
    Public MessKop As String
    Public MessBody As String
    Public InpBoxDefault As String = ""
    Public InpBoxAntw As String
    Public Antw As DialogResult

    ''' <summary>
    ''' After a restore, instell.exe (007) is started with keuzeMenu "VanJaarX", which reorganises at once.
    ''' </summary>
    Public Sub CheckReorg()
        Try
            Fase = 0
            ErBnaam = ""
            If ErIsTerugGezet Then
                ErIsTerugGezet = False
                instellingen.keuzeMenu = "VanJaarX"
                instellingen.WriteFile(gebruiker)
                ErBnaam = Pad & "instell.exe"
                Process.Start(ErBnaam, gebruiker.loginNaam)
            End If
        Catch ex As Exception
            ErModule = "LogiZip - LogiZipGeneral - CheckReorg"
            ErPres()
        End Try
    End Sub
End Module
