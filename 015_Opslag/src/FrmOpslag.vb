Imports LogiSal.GeneralFunctions

''' <summary>
''' Applies the raise to the figures read from the employee records and writes them back. It fills
''' Toev with one row per employee (name, old amount, new amount), which FrmPrOpslag is then opened
''' to report on.
''' </summary>
Public Class FrmOpslag

    ''' <summary>
    ''' KeyPreview is on, so this runs before the focused control sees the key. Enter is turned into
    ''' Tab to step between fields, and F1 or F2 opens the help page.
    ''' </summary>
    Private Sub FrmOpslag_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : Erbnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "http://www.helpdesk.example/html/helpdesk/Opslag.htm")
            End If
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - Form_KeyDown" : ErPres()
        End Try
    End Sub
    Private Sub FrmOpslag_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : Erbnaam = ""
            Dim tx As String
            ' The summary shows either the scale-salary mode or the wage code LoonK, then the
            ' factor Perc. A factor of 1.03 means a 3% raise.
            If SchaalSalVerh Then tx = "U heeft gekozen voor Schaalsalaris" Else tx = "U heeft gekozen voor loonkode " & LoonK.ToString
            Fase = 9
            tx &= vbCr : tx &= "U gaat verhogen met de volgende factor: " & Perc.ToString
            tx &= vbCr : tx &= "Deze bewerking kan niet ongedaan gemaakt worden. Maak dus eerst een kopie."
            LA2.Text = tx : Text = "loonsverhoging " & WgNaam
            Fase = 13
            ' In this single-line If, everything after Else runs as one block. With Keuze 1 only
            ' the bar is hidden. Otherwise the label is hidden and the bar shown, with maximum
            ' EmpLaatste + 3 and value 0, so one step per employee never overflows it.
            If Keuze = 1 Then ToolStripProgressBar1.Visible = False Else ToolStripStatusLabel1.Visible = False : ToolStripProgressBar1.Visible = True : ToolStripProgressBar1.Width = Size.Width - 100 : ToolStripProgressBar1.Maximum = EmpLaatste + 3 : ToolStripProgressBar1.Value = 0
            LL.Items.Add("Klik op START om te beginnen.")
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - Formload" : ErPres()
        End Try
    End Sub
    Private Sub DoeOpslag()
        Try
            Fase = 0 : Erbnaam = ""
            ' Keuze 0 is switched to 2 and goes through all employees. Keuze 1 handles one
            ' employee. Any other value does nothing.
            If Keuze = 0 Then Keuze = 2 : VeelPrint() : Exit Sub
            If Keuze = 1 Then PrintEen()
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - DoeOpslag" : ErPres()
        End Try
    End Sub
    Sub VeelPrint()
        Try
            Fase = 0 : Erbnaam = ""
            Dim i As Integer
            Fase = 24
            For i = 1 To EmpLaatste
                ToolStripProgressBar1.Value += 1 : Refresh()
                ' EmpNr is the first four characters of the index entry, and EmpNaam is the whole
                ' entry. VoorElkeSlip reads the record through these globals.
                EmpNr = Strings.Left(EmpDex(i), 4) : EmpNaam = EmpDex(i)
                VoorElkeSlip()
            Next i
            Fase = 28 : Klaar()
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - VeelActief" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Uses whatever employee EmpNr and EmpNaam already hold.
    ''' </summary>
    Sub PrintEen()
        Try
            Fase = 0 : Erbnaam = "" : ToolStripStatusLabel1.Text = "Opslag 1 werknemer wordt berekend"
            Fase = 51 : VoorElkeSlip() : Klaar()
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - PrintEen" : ErPres()
        End Try
    End Sub
    Sub Klaar()
        Try
            Cursor = Cursors.Default
            LL.Items.Add("De loonsverhogingen zijn berekend.")
            LL.Items.Add("U kunt een verslag printen.")
            lblKlaar.Visible = True
            ' Fills the bar to its maximum, because the per-employee steps stop three short of it.
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Maximum
            CmdPrint.Enabled = True
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - Klaar" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Each call adds a new Toev row at ToevNr + 1, so rows pile up across employees. Column 1
    ''' holds the number and name, column 2 the old amount and column 3 the new one.
    ''' </summary>
    Sub VoorElkeSlip()
        Try
            Fase = 0 : Erbnaam = ""
            Dim Nw As String, tx As String, VerhLt As Boolean = False
            Dim i As Integer, Wlknr As Integer
            Fase = 61
            ToevNr += 1
            LeesEmpStam()
            Nw = Trim$(Emp(1))
            Fase = 65 : Toev(ToevNr, 1) = (EmpNr) & " " & Nw
            tx = Toev(ToevNr, 1)
            Fase = 67
            If SchaalSalVerh Then
                ' Field 91 of the employee record is used. A value of 0 or below is left unchanged
                ' and no amounts are stored, yet VerhLt still becomes True, so no "not found" text
                ' is shown.
                Fase = 71 : Getal = Val(Emp(91))
                If Getal > 0 Then
                    Toev(ToevNr, 2) = Emp(91)
                    tx &= "  " & Emp(91) & " wordt "
                    Getal = Getal * Perc
                    ' Example: 1234.56 × 1.025 = 1265.424 becomes 1265.42. With whole euros,
                    ' standard gives 1265, up gives 1266 and down gives 1265. Math.Round rounds
                    ' halves to even, so 1264.5 becomes 1264. If whole euros is set but none of
                    ' the three modes is, the product is stored unrounded.
                    If afrondenHeleEuros = False Then
                        Getal = Math.Round(Getal, 4)
                        Getal = Math.Round(Getal, 2)
                    ElseIf afrondenStandaard Then
                        Getal = Math.Round(Getal, 0)
                    ElseIf afrondenBoven Then
                        Getal = Math.Ceiling(Getal)
                    ElseIf afrondenBeneden Then
                        Getal = Math.Floor(Getal)
                    End If
                    ' Str writes a leading space for positive numbers and always uses a period as
                    ' the decimal point, which Val reads back.
                    Toev(ToevNr, 3) = Str(Getal)
                    Emp(91) = Str(Getal) : SchrijfEmpStam() : tx &= Emp(91)
                End If
                VerhLt = True
            Else
                Fase = 82
                LeesEmployeeLoonCodes() : Wlknr = 0
                ' The loop does not stop at the first match, so if LoonK appears more than once,
                ' the last matching row is raised.
                For i = 1 To WlkLaatste
                    If Val(Wlk(1, i)) = LoonK Then Wlknr = i
                Next
                Fase = 88
                If Wlknr <> 0 Then
                    Toev(ToevNr, 2) = Wlk(2, Wlknr)
                    tx &= " " & Wlk(2, Wlknr) & " wordt "
                    Getal = Val(Wlk(2, Wlknr))
                    Getal = Getal * Perc
                    If afrondenHeleEuros = False Then
                        Getal = Math.Round(Getal, 2)
                    ElseIf afrondenStandaard Then
                        Getal = Math.Round(Getal, 0)
                    ElseIf afrondenBoven Then
                        Getal = Math.Ceiling(Getal)
                    ElseIf afrondenBeneden Then
                        Getal = Math.Floor(Getal)
                    End If
                    Wlk(2, Wlknr) = Str(Getal)
                    Toev(ToevNr, 3) = Wlk(2, Wlknr)
                    tx &= Wlk(2, Wlknr)
                    ' Oude is set before SchrijfLooncodesWn, which reads the global.
                    Oude = "LKemp" : SchrijfLooncodesWn()
                    VerhLt = True
                End If
            End If
            ' Only the wage-code branch can leave VerhLt False, when no row matches LoonK.
            If VerhLt = False Then tx &= " loonkode niet gevonden"
            LL.Items.Add(tx)
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - VoorElkeSlip" : ErPres()
        End Try
    End Sub
    Private Sub Cmdeind_Click(sender As System.Object, e As System.EventArgs) Handles Cmdeind.Click
        quitingApplication = True
        ' quitingApplication is set before SluitOpslag and QuitApplication run.
        SluitOpslag() : QuitApplication()
    End Sub
    Private Sub CmdDoe_Click(sender As System.Object, e As System.EventArgs) Handles CmdDoe.Click
        Try
            ' Start is disabled before the work begins, so the raise cannot be started a second
            ' time while it runs.
            CmdDoe.Enabled = False : Cursor = Cursors.WaitCursor : Refresh()
            DoeOpslag()
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - CmdDoeClick" : ErPres()
        End Try
    End Sub
    Private Sub CmdPrint_Click(sender As System.Object, e As System.EventArgs) Handles CmdPrint.Click
        Try
            Cursor = Cursors.WaitCursor : CmdDoe.Enabled = False : CmdPrint.Enabled = False : Cmdeind.Enabled = False
            ToolStripStatusLabel1.Text = "Uw print wordt samengesteld.  Moment a.u.b." : ToolStripStatusLabel1.Visible = True : Refresh()
            ' Buttons other than Start are re-enabled before this form hides, so they work when it
            ' is shown again. Start stays off because the raise has already been applied.
            ' The Catch block does the same.
            My.Forms.FrmPrOpslag.Show() : KnoppenAan() : CmdDoe.Enabled = False : Hide()
        Catch ex As System.Exception
            KnoppenAan() : CmdDoe.Enabled = False : ErModule = "OpslagDN - FrmOpslag - CdmPrint Click" : ErPres()
        End Try
    End Sub
    Sub KnoppenAan()
        Try
            Cursor = Cursors.Default : CmdDoe.Enabled = True : CmdPrint.Enabled = True : Cmdeind.Enabled = True
            ToolStripStatusLabel1.Text = "" : ToolStripStatusLabel1.Visible = False : Refresh()
        Catch ex As System.Exception
            ErModule = "OpslagDN - FrmOpslag - KnoppenAan" : ErPres()
        End Try
    End Sub
End Class
