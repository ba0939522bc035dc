''' <summary>
''' Startscherm van Werknemer: kies een werkgever en een werknemer om te muteren, of maak met Nieuw een nieuwe
''' werknemer (Frm_NweNr); na Kopiëren in frm_WerkNemer (ArbeidsVerhouding2) wordt dat de kopie, bij de werkgever
''' die hier gekozen is. Daarna opent frm_WerkNemer en sluit dit scherm.
''' </summary>
Public Class frm_KiesWerknemer

    Private Sub frm_KiesWerknemer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim idx As Integer
        Try
            ErBnaam = ""
            Fase = 0
            ' The fixed tables are read once per run, so reopening this screen does not read them
            ' again.
            If StarterAlGedaan = False Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If
            Text = "Muteren werknemers " & AP(33).ToString
            If ArbeidsVerhouding2 Then lbl_KiesWerknemer.Text = "Nieuw maakt de kopie van werknemer " & AV2Emp
            Fase = 2
            ' idx stays 0 when no employer matches werkGeverLaatstGeopend, so the first employer
            ' is selected in that case.
            For Each werkGever As LogiSal.objListWerkGever In New LogiSal.objListWerkGever().ReadFile(instellingen, gebruiker, "")
                lst_WerkGevers.Items.Add(werkGever.nummer & " " & werkGever.naam)
                If werkGever.nummer = instellingen.werkGeverLaatstGeopend Then idx = lst_WerkGevers.Items.Count - 1
            Next
            ' Setting SelectedIndex from -1 fires lst_WerkGevers_SelectedIndexChanged, which reads
            ' that employer and fills the employee list.
            If lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = idx
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>Eenmalig bij de start: de vaste tabellen (nationaliteiten als "0001 Nederlandse").</summary>
    Private Sub Starter()
        Try
            Fase = 2
            LeesNatioosFix()
            For j As Integer = 1 To NatnLaatste
                ' The code is taken from the last four characters and the name from everything
                ' before the separating character: "Nederlandse 0001" becomes "0001 Nederlandse".
                Natn(j) = Natn(j).Substring(Natn(j).Length - 4) & " " & Natn(j).Substring(0, Natn(j).Length - 5)
            Next
            Fase = 4
            LeesCaoFix()
            LeesLandenFix()
            LeesLicentieGegevens()
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - Starter"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest de werkgever (WG, looncodes, afdelingen, EmpDex) en toont de werknemers die de licentie toelaat.</summary>
    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim werkNemers As List(Of LogiSal.objListWerkNemer) = Nothing
        Try
            ErBnaam = ""
            Fase = 0
            ' The employer number is the first three characters of the item, as it was added in
            ' Load.
            WgNr = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
            WGnaam = lst_WerkGevers.SelectedItem.ToString
            instellingen.werkGeverLaatstGeopend = WgNr
            LeesWgStam()
            LeesLoonKode(WgNr)
            LeesWgAfd()
            lst_WerkNemers.Items.Clear()
            Fase = 4
            ' werkNemers stays Nothing when the index file does not exist; LeesEmpDex still runs,
            ' and the loop below is then skipped.
            If IO.File.Exists(Pad & WgNr & "\" & WgNr & "emdex.dat") Then werkNemers = New LogiSal.objListWerkNemer().ReadFile(instellingen, WgNr)
            LeesEmpDex()
            If werkNemers Is Nothing Then Exit Sub
            For Each werkNemer As LogiSal.objListWerkNemer In werkNemers
                lst_WerkNemers.Items.Add(werkNemer.nummer & " " & werkNemer.naam)
                ' The last-opened employee is preselected while the list is being filled.
                If werkNemer.nummer = instellingen.werkNemerLaatstGeopend Then lst_WerkNemers.SelectedIndex = lst_WerkNemers.Items.Count - 1
            Next
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Openen_Click(sender As Object, e As EventArgs) Handles cmd_Openen.Click, lst_WerkNemers.DoubleClick
        Try
            ErBnaam = ""
            Fase = 0
            If lst_WerkNemers.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer een werknemer.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The employee number is the first four characters of the item; Bnaam combines it with
            ' the employer number into the file path.
            EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
            EmpNaam = lst_WerkNemers.SelectedItem.ToString
            Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            ' When CheckBestandOpen returns True, the employee is not opened; otherwise the file
            ' is registered as open before it is read.
            If CheckBestandOpen() Then Exit Sub
            SchrijfOpenBestandenFix(True, False)
            NweEmp = False
            OpenWerkNemer()
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - cmd_Openen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Nieuw_Click(sender As Object, e As EventArgs) Handles cmd_Nieuw.Click
        Try
            ErBnaam = ""
            Fase = 0
            If lst_WerkGevers.SelectedIndex = -1 Then
                MessageBox.Show("Kies eerst een werkgever.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' OpenWerkNemer runs only on an OK from Frm_NweNr and reads whatever employee EmpNr
            ' then holds.
            If Frm_NweNr.ShowDialog(Me) = DialogResult.OK Then OpenWerkNemer()
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - cmd_Nieuw_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>Leest werknemer EmpNr (ook als OriEmp, om wijzigingen te zien), opent frm_WerkNemer en sluit dit scherm.</summary>
    Private Sub OpenWerkNemer()
        LeesEmpStam()
        ' All fields 1 through 211 are copied after LeesEmpStam, so OriEmp holds the values
        ' exactly as read.
        For i As Integer = 1 To 211
            OriEmp(i) = Emp(i)
        Next
        instellingen.werkNemerLaatstGeopend = EmpNr
        Dim werkNemerForm As New frm_WerkNemer
        werkNemerForm.Show()
        Close()
    End Sub

    Private Sub cmd_Exit_Click(sender As Object, e As EventArgs) Handles cmd_Exit.Click
        QuitApplication()
    End Sub

    ''' <summary>
    ''' This also runs after OpenWerkNemer closes the screen, so the last employer and employee
    ''' chosen are written to the settings every time the screen closes.
    ''' </summary>
    Private Sub frm_KiesWerknemer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Werknemer - frm_KiesWerknemer - FormClosed"
            ErPres()
        End Try
    End Sub
End Class
