' Chooses the employer for the premium correction and passes it to the next step. Load fills the
' list sorted by number or name and preselects the last opened employer. Volgende checks the
' selection and access, then sets WgNr, WgNaam, the last-opened setting and EmpDeelOok before
' showing Frm2Inhoud and hiding itself.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Kiest de werkgever: zet WgNr, WgNaam en EmpDeelOok, verbergt zich en toont Frm2Inhoud (Vorige daar toont
''' dit venster weer).
''' </summary>
Public Class Frm1Wg

    Private Sub Frm1Wg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each wg As objListWerkGever In lijst
                LstWg.Items.Add(wg.nummer & " " & wg.naam)
                ' Selecting the just-added item makes Count - 1 its index.
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then LstWg.SelectedIndex = LstWg.Items.Count - 1
            Next
            ' With no match the first employer is taken; an empty list leaves -1, and Volgende
            ' asks for a choice.
            If LstWg.SelectedIndex < 0 AndAlso LstWg.Items.Count > 0 Then LstWg.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm1Wg - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            If LstWg.SelectedItem Is Nothing Then
                Resp = MsgBox("Kies een administratie", vbOKOnly, "Corrigeren premies")
                Exit Sub
            End If
            WgNr = LstWg.SelectedItem.ToString.Substring(0, 3)
            ' On a blocked number WgNr has already been overwritten but WgNaam and the setting
            ' have not.
            If instellingen.multiUser = "199959" AndAlso (WgNr = gebruiker.administratieBlocked1 Or WgNr = gebruiker.administratieBlocked2 Or WgNr = gebruiker.administratieBlocked3 Or WgNr = gebruiker.administratieBlocked4) Then
                Resp = MsgBox("U heeft geen toegang tot deze administratie", vbOKOnly, "Corrigeren premies")
                Exit Sub
            End If
            ' The name is everything after "nnn ", the three-digit number and its space.
            WgNaam = LstWg.SelectedItem.ToString.Substring(4)
            instellingen.werkGeverLaatstGeopend = WgNr
            ' The checkbox value is captured now; later steps read EmpDeelOok, not the control.
            EmpDeelOok = ChkEmpDeel.Checked
            Frm2Inhoud.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm1Wg - CmdVolgendeKlik"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Goes back to the hidden start form rather than creating a new one.
    ''' </summary>
    Private Sub Cmd_Vorige_Click(sender As Object, e As EventArgs) Handles Cmd_Vorige.Click
        Frm0start.Show()
        Me.Hide()
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub
End Class
