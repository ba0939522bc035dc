''' <summary>
''' Het werkrooster van de werknemer: uren per dag van maandag tot en met zondag, in Emp(86) als zeven keer vier
''' cijfers (uren maal 100). OK zet ook roosterDagen (dagen met uren, ten hoogste 5) en roosterUren (het totaal).
''' </summary>
Public Class frm_Rooster
    Private ReadOnly dagen() As String = {"Maandag", "Dinsdag", "Woensdag", "Donderdag", "Vrijdag", "Zaterdag", "Zondag"}

    Private Sub frm_Rooster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            roosterDagen = 0
            roosterUren = 0
            For d As Integer = 0 To 6
                dgv_Rooster.Rows.Add(dagen(d), DoubleToDecs(Val(Mid(Emp(86), d * 4 + 1, 4)) / 100, 2).Replace(".", ","))
            Next
        Catch ex As Exception
            ErModule = "Werknemer - frm_Rooster - Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Dim rooster As String = ""
        Dim uren, totaal As Double
        Dim aantal As Integer
        Try
            ErBnaam = ""
            Fase = 0
            For d As Integer = 0 To 6
                uren = Val(CStr(dgv_Rooster.Rows(d).Cells(1).Value).Replace(",", "."))
                If uren < 0 Or uren > 24 Then
                    MessageBox.Show("Uren per dag zijn 0 tot en met 24.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                rooster &= Math.Round(uren * 100).ToString("0000")
                totaal += uren
                If uren > 0 Then aantal += 1
            Next
            roosterUren = totaal
            roosterDagen = Math.Min(aantal, 5)
            Emp(86) = rooster
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ErModule = "Werknemer - frm_Rooster - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub
End Class
