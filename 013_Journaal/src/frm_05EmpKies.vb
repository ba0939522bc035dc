Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Kiest de ene werknemer van een journaal of analyse (JPPop/AnaPop): zet GekozenEmp (nummer, 4 tekens)
''' en EmpNaam. De werknemers komen uit objListWerkNemer, dat de licentie bewaakt.
''' </summary>
Friend Class frm_05EmpKies

    Private Sub frm_05EmpKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Dim objWn As New objListWerkNemer
            Dim lijst As List(Of objListWerkNemer) = objWn.ReadFile(instellingen, WgNr)
            If lijst Is Nothing Then Exit Sub
            objWn.Sorteer(lijst, instellingen.werkNemerVolgorde = "0")
            For Each wn As objListWerkNemer In lijst
                lst_WerkNemers.Items.Add(wn.nummer & " " & wn.naam)
                If wn.nummer = instellingen.werkNemerLaatstGeopend Then lst_WerkNemers.SelectedIndex = lst_WerkNemers.Items.Count - 1
            Next
        Catch ex As Exception
            ErModule = "Journaal(DN) - frm_05EmpKies - FormLoad" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click, lst_WerkNemers.DoubleClick
        If lst_WerkNemers.SelectedItem Is Nothing Then Exit Sub
        GekozenEmp = lst_WerkNemers.Text.Substring(0, 4)
        EmpNaam = lst_WerkNemers.Text
        instellingen.werkNemerLaatstGeopend = GekozenEmp
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
