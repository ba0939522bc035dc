Imports LogiSal

Public Class frm_MinimumLonen
    ''' <summary>
    ''' True while the lists show the regular-staff amounts and False while they show the BBL
    ''' amounts; btn_BBL_Click reads it to decide which set to load next.
    ''' </summary>
    Private NuGewoon As Boolean = True
    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Try
            ' Each handler first clears GeneralFunctions.Fase and ErBnaam, and its Catch sets
            ' ErModule to the handler's name before calling ErPres.
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_MinimumLonen - cmd_Ok_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_MinimumLonen_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' These keys reach the form before the focused control because the form has KeyPreview
            ' set to True; Enter is turned into a Tab so focus moves to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.payroll-help.example/html/helpdesk/Minimumloon.htm")
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_MinimumLonen - frm_MinimumLonen_KeyDown" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_MinimumLonen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Application.EnableVisualStyles()

            ' The MinLoon amounts must be loaded before ToonGewoon, because both Toon methods only
            ' read GeneralFunctions.MinLoon.
            GeneralFunctions.LeesMinLoonFix()
            ToonGewoon()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_MinimumLonen - frm_MinimumLonen_Load" : GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills both lists from MinLoon for regular staff: January amounts go into lst_MinimumLoon1
    ''' and July amounts into lst_MinimumLoon2.
    ''' </summary>
    Private Sub ToonGewoon()
        Dim J As Integer
        Dim S As String
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            lst_MinimumLoon1.Items.Clear()
            lbl_Keuze.Text = "Gewone werknemers"
            ' Each January row reads three MinLoon slots ten apart. For example, J = 5 shows age
            ' 15 with the day amount at 5, the week amount at 15 and the month amount at 25. So
            ' January uses slots 5 to 33.
            For J = 5 To 13
                S = "Leeftijd " & J + 10 & ":    Dag € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J), 2, False, False, False, 0) & _
                    "     Week € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 10), 2, False, False, False, 0) & _
                    "     Maand € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 20), 2, False, False, False, 0)
                lst_MinimumLoon1.Items.Add(S)
            Next

            lst_MinimumLoon2.Items.Clear()
            ' July uses the same layout 40 slots higher. For example, J = 45 shows age 45 - 30 =
            ' 15 with day 45, week 55 and month 65, so July uses slots 45 to 73.
            For J = 45 To 53
                S = "Leeftijd " & J - 30 & ":    Dag € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J), 2, False, False, False, 0) & _
                    "     Week € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 10), 2, False, False, False, 0) & _
                    "     Maand € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 20), 2, False, False, False, 0)
                lst_MinimumLoon2.Items.Add(S)
            Next
            ' The flag is set only after both lists are filled.
            NuGewoon = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_MinimumLonen - ToonGewoon" : GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub ToonBBL()
        Dim J As Integer
        Dim S As String
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            lst_MinimumLoon1.Items.Clear()
            lbl_Keuze.Text = "BBL werknemers"
            ' The BBL amounts are the regular layout shifted by 100. For example, J = 105 shows
            ' age 105 + 10 - 100 = 15 with day 105, week 115 and month 125.
            For J = 105 To 113
                S = "Leeftijd " & J + 10 - 100 & ":    Dag € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J), 2, False, False, False, 0) & _
                    "     Week € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 10), 2, False, False, False, 0) & _
                    "     Maand € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 20), 2, False, False, False, 0)
                lst_MinimumLoon1.Items.Add(S)
            Next

            lst_MinimumLoon2.Items.Clear()
            ' For July BBL, J = 145 shows age 145 - 130 = 15, and the rows use slots 145 to 173.
            For J = 145 To 153
                S = "Leeftijd " & J - 30 - 100 & ":    Dag € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J), 2, False, False, False, 0) & _
                    "     Week € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 10), 2, False, False, False, 0) & _
                    "     Maand € " & GeneralFunctions.FormatNumber(GeneralFunctions.MinLoon(J + 20), 2, False, False, False, 0)
                lst_MinimumLoon2.Items.Add(S)
            Next
            NuGewoon = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_MinimumLonen - ToonBBL" : GeneralFunctions.ErPres()
        End Try
    End Sub


    Private Sub btn_BBL_Click(sender As Object, e As EventArgs) Handles btn_BBL.Click
        Try
            ' The button caption always names the set that is not shown, so one button toggles
            ' between the two sets.
            If NuGewoon Then
                ToonBBL()
                btn_BBL.Text = "&Gewoon"
            Else
                ToonGewoon()
                btn_BBL.Text = "&BBL"
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_MinimumLonen - btn_BBL" : GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
