' Opening screen of the wage return. On load it runs the one-time startup, takes the book year,
' marks the module as open for this login, and fills the employer list with the last-opened
' employer preselected. Every button except Serie first calls KiesWerkgever. KiesWerkgever clears
' all variables and flags, sets the employer globals, and reads the employer data, the periods and
' the index; only then is the next screen shown and this one hidden. Einde removes the open-module
' mark before quitting.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Startscherm: de werkgever kiezen. Loonaangifte en Jaarloonopgaaf openen Frm1Tijdvak, Historie
''' FrmHist, Serie FrmLaSerie en Cumulatief Frm3Log2 (alle aangiften van het jaar). Dit scherm
''' wordt verborgen; Terug in de andere schermen toont het weer.
''' </summary>
Public Class Frm0WgKies

    Private Sub Frm0WgKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            If StarterAlGedaan = False Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            ' The licence data are read on every load, outside the one-time block.
            LeesLicentieGegevens()
            Jaar = instellingen.boekJaar
            Me.Text = "Loonaangifte " & Jaar
            ' Het hoofdmenu kiest met keuzeMenu 72, 73 of 77 een pensioenaangifte.
            If instellingen.keuzeMenu = "72" Or instellingen.keuzeMenu = "73" Or instellingen.keuzeMenu = "77" Then LaPaKeuze = instellingen.keuzeMenu
            ' Marks the module as open under this login name; cmdEinde clears the mark again.
            SchrijfOpenModuleFix(True, "LoonAangifte" & gebruiker.loginNaam)

            Fase = 10
            Dim objWg As New objListWerkGever
            Dim lijst As List(Of objListWerkGever) = objWg.ReadFile(instellingen, gebruiker, "")
            objWg.Sorteer(lijst, instellingen.werkGeverVolgorde = "0")
            For Each werkGever As objListWerkGever In lijst
                lst_WerkGevers.Items.Add($"{werkGever.nummer} {werkGever.naam}")
                If werkGever.nummer = instellingen.werkGeverLaatstGeopend Then lst_WerkGevers.SelectedIndex = lst_WerkGevers.Items.Count - 1
            Next
            ' Falls back to the first employer when the last-opened one is not in the list.
            If lst_WerkGevers.SelectedIndex = -1 And lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0WgKies - Form_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>Zet WgNr en WgNaam van de gekozen werkgever en leest zijn gegevens; False als er niets gekozen is.</summary>
    Private Function KiesWerkgever() As Boolean
        If lst_WerkGevers.SelectedIndex = -1 Then
            MessageBox.Show("Selecteer een administratie.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Dim regel As String = lst_WerkGevers.SelectedItem.ToString
        ' Everything is cleared before the flags and WgNr are set, so nothing from an earlier
        ' choice carries over.
        AlleVarLeeg()
        CumulatiefLA = False : JopBel = False : VanHist = False : LaSerie = False
        WgNr = regel.Substring(0, 3)
        ' Mid from position 5 skips the three-digit number and the space.
        WgNaam = Mid(regel, 5).Trim
        instellingen.werkGeverLaatstGeopend = WgNr
        LeesWgStam()
        VulTijdvakken()
        Indexeer()
        Return True
    End Function

    Private Sub cmdAangifte_Click(sender As Object, e As EventArgs) Handles cmdAangifte.Click, cmdJop.Click
        Try
            Fase = 0 : ErBnaam = ""
            If Not KiesWerkgever() Then Exit Sub
            ' Both buttons share this handler; JopBel is True only when cmdJop was clicked.
            JopBel = sender Is cmdJop
            JopWgLaatste = 1
            Frm1Tijdvak.Show()
            Hide()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0WgKies - cmdAangifte_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdHist_Click(sender As Object, e As EventArgs) Handles cmdHist.Click
        Try
            Fase = 0 : ErBnaam = ""
            If Not KiesWerkgever() Then Exit Sub
            ' XLHlaatste is zero when the data just read contain no submitted returns, and the
            ' history screen is then not opened.
            If XLHlaatste = 0 Then
                MessageBox.Show("Er zijn nog geen officiele aangiften gedaan.")
                Exit Sub
            End If
            FrmHist.Show()
            Hide()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0WgKies - cmdHist_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSerie_Click(sender As Object, e As EventArgs) Handles cmdSerie.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Serie does not use the selected employer and only clears the variables.
            AlleVarLeeg()
            FrmLaSerie.Show()
            Hide()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0WgKies - cmdSerie_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Frm3Log2 leest alle aangiften van het jaar; het zoekt werknemers op nummer (EmpDex, 4
    ''' tekens), naam (Naamdex) en BSN (SofiDex), die hier worden gevuld.
    ''' </summary>
    Private Sub cmdCumulatief_Click(sender As Object, e As EventArgs) Handles cmdCumulatief.Click
        Try
            Fase = 0 : ErBnaam = ""
            If Not KiesWerkgever() Then Exit Sub
            CumulatiefLA = True
            AangifteTijdvak = 13
            Fase = 10
            LeesEmpDex()
            For i As Integer = 1 To EmpLaatste
                ' The name is the text from position 6 onward, and EmpDex is cut back to the
                ' four-character number, which then becomes EmpNr for LeesEmpStam.
                Naamdex(i) = Mid(EmpDex(i), 6)
                EmpDex(i) = Strings.Left(EmpDex(i), 4)
                EmpNr = EmpDex(i)
                LeesEmpStam()
                ' The slot is the numeric employee number, so EmpNr "0025" fills SofiDex(25) with
                ' the PuntenWeg result of Emp(9) followed by " E0025".
                SofiDex(ConvertToInt32(EmpNr)) = PuntenWeg(Emp(9)) & " E" & EmpNr
            Next
            Frm3Log2.Show()
            Hide()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0WgKies - cmdCumulatief_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) Handles cmdEinde.Click
        Try
            ' The open-module mark set in Load is removed before the application quits.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm0WgKies - cmdEinde_Click"
            ErPres()
        End Try
    End Sub
End Class
