''' <summary>
''' Input box for a BSN of nine digits (a shorter one gets leading zeros). The files keep it as
''' "1234.56.789" (their readers take the points out). Leaving the box reports a BSN that fails the
''' 11-proof: 9*d1 + 8*d2 + ... + 2*d8 - d9 must be a multiple of 11.
''' </summary>
Public Class LogiSalBsnBox
    Inherits TextBox

    Private Shared Function Cijfers(ByVal waarde As String) As String
        Dim c As New String(If(waarde, "").Where(AddressOf Char.IsDigit).ToArray)
        Return If(c = "", "", c.PadLeft(9, "0"c))
    End Function

    Public Function IsEmpty() As Boolean
        Return Text.Trim = ""
    End Function

    Public Sub AddValue(ByVal waarde As String)
        Text = Cijfers(waarde)
    End Sub

    Public Function BsnNummerAsFormatted() As String
        Dim c As String = Cijfers(Text)
        If c.Length <> 9 Then Return c
        Return c.Substring(0, 4) & "." & c.Substring(4, 2) & "." & c.Substring(6)
    End Function

    Public Function BsnNummerAsForFile() As String
        Return BsnNummerAsFormatted()
    End Function

    Private Shared Function ElfProef(ByVal bsn As String) As Boolean
        If bsn.Length <> 9 Then Return False
        Dim som As Integer = -CInt(bsn.Substring(8, 1))
        For i As Integer = 0 To 7
            som += (9 - i) * CInt(bsn.Substring(i, 1))
        Next
        Return som Mod 11 = 0
    End Function

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        If Not IsEmpty() Then
            Text = Cijfers(Text)
            If Not ElfProef(Text) Then
                MessageBox.Show("Dit BSN voldoet niet aan de elfproef: " & Text, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        MyBase.OnLeave(e)
    End Sub
End Class
