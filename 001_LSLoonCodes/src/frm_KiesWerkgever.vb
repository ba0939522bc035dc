' Lists the employers and lets the user choose one, or the master table, before the looncodes are
' edited. Load fills the list from objListWerkGever in the configured order and preselects the
' last opened employer, or else the first one. The LoonCodes button sets the shared state that
' loonCodesGeneral reads: masterMuteer from the checkbox, or WgNr and wgNaam taken from the
' selected item. It then opens frm_LoonCode and hides this form.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Start van LoonCodes: kiest een werkgever of de mastertabel, zet WgNr, wgNaam en masterMuteer, verbergt
''' zich en toont frm_LoonCode, dat dit venster bij Terug weer zichtbaar maakt.
''' </summary>
Public Class frm_KiesWerkgever

    Private Sub frm_KiesWerkgever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' The flag stops StartAltijd from running again on later loads of this form.
            If StarterAlGedaan = False Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            ' The second argument is True only when werkGeverVolgorde is "0".
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each wg As objListWerkGever In lijst
                lst_WerkGevers.Items.Add(wg.nummer & " " & wg.naam)
                ' The item just added is the last one, so Count - 1 selects it. If the number
                ' appears twice, the later item stays selected.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            ' An empty list leaves nothing selected, and the button then refuses to go on unless
            ' master mode is ticked.
            If lst_WerkGevers.SelectedIndex < 0 AndAlso lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkgever - frm_KiesWerkgever_Load" : ErPres()
        End Try
    End Sub

    Private Sub cmd_LoonCodes_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodes.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' In master mode WgNr and wgNaam are not set and keep their earlier values.
            masterMuteer = chk_Master.Checked
            If Not masterMuteer Then
                If lst_WerkGevers.SelectedItem Is Nothing Then
                    MessageBox.Show("Selecteer een administratie.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Items read "nummer naam", so the number is the first three characters and the
                ' name starts after the space. For example, "012 Voorbeeld" gives WgNr "012" and
                ' wgNaam "Voorbeeld".
                WgNr = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
                ' The four blocked administrations of the login are checked only when multiUser
                ' has exactly this value.
                If instellingen.multiUser = "199959" AndAlso (WgNr = gebruiker.administratieBlocked1 Or WgNr = gebruiker.administratieBlocked2 Or WgNr = gebruiker.administratieBlocked3 Or WgNr = gebruiker.administratieBlocked4) Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                wgNaam = lst_WerkGevers.SelectedItem.ToString.Substring(4)
                ' This lets the next Load preselect this employer.
                instellingen.werkGeverLaatstGeopend = WgNr
            End If
            Dim frm As New frm_LoonCode
            frm.Show()
            ' The form is hidden rather than closed, so frm_LoonCode can make it visible again.
            Me.Visible = False
        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkgever - cmd_LoonCodes_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub
End Class
