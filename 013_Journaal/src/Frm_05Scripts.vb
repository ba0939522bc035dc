Imports System.Windows.Forms
Imports LogiSal.GeneralFunctions

Public Class Frm_05Scripts
    ''' <summary>
    ''' Enter is turned into Tab to move to the next field. Suppressing the key stops the control
    ''' from also handling Enter.
    ''' </summary>
    Private Sub lgs_Scripts_KeyDown(sender As Object, e As KeyEventArgs) Handles lgs_Scripts.KeyDown
        Try : Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' F1 and F2 both open the same online help page.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then Help.ShowHelp(Me, "https://www.payrollhelp.example/html/helpdesk/Loonaangifte.htm")
        Catch ex As Exception : ErModule = "LA(dn) - Frm0Start - Frm_KeyDown" : ErPres() : End Try
    End Sub
End Class
