''' <summary>
''' Input box for an IBAN, kept without spaces in capitals. ibanFout tells whether a filled box fails
''' the IBAN check of GeneralFunctions.CheckIban.
''' </summary>
Public Class LogiSalIbanBox
    Inherits TextBox

    Public Function IsEmpty() As Boolean
        Return Text.Trim = ""
    End Function

    Public Function ibanFout() As Boolean
        Return Not IsEmpty() AndAlso Not CheckIban(Text, True)
    End Function

    ''' <summary>Shows the IBAN; with controleren an IBAN that fails the check is refused: the box stays empty.</summary>
    Public Sub AddValue(ByVal waarde As String, Optional ByVal controleren As Boolean = False)
        Text = If(waarde, "").Replace(" ", "").ToUpper
        If controleren AndAlso ibanFout() Then Text = ""
    End Sub

    ''' <summary>Tidies the IBAN and reports a wrong one before the caller's Leave handlers run.</summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Text = Text.Replace(" ", "").ToUpper
        If ibanFout() Then
            MessageBox.Show("Dit IBAN-nummer is niet juist: " & Text, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        MyBase.OnLeave(e)
    End Sub
End Class
