' Lets the user pick an employer and then hands control to the period-choice form. Load fills the
' list from objListWerkGever, sorted by number or by name, and preselects the last opened
' employer. Open, or a double-click on the list, sets the shared WgNr, ditJaar and the employer
' master data, then hides this window. The StarterAlGedaan flag keeps StartAltijd from running
' again when this form loads a second time.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Start van LSSpaww: kiest de werkgever, zet WgNr, WG (LeesWgStam) en ditJaar, verbergt zich en toont
''' Frm_KeuzePer, dat dit venster bij Terug weer zichtbaar maakt.
''' </summary>
Public Class frm_WerkgeverKies

    Private Sub frm_WerkgeverKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            If StarterAlGedaan = False Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each wg As objListWerkGever In lijst
                lst_WerkGevers.Items.Add(wg.nummer & " " & wg.naam)
                ' Each match selects the item just added, so Count - 1 is its index.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            ' Falls back to the first entry when the last opened employer is absent; an empty list
            ' leaves nothing selected, and Open then returns at once.
            If lst_WerkGevers.SelectedIndex < 0 AndAlso lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "Spaww - frm_WerkgeverKies - FormLoad" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Open_Click(sender As Object, e As EventArgs) Handles cmd_Open.Click, lst_WerkGevers.DoubleClick
        Try
            Fase = 0 : ErBnaam = ""
            If lst_WerkGevers.SelectedItem Is Nothing Then Exit Sub
            ' The number is the first three characters of the text built in Load (number, space,
            ' name).
            WgNr = lst_WerkGevers.Text.Substring(0, 3)
            ' The four blocked administrations are checked only when multiUser holds this setting
            ' value; a match returns before WgNr's setting, the year or any form changes.
            If instellingen.multiUser = "199959" AndAlso (WgNr = gebruiker.administratieBlocked1 Or WgNr = gebruiker.administratieBlocked2 Or WgNr = gebruiker.administratieBlocked3 Or WgNr = gebruiker.administratieBlocked4) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie")
                Exit Sub
            End If
            instellingen.werkGeverLaatstGeopend = WgNr
            ' Int32.Parse throws on a non-numeric boekJaar; the Catch then reports it and no next
            ' form opens.
            ditJaar = Int32.Parse(instellingen.boekJaar)
            LeesWgStam()
            ' Hidden rather than closed so the period form can make it visible again on Terug.
            Me.Visible = False
            Dim frm As New Frm_KeuzePer
            frm.Show()
        Catch ex As Exception
            ErModule = "Spaww - frm_WerkgeverKies - cmd_Open_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub
End Class
