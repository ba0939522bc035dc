Imports LogiSal.GeneralFunctions

Public Class FrmLK

    ''' <summary>
    ''' Whenever the form closes without quitingApplication set, the hidden form "frmKies" is made
    ''' visible again, so the user returns to the previous screen.
    ''' </summary>
    Private Sub FrmLK_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            Erbnaam = ""
            If Not quitingApplication Then
                Application.OpenForms().Item("frmKies").Visible = True
            End If
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - FrmLK_FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so this handler sees keys before the focused control does.
    ''' </summary>
    Private Sub FrmLK_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            Erbnaam = ""

            ' Enter acts as Tab and moves focus to the next control; suppressing the key press
            ' stops the control from also handling Enter itself.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "http://www.helpdesk.example/html/helpdesk/Opslag.htm")
            End If

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - Form_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the instructions, loads the wage codes of employer WgNr and fills LstLK with exactly
    ''' 100 lines for codes 100 to 199.
    ''' </summary>
    Private Sub FrmLK_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim Bz As Integer
            Dim Tekst As String
            Fase = 0
            Erbnaam = ""
            Tekst = "Kies in de linkerlijst de loonkode die u wilt verhogen."
            Tekst = Tekst & vbCr
            Tekst = Tekst & "Of selecteer onderin Schaalsalaris"
            Tekst = Tekst & vbCr
            Tekst = Tekst & "Geef aan de rechterkant het percentage van de verhoging. Dus 3 is 3% omhoog."
            Tekst = Tekst & vbCr
            Tekst = Tekst & "Deze bewerking kan niet ongedaan gemaakt worden. Maak dus eerst een kopie."
            LA2.Text = Tekst
            Fase = 4
            Me.Text = "Loonsverhoging " & WgNaam
            ' LeesLoonKode must run before the loop, because the loop reads the names from LK(2,
            ' 0..99).
            LeesLoonKode(WgNr)
            Fase = 6
            Bz = 0
            ' Bz runs from 0 to 99, so list index i always shows code 100 + i. CmdDoor_Click
            ' relies on this mapping.
            Do
                LstLK.Items.Add(CStr(Bz + 100) & " " & LK(2, Bz))
                Bz = Bz + 1
            Loop Until Bz > 99

        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - FrmLK_Load"
            ErPres()
        End Try
    End Sub


    Private Sub ChkSchaalSal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSchaalSal.CheckedChanged
        Try
            Fase = 0
            Erbnaam = ""
            ' Scale salary and a single wage code exclude each other. While SchaalSalVerh is True
            ' the list is disabled, but its selection is kept.
            If ChkSchaalSal.Checked Then
                LstLK.Enabled = False
                SchaalSalVerh = True
            Else
                LstLK.Enabled = True
                SchaalSalVerh = False
            End If
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - ChkSchaalSal CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub CmdDoor_Click(sender As Object, e As EventArgs) Handles CmdDoor.Click
        Try
            Fase = 0
            Erbnaam = ""
            ' The rounding choices are copied to the shared flags before validation, so they are
            ' stored even when the checks below stop the click.
            afrondenHeleEuros = chk_Afronden.Checked
            afrondenStandaard = rdb_AfrondingStandaard.Checked
            afrondenBeneden = rdb_AfrondingBeneden.Checked
            afrondenBoven = rdb_AfrondingBoven.Checked
            Fase = 19
            ' GetalAsDouble returns 0 for empty or non-numeric text, so such input is rejected the
            ' same way as 0.
            If GP.GetalAsDouble = 0 Then
                Resp = MsgBox("U dient eerst een percentage in te geven.", , "Invoercontrole")
                GP.Focus()
                Exit Sub
            End If
            Fase = 23
            ' A percentage of 3 gives Perc = 1 + 3 / 100 = 1.03.
            Perc = 1 + GP.GetalAsDouble / 100
            ' Index 5 gives code 105. With nothing selected, SelectedIndex is -1, which gives 99
            ' and fails the check below unless scale salary is ticked.
            LoonK = 100 + LstLK.SelectedIndex
            If (Not ChkSchaalSal.Checked) And (LoonK < 100) Then
                MsgBox("Kies een loonkode of selecteer schaalsalaris.", , "Invoercontrole")
                Exit Sub
            End If
            ToevNr = 0
            Fase = 27
            ' The form is hidden, not closed, so FormClosing does not run yet and "frmKies" stays
            ' hidden while FrmOpslag is open.
            FrmOpslag.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - CmdDoor Clicked"
            ErPres()
        End Try
    End Sub

    Private Sub Cmdeind_Click(sender As Object, e As EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            Erbnaam = ""
            ' SluitOpslag runs before QuitApplication.
            SluitOpslag()
            QuitApplication()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - Cmdeind_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            Erbnaam = ""
            ' Clearing this flag makes FormClosing show "frmKies" again.
            quitingApplication = False
            Me.Close()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub chk_Afronden_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Afronden.CheckedChanged
        Try
            Fase = 0
            Erbnaam = ""
            ' Ticking the box enables the three options and preselects standard rounding. Clearing
            ' it disables them and unchecks all three, so every rounding flag ends up False.
            rdb_AfrondingStandaard.Enabled = chk_Afronden.Checked
            rdb_AfrondingBoven.Enabled = chk_Afronden.Checked
            rdb_AfrondingBeneden.Enabled = chk_Afronden.Checked
            rdb_AfrondingStandaard.Checked = chk_Afronden.Checked
            rdb_AfrondingBoven.Checked = False
            rdb_AfrondingBeneden.Checked = False
        Catch ex As Exception
            ErModule = "OpslagDN - FrmLk - chk_Afronden_CheckedChanged"
            ErPres()
        End Try
    End Sub
End Class
