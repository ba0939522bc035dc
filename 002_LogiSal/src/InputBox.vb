''' <summary>
''' Asks the user for one answer. With OnlyNumbers only digits can be typed.
''' </summary>
Public Class InputBox
    Inherits Form

    Public Property OnlyNumbers As Boolean
    Private ReadOnly lbl_Vraag As New Label With {.Location = New Point(12, 12), .AutoSize = True, .MaximumSize = New Size(340, 0)}
    Private ReadOnly txt_Antwoord As New TextBox With {.Width = 340, .Left = 12}
    Private ReadOnly cmd_Ok As New Button With {.Text = "&Ok", .DialogResult = DialogResult.OK, .Left = 196}
    Private ReadOnly cmd_Annuleer As New Button With {.Text = "&Annuleren", .DialogResult = DialogResult.Cancel, .Left = 277}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        AcceptButton = cmd_Ok
        CancelButton = cmd_Annuleer
        Controls.AddRange({lbl_Vraag, txt_Antwoord, cmd_Ok, cmd_Annuleer})
        AddHandler txt_Antwoord.KeyPress, AddressOf txt_Antwoord_KeyPress
    End Sub

    ''' <summary>
    ''' Shows the dialog with the title, the question and the default answer, at x, y on the screen
    ''' (centred when both are 0). On OK the answer is put in antwoord. verborgen hides what is typed.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal titel As String, ByVal vraag As String, ByVal standaard As String, ByRef antwoord As String,
                                         ByVal verborgen As Boolean, ByVal x As Integer, ByVal y As Integer) As DialogResult
        Dim resultaat As DialogResult = DialogResult.Cancel
        Try
            Fase = 0
            ErBnaam = ""
            Text = titel
            lbl_Vraag.Text = vraag
            txt_Antwoord.Text = standaard
            txt_Antwoord.UseSystemPasswordChar = verborgen
            txt_Antwoord.Top = lbl_Vraag.Top + lbl_Vraag.PreferredSize.Height + 10
            cmd_Ok.Top = txt_Antwoord.Bottom + 12
            cmd_Annuleer.Top = cmd_Ok.Top
            ClientSize = New Size(364, cmd_Ok.Bottom + 12)
            If x = 0 AndAlso y = 0 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                StartPosition = FormStartPosition.Manual
                Location = New Point(x, y)
            End If
            txt_Antwoord.SelectAll()
            resultaat = MyBase.ShowDialog()
            If resultaat = DialogResult.OK Then antwoord = txt_Antwoord.Text
        Catch ex As Exception
            ErModule = "LogiSal - InputBox - ShowDialog"
            ErPres()
        End Try
        Return resultaat
    End Function

    Private Sub txt_Antwoord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If OnlyNumbers AndAlso Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
End Class
