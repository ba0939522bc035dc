' Fills the list with one entry per employer, written as number, a space and the name, in the
' order Sorteer gives, and preselects the employer opened last or else the first entry. Volgende
' splits the chosen entry back into WgNr and WgNaam. In multi-user mode it refuses administraties
' blocked for the user. It then records the choice and hands control to Frm2Param, while Einde
' ends the program.
Imports LogiSal

''' <summary>
''' Start van WijzigDatum: kiest de werkgever, zet WgNr en WgNaam, verbergt zich en toont Frm2Param (Vorige
''' daar toont dit venster weer).
''' </summary>
Public Class Frm1Wg

    Private Sub Frm1Wg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' The flag makes StartAltijd run only the first time this Load runs.
            If StarterAlGedaan = False Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each wg As objListWerkGever In lijst
                LstWg.Items.Add(wg.nummer & " " & wg.naam)
                ' If several employers share that number, the last one in the list stays selected.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then LstWg.SelectedIndex = LstWg.Items.Count - 1
            Next
            ' With an empty list nothing is selected, so Volgende only shows its message.
            If LstWg.SelectedIndex < 0 AndAlso LstWg.Items.Count > 0 Then LstWg.SelectedIndex = 0
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum(DN) - Frm1Wg - FormLoad" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            If LstWg.SelectedItem Is Nothing Then
                MsgBox("Kies een administratie", , "Wijzigen periodedatum")
                Exit Sub
            End If
            ' Assumes a three-character number: "012 Bakkerij" gives WgNr "012" and, from
            ' Substring(4), WgNaam "Bakkerij".
            WgNr = LstWg.SelectedItem.ToString.Substring(0, 3)
            If instellingen.multiUser = "199959" AndAlso (WgNr = gebruiker.administratieBlocked1 Or WgNr = gebruiker.administratieBlocked2 Or WgNr = gebruiker.administratieBlocked3 Or WgNr = gebruiker.administratieBlocked4) Then
                MsgBox("U heeft geen toegang tot deze administratie", , "Wijzigen periodedatum")
                Exit Sub
            End If
            WgNaam = LstWg.SelectedItem.ToString.Substring(4)
            instellingen.werkGeverLaatstGeopend = WgNr
            Frm2Param.Show()
            Me.Hide()
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum(DN) - Frm1Wg - Cmd_VolgendeKlik" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        GeneralFunctions.QuitApplication()
    End Sub
End Class
