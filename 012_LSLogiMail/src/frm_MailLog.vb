Imports System.Windows.Forms
Imports LogiSal.GeneralFunctions

''' <summary>
''' Shows the mail log and handles its buttons: Print passes a copy of the log text to a modal
''' frm_MailLogPrint, and Sluiten closes the window. Every handler first sets Fase to 0 and clears
''' ErBnaam, and on an exception writes its own name to ErModule before calling ErPres.
''' </summary>
Public Class frm_MailLog
#Region "Knoppen"
    Private Sub cmd_Einde_Click(sender As Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLog - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor

            Dim rapstring As String
            rapstring = txt_Log.Text

            Using form4 As New frm_MailLogPrint
                form4.SetDataToPrint = rapstring
                ' ShowDialog blocks until the print window closes, so the wait cursor shows
                ' throughout.
                form4.ShowDialog()
            End Using
            Cursor = Cursors.Default
        Catch ex As Exception
            ' Also reset here so that a failure does not leave the wait cursor on.
            Cursor = Cursors.Default
            ErModule = "LogiMail - frm_MailLog - cmd_Print_Click"
            ErPres()
        End Try
    End Sub
#End Region
#Region "Form Load"
    Private Sub frm_MailLog_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            BringToFront()
        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLog - frm_MailLog_Shown"
            ErPres()
        End Try
    End Sub
#End Region
End Class
