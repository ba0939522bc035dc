Imports LogiSal.GeneralFunctions

''' <summary>
''' Lets the user pick which deduction the current wage code is linked to, and stores the choice as
''' a three-character code in loonCodesGeneral.LK7. Load fills the list with a no-link entry
''' followed by WG entries. A click on the list writes the code, sets gegevensGewijzigd and closes
''' the form, while Terug closes it without changing anything. Every handler first clears Fase and
''' ErBnaam, and on an exception sets ErModule to its own name before calling ErPres.
''' </summary>
Public Class frm_Koppeling

    Private Sub frm_Koppeling_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            ' Enter moves focus to the next control like Tab, and the early exit means the F-key
            ' check below is skipped for that keystroke.
            If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}") : Exit Sub

            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.salarishulp.example/html/helpdesk/Loonkodes_Alg.htm")
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-frm_Koppeling_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Koppeling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""

            ' The flag stays True only while the list is being filled, so code that checks it can
            ' tell these programmatic changes apart from user actions.
            loonCodesGeneral.throughCode = True

            Me.Text = "SelnoDor Koppeling."
            lbl_FormTitle.Text = "Handmatig berekende premies kunnen ook gekoppeld worden aan cumulatieven." & Environment.NewLine & _
                       "u dient hiervoor 1 van de inhoudingen aan te wijzen waaraan deze inhouding" & Environment.NewLine & _
                       "gekoppeld wordt. Houdt u er rekening mee dat als de betreffende inhouding" & Environment.NewLine & _
                       "bij de werkgever aan staat (toegepast wordt) en tot een inhouding bij de" & Environment.NewLine & _
                       "werknemer leidt, er dus twee inhoudingen berekend worden en ook doorgeteld" & Environment.NewLine & _
                       "in de cumulatieven."
            lbl_uitleg.Text = "Weet u overigens zeker dat" & Environment.NewLine & _
                                "u de premies niet automatisch" & Environment.NewLine & _
                                "kunt laten berekenen? Kijk" & Environment.NewLine & _
                                "in het werkgeversbestand naar" & Environment.NewLine & _
                                "de tab inhoudingen en lees" & Environment.NewLine & _
                                "de handleiding er op na." & Environment.NewLine & _
                                "In veel gevallen kunt u de" & Environment.NewLine & _
                                "premies laten berekenen."

            ' This entry must stay at index 0, because the click handler maps index 0 to "000".
            lst_Koppelingen.Items.Add("Geen koppeling")

            ' The loop reads WG at 50, 80, … 920, which gives 30 entries at list indices 1 to 30,
            ' in the order the click handler's index arithmetic expects.
            For i As Integer = 50 To 920 Step 30
                lst_Koppelingen.Items.Add(WG(i))
            Next

            loonCodesGeneral.throughCode = False

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-frm_Koppeling_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Koppelingen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Koppelingen.Click
        Try
            Fase = 0 : ErBnaam = ""

            ' A click on empty list space selects nothing, so the handler leaves without storing
            ' anything or closing.
            If lst_Koppelingen.SelectedItems.Count = 0 Then Exit Sub

            If lst_Koppelingen.SelectedIndex = 0 Then
                ' LK7 is indexed by the wage code minus 100, so wage code 105 writes slot 5.
                loonCodesGeneral.LK7(loonCodesGeneral.currentLoonCode - 100) = "000"
            Else
                ' Indices 11 to 20 are refused. Because this exits before gegevensGewijzigd is set
                ' and before Close, the form stays open for another choice.
                If lst_Koppelingen.SelectedIndex >= 11 And lst_Koppelingen.SelectedIndex <= 20 Then
                    MessageBox.Show("U mag geen koppeling maken met een werknemersverzekering.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' The code is 900 plus the list position, so picking the third WG entry (index
                    ' 3) stores "903".
                    loonCodesGeneral.LK7(loonCodesGeneral.currentLoonCode - 100) = (900 + lst_Koppelingen.SelectedIndex).ToString
                End If
            End If

            loonCodesGeneral.gegevensGewijzigd = True

            Me.Close()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Koppeling-lst_Koppelingen_Click"
            ErPres()
        End Try
    End Sub
End Class
