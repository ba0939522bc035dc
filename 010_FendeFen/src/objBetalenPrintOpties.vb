''' <summary>
''' De keuzes van de betaalstaat, gezet in frm_06BetaalSlipPeriode.cmd_Ok_Click.
''' </summary>
Public Class objBetalenPrintOpties
    ''' <summary>
    ''' Each Boolean is one on/off choice; the Sepa pay date and file name are kept as text, not as
    ''' Date.
    ''' </summary>
    Public levensLoop As Boolean
    Public tweedeRekening As Boolean
    Public bankSparen As Boolean
    Public tsfEnVakgFonds As Boolean
    Public gewoonLoonNietMeenemen As Boolean
    Public kolomMaakDatum As Boolean
    Public afdeling As Integer
    Public maakSepabestand As Boolean
    Public sepaBetaalDatum As String
    Public sepaPrintBestandsLocatie As Boolean
    Public sepaBestandsNaam As String
    Public Spaww As Boolean

End Class
