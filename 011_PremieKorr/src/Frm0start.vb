Imports LogiSal.GeneralFunctions

''' <summary>
''' Start van PremieKorr: leest de instellingen en de algemene percentages (AP, ditJaar) en toont Frm1Wg.
''' Blijft verborgen open tot Frm4Periode de eerdere stappen sluit.
''' </summary>
Public Class Frm0start

    Private Sub Frm0start_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            If StarterAlGedaan = False Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            Fase = 10
            LeesAlgpercFix()
            ditJaar = ConvertToInt32(AP(33))
            lbl_FormTitle.Text = "Met deze module corrigeert u werkgeverspremies die in de boekingen met een oud percentage" & vbCr &
                                 "zijn berekend. U kiest een administratie, de premie, het oude en nieuwe percentage en de perioden."
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Frm1Wg.Show()
        Me.Hide()
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub
End Class
