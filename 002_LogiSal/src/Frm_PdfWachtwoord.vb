Public Class frm_PdfWachtwoord
    ''' <summary>
    ''' Holds the text that was in txtWw when the form loaded, which is whatever the caller filled
    ''' in before ShowDialog; OpslaanMag compares against it, so Bewaren can only be ticked after
    ''' the user changes the password.
    ''' </summary>
    Private ffWW As String

    Private Sub txtWw_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWw.TextChanged
        OpslaanMag()
        Leegmag()
    End Sub

    Private Sub cmd_OkKlein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OkKlein.Click
        ' Close on a form shown with ShowDialog only hides it, so the caller can still read txtWw
        ' and both check boxes afterwards.
        Me.Close()
    End Sub

    Private Sub btnLeeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeeg.Click
        ' Clearing the box raises TextChanged, which disables this button again and re-checks
        ' whether Bewaren may be ticked.
        txtWw.Text = ""
    End Sub

    Private Sub frm_PdfWachtwoord_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' KeyPreview on the form lets it see Enter first; the key acts like Tab, and
            ' SuppressKeyPress keeps the focused control from also getting the Enter.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frm_PdfWachtwoord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Captured before OpslaanMag runs, so on open the box still matches and Bewaren starts
        ' disabled.
        ffWW = txtWw.Text
        Leegmag()
        OpslaanMag()
    End Sub
    Public Sub Leegmag()
        If txtWw.Text = "" Then
            btnLeeg.Enabled = False
        Else
            btnLeeg.Enabled = True
        End If
    End Sub
    Public Sub OpslaanMag()
        If ffWW <> txtWw.Text Then
            chkOpslaan.Enabled = True
        Else
            chkOpslaan.Enabled = False
        End If
    End Sub
End Class
