''' <summary>
''' Holds the import choices: the source in bron, the year to import and the current year, and one
''' Boolean switch per kind of data; unless set, the years are 0 and every switch is False.
''' </summary>
Public Class objImportSettings
    Public bron As String = ""
    Public importJaar As Integer
    Public huidigJaar As Integer
    Public importOntslag As Boolean
    Public importVolDoen As Boolean
    Public importJaarloon As Boolean
    Public importCumulatieven As Boolean
    Public importVakantieGeld As Boolean
    Public importWerkgeverVerwijderd As Boolean
    Public importVpDoen As Boolean
    Public importMasterBestanden As Boolean
    Public importLayOut As Boolean
    Public importCorrectie As Boolean
    Public importWachtwoord As Boolean
    Public importThuisWerk As Boolean
    Public importLicentieGegevens As Boolean
    Public importAutoZaak As Boolean
    Public importEenWerknemerBij As Boolean
    Public importEenWerkgever As Boolean
End Class
