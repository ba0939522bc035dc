' Starts the payments program by choosing an employer, then opens either the payment statement or
' the Sepa screen. Load runs BetalenStart once and fills the list like the other employer pickers.
' Betaalstaat needs a selected, accessible employer and reads its master data and wage codes
' first; Sepa needs no selection. Closing this form marks the application as quitting and calls
' BetalenSluit. Fase and ErModule are set before each stage, so ErPres in the Catch runs with the
' current stage and handler name.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Startscherm: de werkgever kiezen. Betaalstaat leest de werkgever en zijn looncodes in en opent
''' frm_06BetaalSlipPeriode; Sepa opent frm_06Sepa (alle werkgevers). Dit scherm wordt verborgen en
''' komt terug als die schermen sluiten; bij het sluiten volgt BetalenSluit.
''' </summary>
Public Class frm_06WerkgeverKies

    Private Sub frm_06WerkgeverKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            If StarterAlGedaan = False Then
                StartAltijd()
                ' BetalenStart follows StartAltijd and, like it, runs only on the first load.
                BetalenStart()
                StarterAlGedaan = True
            End If

            Fase = 10
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each werkGever As objListWerkGever In lijst
                lst_WerkGevers.Items.Add($"{werkGever.nummer} {werkGever.naam}")
                If werkGever.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            ' Without a match the first employer is selected; an empty list stays at -1.
            If lst_WerkGevers.SelectedIndex = -1 And lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "Betalen - frm_06WerkgeverKies - frm_06WerkgeverKies_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Betaalstaat_Click(sender As Object, e As EventArgs) Handles cmd_Betaalstaat.Click
        Try
            Fase = 0 : ErBnaam = ""
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer een administratie.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim nummer As String = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
            ' Only under this multiUser value are the four blocked numbers checked; a match exits
            ' before WgNr changes.
            If instellingen.multiUser = "199959" AndAlso (nummer = gebruiker.administratieBlocked1 Or nummer = gebruiker.administratieBlocked2 Or nummer = gebruiker.administratieBlocked3 Or nummer = gebruiker.administratieBlocked4) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 10
            WgNr = nummer
            instellingen.werkGeverLaatstGeopend = WgNr
            ' The master data is read first, then the wage codes of the same WgNr the statement
            ' will use.
            LeesWgStam()
            LeesLoonKode(WgNr)

            Dim betaalStaat As New frm_06BetaalSlipPeriode
            Me.Visible = False
            betaalStaat.Show()
        Catch ex As Exception
            ErModule = "Betalen - frm_06WerkgeverKies - cmd_Betaalstaat_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' No employer check: the Sepa screen covers all employers, so it opens even with an empty
    ''' list.
    ''' </summary>
    Private Sub cmd_Sepa_Click(sender As Object, e As EventArgs) Handles cmd_Sepa.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim sepa As New frm_06Sepa
            Me.Visible = False
            sepa.Show()
        Catch ex As Exception
            ErModule = "Betalen - frm_06WerkgeverKies - cmd_Sepa_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Close raises FormClosing, which does the shutdown work.
            Close()
        Catch ex As Exception
            ErModule = "Betalen - frm_06WerkgeverKies - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_06WerkgeverKies_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' De andere schermen zoeken dit scherm dan niet meer op.
            quitingApplication = True
            ' Runs after the flag is set, and also when the window is closed from its title bar.
            BetalenSluit()
        Catch ex As Exception
            ErModule = "Betalen - frm_06WerkgeverKies - frm_06WerkgeverKies_FormClosing"
            ErPres()
        End Try
    End Sub
End Class
