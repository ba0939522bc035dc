Imports System.Globalization
''' <summary>
''' Input box for a number. On screen the number is Dutch: a comma and AantalDecimalen decimals
''' ("1234,50"); GetalAsFormatted gives it as the files keep it, with a point ("1234.50"). With AutoFill
''' both are padded with zeros to MaxLength ("007"). Input may use a comma or a point.
''' </summary>
Public Class LogiSalNumberBox
    Inherits TextBox

    Public Property AantalDecimalen As Integer
    Public Property AllowMinSign As Boolean
    Public Property AutoFill As Boolean
    Public Property Currency As Boolean
    Public Property Percentage As Boolean
    Public Property SelectAllOnFocus As Boolean
    Public Property VerplichtNegatief As Boolean

    Public Function IsEmpty() As Boolean
        Return Text.Trim = ""
    End Function

    Public Sub Reset()
        Text = ""
    End Sub

    ''' <summary>Shows the value, e.g. 1, "12.5" or "12,5"; Nothing or "" empties the box.</summary>
    Public Sub AddValue(ByVal waarde As String)
        Text = If(waarde, "").Trim
        If Not IsEmpty() Then Text = Opmaak(",")
    End Sub

    ''' <summary>The value; 0 for an empty box or text that is no number.</summary>
    Public Function GetalAsDouble() As Double
        Dim getal As Double
        Double.TryParse(Text.Trim.Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, getal)
        Return getal
    End Function

    Public Function GetalAsInteger() As Integer
        Return CInt(GetalAsDouble())
    End Function

    Public Function GetalAsFormatted() As String
        Return Opmaak(".")
    End Function

    Private Function Opmaak(ByVal decimaalTeken As String) As String
        Dim tekst As String = GetalAsDouble().ToString("F" & AantalDecimalen, CultureInfo.InvariantCulture).Replace(".", decimaalTeken)
        If AutoFill Then tekst = tekst.PadLeft(MaxLength, "0"c)
        Return tekst
    End Function

    ''' <summary>Digits; one comma (a point becomes one) when decimals are allowed; a leading minus with AllowMinSign.</summary>
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim rest As String = Text.Remove(SelectionStart, SelectionLength)
        If e.KeyChar = "."c Then e.KeyChar = ","c
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) _
                OrElse (e.KeyChar = ","c AndAlso AantalDecimalen > 0 AndAlso Not rest.Contains(",")) _
                OrElse (e.KeyChar = "-"c AndAlso AllowMinSign AndAlso SelectionStart = 0 AndAlso Not rest.Contains("-"))) Then
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        If SelectAllOnFocus Then BeginInvoke(New MethodInvoker(AddressOf SelectAll))
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>Shows the number in its format before the caller's Leave handlers run.</summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        If Not IsEmpty() Then Text = Opmaak(",")
        MyBase.OnLeave(e)
    End Sub
End Class
