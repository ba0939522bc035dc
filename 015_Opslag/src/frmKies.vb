' Lets the user pick an employer and then either all employees or one, checks the choice and the
' user's access, and then hands over to FrmLK. The handover runs through shared globals: WgNr,
' WgNaam, Keuze, EmpNr, EmpNaam, and the index read by LeesEmpDex. Choosing an employer refills
' the employee list. Both lists are sorted by the stored order settings and preselect the
' last-opened entries from instellingen.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Start van Opslag: kiest de werkgever en alle werknemers of één werknemer, leest de werknemersindex,
''' verbergt zich en toont FrmLK, dat dit venster bij Terug weer zichtbaar maakt.
''' </summary>
Public Class frmKies

    Private Sub frmKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' The startup code runs once per run, guarded by StarterAlGedaan.
            If StarterAlGedaan = False Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            ' The second argument is True only when werkGeverVolgorde is "0".
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each wg As objListWerkGever In lijst
                lst_WerkGevers.Items.Add(wg.nummer & " " & wg.naam)
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            ' Falls back to the first employer when the last-opened one is not listed; setting the
            ' index fills the employee list through SelectedIndexChanged.
            If lst_WerkGevers.SelectedIndex < 0 AndAlso lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "OpslagDN - frmKies - frmKies_Load" : ErPres()
        End Try
    End Sub

    ''' <summary>De werknemers komen uit objListWerkNemer, dat de licentie bewaakt.</summary>
    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            Fase = 0 : ErBnaam = ""
            lst_WerkNemers.Items.Clear()
            Dim objWn As New objListWerkNemer
            ' The first three characters of the selected text are the employer number; when
            ' ReadFile returns Nothing, the list stays empty.
            Dim lijst As List(Of objListWerkNemer) = objWn.ReadFile(instellingen, lst_WerkGevers.Text.Substring(0, 3))
            If lijst Is Nothing Then Exit Sub
            objWn.Sorteer(lijst, instellingen.werkNemerVolgorde = "0")
            For Each wn As objListWerkNemer In lijst
                lst_WerkNemers.Items.Add(wn.nummer & " " & wn.naam)
                If wn.nummer = instellingen.werkNemerLaatstGeopend Then lst_WerkNemers.SelectedIndex = lst_WerkNemers.Items.Count - 1
            Next
        Catch ex As Exception
            ErModule = "OpslagDN - frmKies - lst_WerkGevers_SelectedIndexChanged" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Verder_Click(sender As Object, e As EventArgs) Handles cmd_Verder.Click
        Try
            Fase = 0 : ErBnaam = ""
            If lst_WerkGevers.SelectedItem Is Nothing Then
                MessageBox.Show("Selecteer een administratie.", "Opslag", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            WgNr = lst_WerkGevers.Text.Substring(0, 3)
            ' Under the same multiUser value checked in Starter, an employer that matches any of
            ' the user's four blocked entries is refused.
            If instellingen.multiUser = "199959" AndAlso (WgNr = gebruiker.administratieBlocked1 Or WgNr = gebruiker.administratieBlocked2 Or WgNr = gebruiker.administratieBlocked3 Or WgNr = gebruiker.administratieBlocked4) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie", "Opslag", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Refused when the employer has no employees, or when "one" is chosen without a
            ' selection; with "all" chosen, no selection is needed.
            If lst_WerkNemers.Items.Count = 0 Or (rdb_Een.Checked And lst_WerkNemers.SelectedItem Is Nothing) Then
                MessageBox.Show("Geen werknemer gekozen.", "Opslag", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 10
            ' Substring(4) drops the three-digit number and the space: "012 Bakkerij" gives
            ' "Bakkerij".
            WgNaam = lst_WerkGevers.Text.Substring(4)
            instellingen.werkGeverLaatstGeopend = WgNr
            LeesEmpDex()
            ' Keuze 1 takes EmpNr from the first four characters; Keuze 0 (all employees) leaves
            ' EmpNr as it was.
            If rdb_Een.Checked Then
                Keuze = 1
                EmpNaam = lst_WerkNemers.Text
                EmpNr = EmpNaam.Substring(0, 4)
                instellingen.werkNemerLaatstGeopend = EmpNr
            Else
                Keuze = 0
            End If
            FrmLK.Show()
            ' The form is hidden rather than closed, so FrmLK can show it again.
            Me.Hide()
        Catch ex As Exception
            ErModule = "OpslagDN - frmKies - cmd_Verder_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        ' The settings are written before quitting, so the last-opened choices are kept.
        SluitOpslag()
        QuitApplication()
    End Sub
End Class
