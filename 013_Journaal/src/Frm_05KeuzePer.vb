' Collects the periods or date range of the journal and starts printing it. Load fills defaults
' from the employer data: periods 01 up to WG(27), dates 01/01 to 31/12. Choosing period or date
' enables one panel; the date pickers write day/month text into the masked fields. CmdGo
' validates, writes the shared ModJournaal values, optionally asks for one employee, then hides
' this form and shows Frm_05PrJourn. Closing shows Frm_05WgKies again unless the application is
' quitting.
Imports LogiSal.GeneralFunctions

''' <summary>
''' Kiest de perioden of het tijdvak van het journaal. Opmaak en invoervelden zijn die van 008's
''' Frm_KeuzePer (hetzelfde formulier, in deze part meegebouwd); dit deel voegt de journaalopties toe,
''' zet de waarden van ModJournaal, verbergt zich en toont Frm_05PrJourn, dat het bij sluiten weer toont.
''' </summary>
Friend Class Frm_05KeuzePer

    Private Sub Frm_05KeuzePer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' WG(1) holds the employer name shown in the title, after the year.
            Me.Text = "Journaal " & ditJaar.ToString & " " & Trim(WG(1))
            lblPicKop.Text = "Kies de perioden of het tijdvak van het journaal."
            GPerVan.Text = "01"
            GPerTM.Text = WG(27)
            MebDdVan.Text = "01/01"
            MebDdTm.Text = "31/12"
            rdb_Periode.Checked = True
            ' The one-employee option is disabled in a series run.
            ChkEenWn.Enabled = Not Serie
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - FormLoad" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so exactly one panel is enabled at a time.
    ''' </summary>
    Private Sub KeuzePTP(sender As Object, e As EventArgs) Handles rdb_Periode.CheckedChanged, rdb_TijdVak.CheckedChanged
        pnl_Periode.Enabled = rdb_Periode.Checked
        pnl_Tijdvak.Enabled = rdb_TijdVak.Checked
    End Sub

    Private Sub ChkHeleJaar_CheckedChanged(sender As Object, e As EventArgs) Handles ChkHeleJaar.CheckedChanged
        If ChkHeleJaar.Checked Then
            MebDdVan.Text = "01/01"
            MebDdTm.Text = "31/12"
            ' Whole year forces date mode, because the full year is a date range.
            rdb_TijdVak.Checked = True
        End If
    End Sub

    Private Sub DtpDd_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdVan.ValueChanged, DtpDdTm.ValueChanged
        ' Oude is reused as scratch text: a picker value of 5 March becomes "05/03".
        Oude = Format(sender.Value.Day, "00") & "/" & Format(sender.Value.Month, "00")
        If sender Is DtpDdVan Then MebDdVan.Text = Oude Else MebDdTm.Text = Oude
    End Sub

    ''' <summary>
    ''' Controleert de keuze zoals 008 doet, vraagt bij een tijdvak de periode waaronder het journaal
    ''' valt en zet Keuze, Pvan, Ptm, DDvan, DDtm, TVperiode en de opties (in een serie ook Serie*).
    ''' </summary>
    Private Sub CmdGo_Click(sender As Object, e As EventArgs) Handles CmdGo.Click
        Try
            Fase = 0 : ErBnaam = "" : Oude = ""
            Keuze = If(rdb_TijdVak.Checked, 1, 0)
            Klok = FormatDateTime(Now(), DateFormat.GeneralDate)
            PerNrAanvTijdvak = False
            Fase = 11
            If Keuze = 0 Then
                ' Val gives 0 for empty or non-numeric text, failing the lower bound. The next
                ' check can overwrite Oude, so only the last message shows: van 5, t/m 3 reports
                ' t/m below van.
                If Val(GPerVan.Text) < 1 Or Val(GPerTM.Text) > 99 Then Oude = "Ingevoerde waarde voor Periode klopt niet."
                If Val(GPerTM.Text) < Val(GPerVan.Text) Then Oude = "Periode t/m is kleiner dan Periode van."
            ElseIf Not IsDatum(MebDdVan.Text & "/" & ditJaar.ToString) Or Not IsDatum(MebDdTm.Text & "/" & ditJaar.ToString) Then
                Oude = "De door u ingevoerde datum bestaat niet"
            Else
                ' The day/month text gets "/" and ditJaar appended, so both dates fall in the
                ' current year.
                DDvan = CDatum(MebDdVan.Text & "/" & ditJaar.ToString, "00/00/0000")
                DDtm = CDatum(MebDdTm.Text & "/" & ditJaar.ToString, "00/00/0000")
                If DDtm < DDvan Then Oude = "Datum t/m is kleiner dan Datum van."
            End If
            ' Any message stops here before any shared journal value beyond Keuze, Klok and
            ' PerNrAanvTijdvak changes.
            If Oude <> "" Then
                MessageBox.Show(Oude, "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 21
            If Keuze = 0 Then
                Pvan = CInt(Val(GPerVan.Text))
                Ptm = CInt(Val(GPerTM.Text))
            Else
                Oude = "Boekingen dienen altijd te worden toegewezen aan een periode." & Environment.NewLine &
                    "U wenst een selectie op basis van tijdvak." & Environment.NewLine &
                    "Geef hieronder de PERIODE waarmee we de uitkomsten weergeven."
                Dim Reply As String = InputBox(Oude, "Boekingen toekennen aan een periode", "1")
                ' Cancel returns an empty string, which counts as period 1; an out-of-range answer
                ' exits without a message.
                If Reply = "" Then Reply = "1"
                If Val(Reply) < 1 Or Val(Reply) > 99 Then Exit Sub
                TVperiode = CInt(Val(Reply))
                ' A date range is reported under one period, so Pvan and Ptm both become that
                ' period.
                Pvan = TVperiode
                Ptm = TVperiode
                TijdVakPerNr = TVperiode
                PerNrAanvTijdvak = True
            End If
            Fase = 31
            Aanv = ChkAanv.Checked
            Spec = ChkSpec.Checked
            PaginaPerPeriode = ChkPagina.Checked
            JPPop = False : AnaPop = False
            If ChkEenWn.Checked Then
                ' Anything other than OK from the employee list cancels the whole run.
                If New frm_05EmpKies().ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                ' Analyse decides which one-employee flag is set; they are never both true.
                JPPop = Not Analyse : AnaPop = Analyse
            End If
            If Serie Then
                ' A series stores the choice in the Serie fields and skips LeesReserveringen.
                SeriePvan = Pvan : seriePtm = Ptm : SerieDDvan = DDvan : SerieDDtm = DDtm : SerieTVperiode = TVperiode
            Else
                LeesReserveringen(WgNr)
            End If
            VanForm = "JournaalKeuzePeriode"
            Me.Visible = False
            Dim Frm As New Frm_05PrJourn
            Frm.Show()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdGo_click" : ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Me.Close()
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        ' Set before closing so that FormClosing does not show the employer form again.
        quitingApplication = True
        Frm_05WgKies.Close()
        Me.Close()
    End Sub

    Private Sub Frm_05KeuzePer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Makes Terug return to the hidden employer form.
        If Not quitingApplication Then Frm_05WgKies.Visible = True
    End Sub
End Class
