Imports System.Globalization
''' <summary>
''' Input box for a date dd/mm/yyyy (Mask "00/00/0000") or a day and month dd/mm (Mask "00/00"; its
''' year is the booking year). Empty means no digits or only zeros ("00/00/0000", allowed with
''' AllowZeros). A date that does not exist is refused when the box is left.
''' </summary>
Public Class LogiSalDateBox
    Inherits MaskedTextBox

    ''' <summary>The checks of ControleOpJaar and ControleOpDatum; each returns True when the rule is broken.</summary>
    Public Enum CheckOpties
        Verplicht   'jaar = gegeven jaar (de controle die daarop volgt is verplicht)
        OnOfVoor    'jaar na het gegeven jaar
        Voor        'jaar op of na het gegeven jaar
        RNGOutside  'jaar na het gegeven jaar
        RNGBefore   'jaar voor het gegeven jaar
        KleinerDan  'gegeven datum voor deze datum
        OnOfNa      'deze datum voor de gegeven datum
        VoorDatum   'deze datum voor de gegeven datum
        NAdatum     'deze datum voor de gegeven datum
    End Enum

    Public Property AllowZeros As Boolean = True
    Public Property SelectAllOnFocus As Boolean

    Public Sub New()
        Mask = "00/00/0000"
    End Sub

    Private Function DagMaand() As Boolean
        Return Mask.Length = 5
    End Function

    Private Function Cijfers() As String
        Return New String(Text.Where(AddressOf Char.IsDigit).ToArray)
    End Function

    Private Shared Function BoekJaar() As Integer
        Dim jaar As Integer = CInt(Val(instellingen.boekJaar))
        Return If(jaar > 0, jaar, Date.Today.Year)
    End Function

    Private Function Lees(ByRef datum As Date) As Boolean
        Dim c As String = Cijfers()
        If DagMaand() AndAlso c.Length = 4 Then c &= BoekJaar().ToString("0000")
        Return c.Length = 8 AndAlso Date.TryParseExact(c, "ddMMyyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, datum)
    End Function

    Private Function Juist() As Boolean
        Dim datum As Date
        Return (IsEmpty() AndAlso (AllowZeros OrElse Cijfers() = "")) OrElse Lees(datum)
    End Function

    Public Function IsEmpty() As Boolean
        Return Cijfers().Trim("0"c) = ""
    End Function

    Public Sub Reset(Optional ByVal zetFocus As Boolean = False)
        Text = ""
        If zetFocus Then Focus()
    End Sub

    ''' <summary>
    ''' Shows a date given as "dd/mm/yyyy", "dd-mm-yyyy" or "dd/mm" (only its digits count). With
    ''' controleren a date that does not exist is refused: the box stays empty.
    ''' </summary>
    Public Sub AddValue(ByVal waarde As String, Optional ByVal controleren As Boolean = False)
        Text = New String(If(waarde, "").Where(AddressOf Char.IsDigit).ToArray)
        If controleren AndAlso Not Juist() Then Text = ""
    End Sub

    Public Sub AddValue(ByVal datum As Date, Optional ByVal controleren As Boolean = False)
        AddValue(datum.ToString(If(DagMaand(), "ddMM", "ddMMyyyy"), CultureInfo.InvariantCulture), controleren)
    End Sub

    ''' <summary>The date; Date.MinValue when empty or not a date.</summary>
    Public Function DatumAsDate() As Date
        Dim datum As Date
        Lees(datum)
        Return datum
    End Function

    Public Function DatumAsJaar() As Integer
        Return DatumAsDate().Year
    End Function

    ''' <summary>Day and month of the date, in the booking year (to compare with a dd/mm box).</summary>
    Public Function DatumAsDagMaand() As Date
        Dim datum As Date = DatumAsDate()
        Return DateSerial(BoekJaar(), datum.Month, datum.Day)
    End Function

    ''' <summary>"dd/mm/yyyy" or "dd/mm"; "" when empty.</summary>
    Public Function DatumAsFormatted() As String
        If IsEmpty() Then Return ""
        Return DatumAsDate().ToString(If(DagMaand(), "dd/MM", "dd/MM/yyyy"), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>As DatumAsFormatted; an empty box gives "00/00/0000" (or "00/00"), the files' empty date.</summary>
    Public Function DatumAsForFile() As String
        If IsEmpty() Then Return If(DagMaand(), "00/00", "00/00/0000")
        Return DatumAsFormatted()
    End Function

    Public Function ControleOpJaar(ByVal jaar As Integer, ByVal optie As CheckOpties) As Boolean
        Dim eigenJaar As Integer = DatumAsJaar()
        Select Case optie
            Case CheckOpties.Verplicht : Return eigenJaar = jaar
            Case CheckOpties.OnOfVoor, CheckOpties.RNGOutside : Return eigenJaar > jaar
            Case CheckOpties.Voor : Return eigenJaar >= jaar
            Case CheckOpties.RNGBefore : Return eigenJaar < jaar
        End Select
        Return False
    End Function

    Public Function ControleOpDatum(ByVal datum As Date, ByVal optie As CheckOpties) As Boolean
        Select Case optie
            Case CheckOpties.KleinerDan : Return datum < DatumAsDate()
            Case CheckOpties.OnOfNa, CheckOpties.VoorDatum, CheckOpties.NAdatum : Return DatumAsDate() < datum
        End Select
        Return False
    End Function

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        If SelectAllOnFocus Then BeginInvoke(New MethodInvoker(AddressOf SelectAll))
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        If Not Juist() Then
            MessageBox.Show("Deze datum bestaat niet: " & Text, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Text = ""
        End If
        MyBase.OnLeave(e)
    End Sub
End Class
