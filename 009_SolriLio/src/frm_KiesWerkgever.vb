' Starts the program by choosing the employer whose data the sort options will work on. Load runs
' the one-time startup and fills the list, sorted by number ("0") or by name, with the last opened
' employer selected. Volgende checks the choice and access, stores WgNr and the employer master
' data, then hides this screen and shows frm_SorteringOpties. Closing this form writes the
' settings back, so the last opened employer persists.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Startscherm: de werkgever kiezen. Volgende leest de werkgever in en opent de sorteeropties; dit
''' scherm wordt verborgen en komt terug als de sorteeropties sluiten.
''' </summary>
Public Class frm_KiesWerkgever

    Private Sub frm_KiesWerkgever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            If StarterAlGedaan = False Then
                StartAltijd()
                ' Starter runs here only on the first load, after StartAltijd, guarded by the same
                ' flag.
                Starter()
                StarterAlGedaan = True
            End If

            ' "0" sorteert op nummer, anders op naam; de laatst geopende werkgever wordt gekozen.
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each werkGever As objListWerkGever In lijst
                lst_WerkGevers.Items.Add($"{werkGever.nummer} {werkGever.naam}")
                If werkGever.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            ' An empty list leaves the selection at -1, which Volgende catches with its message.
            If lst_WerkGevers.SelectedIndex = -1 And lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_KiesWerkgever - frm_KiesWerkgever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0 : ErBnaam = ""
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer een administratie.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Relies on the list text starting with the three-character number, as added in Load.
            Dim nummer As String = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
            ' A blocked administration stops here before WgNr is touched, so the previous employer
            ' stays current.
            If instellingen.multiUser = "199959" AndAlso (nummer = gebruiker.administratieBlocked1 Or nummer = gebruiker.administratieBlocked2 Or nummer = gebruiker.administratieBlocked3 Or nummer = gebruiker.administratieBlocked4) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' WgNr must be set before LeesWgStam, which reads the master data for the current
            ' WgNr.
            WgNr = nummer
            instellingen.werkGeverLaatstGeopend = WgNr
            LeesWgStam()

            Dim frmSortering As New frm_SorteringOpties
            ' Hidden, not closed: closing would run FormClosing and end this screen.
            Me.Visible = False
            frmSortering.Show()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_KiesWerkgever - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_KiesWerkgever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkgever_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' Persists werkGeverLaatstGeopend and the other settings for the next start.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_KiesWerkgever - frm_KiesWerkgever_FormClosing"
            ErPres()
        End Try
    End Sub
End Class
