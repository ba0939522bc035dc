''' <summary>
''' Input box for an IBAN, kept without spaces in capitals. ibanFout tells whether a filled box fails
''' the IBAN check: two letters, two check digits, at most 34 characters, and mod 97 = 1 after moving
''' the first four characters to the end and turning letters into numbers (A = 10 ... Z = 35).
''' </summary>
Public Class LogiSalIbanBox
    Inherits TextBox

    Public Function IsEmpty() As Boolean
        Return Text.Trim = ""
    End Function

    Public Function ibanFout() As Boolean
        Return Not IsEmpty() AndAlso Not IbanJuist(Text)
    End Function

    ''' <summary>Shows the IBAN; with controleren an IBAN that fails the check is refused: the box stays empty.</summary>
    Public Sub AddValue(ByVal waarde As String, Optional ByVal controleren As Boolean = False)
        Text = If(waarde, "").Replace(" ", "").ToUpper
        If controleren AndAlso ibanFout() Then Text = ""
    End Sub

    Private Shared Function IbanJuist(ByVal iban As String) As Boolean
        iban = iban.Replace(" ", "").ToUpper
        If iban.Length < 15 OrElse iban.Length > 34 OrElse Not Char.IsLetter(iban(0)) OrElse Not Char.IsLetter(iban(1)) _
            OrElse Not Char.IsDigit(iban(2)) OrElse Not Char.IsDigit(iban(3)) Then Return False
        Dim rest As Integer = 0
        For Each c As Char In iban.Substring(4) & iban.Substring(0, 4)
            If c >= "0"c AndAlso c <= "9"c Then
                rest = (rest * 10 + AscW(c) - 48) Mod 97
            ElseIf c >= "A"c AndAlso c <= "Z"c Then
                rest = (rest * 100 + AscW(c) - 55) Mod 97
            Else
                Return False
            End If
        Next
        Return rest = 1
    End Function

    ''' <summary>Tidies the IBAN and reports a wrong one before the caller's Leave handlers run.</summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Text = Text.Replace(" ", "").ToUpper
        If ibanFout() Then
            MessageBox.Show("Dit IBAN-nummer is niet juist: " & Text, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        MyBase.OnLeave(e)
    End Sub
End Class
