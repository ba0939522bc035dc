Imports LogiSal.GeneralFunctions

Public Class Frm2Inhoud
    ''' <summary>
    ''' Runs before the focused control sees the key, because KeyPreview is on. Fase and ErBnaam are
    ''' reset on every key press.
    ''' </summary>
    Private Sub Frm2Inhoud_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Turns Enter into Tab, so Enter moves focus to the next control. The Enter key itself
            ' is then suppressed.
            If e.KeyCode = Keys.Enter Then  'enter = tab
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.salarishelp.example/html/helpdesk/Corrigeren_WGpremies.htm")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the employer file is free, then reads the employer data. It fills the title
    ''' text, the reservation table and the list of deductions, and enables the premium types that
    ''' are found.
    ''' </summary>
    Private Sub Frm2Inhoud_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Tekst As String
        Dim Cnt1, Cnt2, Tel As Integer
        Try
            Fase = 4    'pad tot werkgever
            Bnaam = Pad + WgNr + "\" + WgNr + "WG.dat"
            Fase = 10
            Call CheckBestandOpen()
            ' If CBO is 1, the file is in use, so the form stops here and sets Oude to "eruit". In
            ' that case nothing is read and the list stays empty.
            If CBO = 1 Then
                Resp = MsgBox("Bestand " + Bnaam + " is reeds in gebruik!" +
                    Chr(13) + "Sluit eerst andere module af.", vbOKOnly, "Controle")
                Oude = "eruit"
                Exit Sub
            End If

            Fase = 20   'bestanden openen
            Fase = 30   'werkgever-constanten inlezen
            Call LeesWgStam()
            Tekst = "U heeft gekozen voor administratie " + WgNaam    'naam werkgever
            Tekst = Tekst + Chr(13) : Tekst = Tekst + Chr(13)
            Tekst = Tekst + "Kies rechts in de lijst welke inhouding u wilt corrigeren. Of kies links voor een soort."
            Tekst = Tekst + Chr(13)
            Tekst = Tekst + "Of selecteer linksonder voor reservering."
            Tekst = Tekst + Chr(13)
            Tekst = Tekst + "U kunt per keer maximaal 1 inhouiding corrigeren."
            Tekst = Tekst + Chr(13)
            lbl_FormTitle.Text = Tekst

            Fase = 32
            Call LeesReserveringen(WgNr)  'inlezen van alle geldende reserveringen
            Fase = 34
            Tel = 0
            ' Flattens the 9 x 30 ResStam table into Reser row by row, so Tel runs from 1 to 270.
            ' For example, ResStam(2,1) lands in Reser(31).
            For Cnt1 = 1 To 9
                For Cnt2 = 1 To 30
                    Tel = Tel + 1
                    Reser(Tel) = ResStam(Cnt1, Cnt2) 'gedefinieerde reserveringen tbv departement
                Next Cnt2
            Next Cnt1

            Fase = 40  ' omrekenen omschrijvingen naar soorten inhoudingen omschrijven
            ' Each deduction n takes a block of 30 entries in WG. Offset 50 is its description, 51
            ' a flag and 52 its code. Only deductions 8 to 15 are scanned for types: for Cnt1 = 8
            ' this reads WG(290), WG(291) and WG(292).
            For Cnt1 = 8 To 15
                If WG(52 + Cnt1 * 30) = "WNSWA*" Then 'Wajong sector
                    ' The sector option is taken only when the flag is "J". If several deductions
                    ' carry the same code, the last one found sets the number.
                    If WG(51 + Cnt1 * 30) = "J" Then    'Wajong sector
                        NrWa = Cnt1           ' nummer van de Wajong inhouding
                        OptKies0.Text = "Soort-Sectorpremie" 'Soort-Sectorpremie
                        OptKies0.Enabled = True
                    End If
                ElseIf WG(52 + Cnt1 * 30) = "WNSWAOBASIS*" Then   ' WaoBasis
                    NrWaoBasis = Cnt1       ' positie van de WaoBasis in inhoudingen
                    OptKies1.Text = "Soort-WaoBasis"  'gewone WAO-premie
                    OptKies1.Enabled = True
                ElseIf WG(52 + Cnt1 * 30) = "WNSWHK*" Then      'WHK 
                    NrWaoDiff = Cnt1      'positie van WAO diff in inhoudingen
                    OptKies2.Text = "Soort-WHK" 'WaoDiff-preminie
                    OptKies2.Enabled = True
                End If
            Next Cnt1

            For Cnt1 = 0 To 29
                LstInhn.Items.Add(WG(50 + Cnt1 * 30))    'inhoudingen naar de listbox
            Next Cnt1
            ' Setting this fires CheckedChanged, which runs OptieKlik. OptieKlik clears and
            ' refills the list, so the items added just above are not doubled.
            OptKies3.Checked = True
            LstInhn.SelectedIndex = 0

            InhKeuze = 0    'inhouding Wajong
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm2Inhoud - FormLoad"
            Call ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Turns the chosen option into InhKeuze, 0 to 4, and the list position into ChInhNr. It then
    ''' shows Frm3Procent and hides this form, so this instance and its choices are kept.
    ''' </summary>
    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            GaatOmSector = False
            InhKeuze = -1
            Fase = 4                     'Volgende inhouding
            If OptKies0.Checked = True Then
                InhKeuze = 0
                GaatOmSector = True
            ElseIf OptKies1.Checked = True Then
                InhKeuze = 1
            ElseIf OptKies2.Checked = True Then
                InhKeuze = 2
            ElseIf OptKies3.Checked = True Then
                InhKeuze = 3
            ElseIf Optkies4.Checked = True Then
                InhKeuze = 4       'reservering
            End If
            ' ChInhNr counts from 1. For example, list index 9 gives 10, and its code is WG(52 + 9
            ' * 30) = WG(322), the same layout used in Load.
            ChInhNr = LstInhn.SelectedIndex + 1
            Fase = 7    'nummer van deze inhouding
            If InhKeuze < 0 Then
                Resp = MsgBox("Maak een keuze uit 1 van de inhoudingen", vbOKOnly, "Corrigeren premies")
                Exit Sub
            Else
                ' A deduction picked from the list counts as a sector premium when its code is
                ' "WNSWA*", whichever option is chosen.
                If WG(52 + (ChInhNr - 1) * 30) = "WNSWA*" Then     'Sector-premie
                    GaatOmSector = True
                End If
            End If
            Fase = 9
            Frm3Procent.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm2Inhoud - CmdVolgendeKlik"
            Call ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        SendKeys.Send("{F2}")
    End Sub

    ''' <summary>
    ''' Shared by all five option buttons. A switch raises CheckedChanged on the button that clears
    ''' and on the one that sets. This sub reads only the current Checked states, so the last call
    ''' decides.
    ''' </summary>
    Sub OptieKlik()
        Dim Cnt As Integer
        Try
            ' The list is only usable for "from the list" or reservation. For the three premium
            ' types, no selection is needed.
            If OptKies3.Checked = True Or Optkies4.Checked = True Then
                lblInhn.Enabled = True : LstInhn.Enabled = True
            Else
                lblInhn.Enabled = False : LstInhn.Enabled = False
            End If
            LstInhn.Items.Clear()       ' per XX inhoudingen in de lijst opnemen    
            If Optkies4.Checked = True Then
                ' In reservation mode the list holds nine entries, the second column of ResStam
                ' rows 1 to 9. ChInhNr then counts from 1 to 9.
                For Cnt = 1 To 9
                    LstInhn.Items.Add(ResStam(Cnt, 2))    'premie-omschrijving naar de listbox
                Next
                LstInhn.SelectedIndex = 0
            Else
                ' Otherwise it holds all 30 deduction descriptions, WG(50) to WG(920), in steps of
                ' 30.
                For Cnt = 0 To 29
                    LstInhn.Items.Add(WG(50 + Cnt * 30))    'inhoudingen naar de listbox
                Next
                If OptKies3.Checked = True Then LstInhn.SelectedIndex = 0
            End If
            GaatOmSector = False
            If OptKies0.Checked = True Then
                InhKeuze = 0
                GaatOmSector = True
            ElseIf OptKies1.Checked = True Then
                InhKeuze = 1
            ElseIf OptKies2.Checked = True Then
                InhKeuze = 2
            ElseIf OptKies3.Checked = True Then
                InhKeuze = 3
            ElseIf Optkies4.Checked = True Then
                InhKeuze = 4
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm2Inhoud - Sub OptieKlik"
            Call ErPres()
        End Try
    End Sub

    Private Sub OptKies3_CheckedChanged(sender As Object, e As EventArgs) Handles OptKies3.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub OptKies0_CheckedChanged(sender As Object, e As EventArgs) Handles OptKies0.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub OptKies1_CheckedChanged(sender As Object, e As EventArgs) Handles OptKies1.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub OptKies2_CheckedChanged(sender As Object, e As EventArgs) Handles OptKies2.CheckedChanged
        OptieKlik()
    End Sub

    Private Sub Optkies4_CheckedChanged(sender As Object, e As EventArgs) Handles Optkies4.CheckedChanged
        OptieKlik()
    End Sub

    ''' <summary>
    ''' Close, unlike the Hide in cmd_Volgende_Click, ends this instance. Opening the form again
    ''' runs Load anew.
    ''' </summary>
    Private Sub Cmd_Vorige_Click(sender As Object, e As EventArgs) Handles Cmd_Vorige.Click
        Try
            Frm1Wg.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm2Inhoud - Cmd_VorigeKlik"
            Call ErPres()
        End Try

    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Call QuitApplication()
    End Sub
End Class
