''' <summary>
''' Holds the header data and running totals for one printed payment list. ClieOfSepa adds each
''' employee's amount to totaalPerKas or totaalPerBank, and listKasstaatGegevens starts as an empty
''' list ready for employee records.
''' </summary>
Public Class objBetalenPrintGegevens
    Public titel As String
    Public printDatum As String
    Public naamWerkgever As String
    Public periode As String
    Public ibanWerkgever As String
    Public bicWerkgever As String
    Public printPeriodeRegel As String
    Public periodeVan As Integer
    Public periodeTM As Integer
    Public tijdvakVan As Date
    Public tijdvakTM As Date
    Public prodTijdvakVan As Date
    Public prodTijdvakTM As Date
    Public gekozenPeriode As String
    Public nettoTotaal As Double
    Public totaalPerKas As Double
    Public totaalPerBank As Double
    Public aantalOvergeslagenInSepa As Boolean
    Public aantalPostenSepa As Integer
    Public listKasstaatGegevens As New List(Of objWerknemerGegevens)

End Class
