''' <summary>
''' Restores administrations that were copied without zipping: each chosen Bron\NNN is put back into
''' Pad\NNN, after asking before an existing folder is replaced. Made like frm_Unzip.
''' </summary>
Public Class frm_CopierenTerug

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_CopierenTerug_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            If quitingApplication = False Then
                Application.OpenForms("frm_Copieren").Visible = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - frm_CopierenTerug_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            quitingApplication = True
            CloseForm("frm_Copieren")
            QuitApplication()
            LogiZipGeneral.CheckReorg()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_CopierenTerug_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' When instellingen.multiUser is "199959", the source folder is kept per user in
            ' directoryForZip; otherwise it is kept in copieerAdres. cmd_Dir_Click writes a newly
            ' chosen folder back to the same place.
            If instellingen.multiUser = "199959" Then
                txt_Bron.Text = gebruiker.directoryForZip
            Else
                txt_Bron.Text = instellingen.copieerAdres
            End If
            ' A remembered folder that no longer exists is cleared, so the list stays empty until
            ' a folder is chosen.
            If Not IO.Directory.Exists(txt_Bron.Text) Then txt_Bron.Text = ""
            txt_Bestemming.Text = Pad
            If txt_Bron.Text.Trim.Length <> 0 Then GetAdministraties()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - frm_CopierenTerug_Load" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the folders in the source whose name is a three-digit administration number.
    ''' </summary>
    Private Sub GetAdministraties()
        Dim AdmNr As String
        Try
            Fase = 0 : ErBnaam = txt_Bron.Text
            lst_Administraties.Items.Clear()
            For Each map In IO.Directory.EnumerateDirectories(txt_Bron.Text)
                ' The text after the last separator is the folder's own name. "D:\kopie\012" gives
                ' "012", which is listed; "backup" or "12" is not.
                AdmNr = map.Substring(map.LastIndexOfAny({"\"c, "/"c}) + 1)
                If AdmNr.Length = 3 AndAlso IsNumeric(AdmNr) Then lst_Administraties.Items.Add(AdmNr)
            Next
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - GetAdministraties" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Dir_Click(sender As Object, e As EventArgs) Handles cmd_Dir.Click
        Try
            Fase = 0 : ErBnaam = ""
            fbd_GetBron.Description = "Selecteer de map waar de kopie staat."
            If fbd_GetBron.ShowDialog() = DialogResult.OK Then
                ' The trailing backslash matters because the restore joins this text directly with
                ' the number and cuts file names at its length plus 4.
                txt_Bron.Text = fbd_GetBron.SelectedPath + "\"
                GetAdministraties()
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = txt_Bron.Text
                Else
                    instellingen.copieerAdres = txt_Bron.Text
                End If
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Dir_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terugzetten_Click(sender As Object, e As EventArgs) Handles cmd_Terugzetten.Click
        Dim AdmNr As String
        Try
            Fase = 0 : ErBnaam = ""
            If lst_Administraties.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer een of meerdere administraties die teruggezet moeten worden.", ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            For Each AdmNr In lst_Administraties.SelectedItems
                Fase = 10
                ErBnaam = Pad & AdmNr
                ' An existing administration folder is only replaced after Yes, and the delete is
                ' recursive. No skips this number, and the loop goes on with the next selected
                ' one.
                If IO.Directory.Exists(Pad & AdmNr) Then
                    MessBody = "Voor deze administratie " & AdmNr & " bestaat al een map." & Environment.NewLine & _
                               "Nu wordt eerst de bestaande map verwijderd en dan de kopie teruggezet." & Environment.NewLine & "Akkoord?"
                    If MessageBox.Show(MessBody, ApplicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Continue For
                    IO.Directory.Delete(Pad & AdmNr, True)
                End If
                Fase = 20
                IO.Directory.CreateDirectory(Pad & AdmNr)
                For Each bestand In IO.Directory.EnumerateFiles(txt_Bron.Text & AdmNr)
                    ErBnaam = bestand
                    ' Only files directly in the source folder are copied, not subfolders. A
                    ' source of "D:\kopie\" has 9 characters, so "D:\kopie\012\a.dat" is cut at 13
                    ' and becomes "a.dat" under Pad & "012".
                    IO.File.Copy(bestand, Pad & AdmNr & "\" & bestand.Substring(txt_Bron.Text.Length + 4))
                Next
                ' The flag is set only after a folder was really copied. It stays set after this
                ' click, so CheckReorg starts the reorganisation on Einde.
                LogiZipGeneral.ErIsTerugGezet = True
            Next
            Cursor = Cursors.Default
            ' The flag is module-wide, so this message also appears when every answer was No but
            ' an earlier click had already restored something.
            If LogiZipGeneral.ErIsTerugGezet Then
                MessageBox.Show("De administraties zijn teruggezet. Na Einde wordt reorganiseren gestart.", ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Fase (10 while removing, 20 while copying) and ErBnaam are left at the step and path
            ' where it failed. The remaining selected administrations are not restored.
            Cursor = Cursors.Default
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Terugzetten_Click" : ErPres()
        End Try
    End Sub
End Class
