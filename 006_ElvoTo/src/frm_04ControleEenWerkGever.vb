Imports LogiSal.GeneralFunctions

''' <summary>
''' A wizard step form that receives the administration list through SetData, finds the entry the
''' user selected when it loads, and then hands the same list to the previous or the next step form.
''' Before moving on, it may record a new number on the selected entry.
''' </summary>
Public Class frm_04ControleEenWerkGever

    Dim Hier(1000) As String                                  'Hier
    Dim Hierlaatste As Integer

    ''' <summary>
    ''' The same list object travels between the step forms. This form changes only the nieuwNummer
    ''' of the selected entry before passing the list on.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Set in Load. If no entry is flagged userSelected, it stays 0, so the first entry is used.
    ''' </summary>
    Private indexAdministratie As Integer


    ''' <summary>
    ''' Must be set before the form is shown, because Load walks the list. If the list is Nothing,
    ''' Load throws and the error goes to ErPres.
    ''' </summary>
    Public WriteOnly Property SetData() As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value

        End Set
    End Property

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Each handler sets Fase to its own number and clears ErBnaam before doing any work.
            ' If an exception follows, the Catch block adds the handler name in ErModule and
            ' reports through ErPres.
            Fase = 894
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleEenWerkGever_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 895
            ErBnaam = ""

            ' KeyPreview is on, so Enter is caught here for every control and turned into a Tab,
            ' moving focus to the next control. F1 and F2 open the helpdesk page in the default
            ' browser.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            Else
                If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                    System.Diagnostics.Process.Start("http://www.helpdesk.example/html/helpdesk/Importeren_Administraties_1.htm")
                End If
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - frm_04ControleEenWerkGever_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleEenWerkGever_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Fase = 896
            ErBnaam = ""

            ' Draws a separator 85 pixels above the bottom of the form's outer height. For
            ' example, with Height 400 and Width 600, the line runs at y=315 from x=10 to x=580.
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - frm_04ControleEenWerkGever_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 897
            ErBnaam = ""

            ' Returns the unchanged list, including userSelected and any nieuwNummer, so the
            ' previous step can show it again.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 898
            ErBnaam = ""

            ' An empty box means the user keeps the existing number. The list then goes forward
            ' without nieuwNummer being set.
            If lgs_AdministratieNummer.IsEmpty = False Then
                ' The formatted number is appended directly to Pad with no separator added, so Pad
                ' alone decides the folder's location.
                Dim nieuwePad As String = Pad & lgs_AdministratieNummer.GetalAsFormatted()
                If System.IO.Directory.Exists(nieuwePad) Then
                    MessageBox.Show("Dit nummer bestaat al. Kies een ander nummer.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ' Clearing the box, returning focus and exiting keeps the user on this step
                    ' until they enter an unused number or leave the box empty.
                    lgs_AdministratieNummer.Reset()
                    lgs_AdministratieNummer.Focus()
                    Exit Sub
                Else
                    ' The new number is stored on the selected entry only when no folder with that
                    ' number exists.
                    listAdministraties(indexAdministratie).nieuwNummer = lgs_AdministratieNummer.GetalAsFormatted()
                End If
            End If

            'Signaal geven om naar volgende formulier te gaan.
            frm_041EenWerkGever.SetData = listAdministraties
            frm_041EenWerkGever.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleEenWerkGever_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 898
            ErBnaam = ""

            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."

            'Zoek de geselecteerde administratie.
            For i As Integer = 0 To listAdministraties.Count - 1
                ' Stops at the first entry flagged userSelected. Any later flagged entries are
                ' ignored.
                If listAdministraties.Item(i).userSelected = True Then
                    indexAdministratie = i
                    Exit For
                End If
            Next

            ' The title lists both choices and ends with the selected employer's number and name.
            lbl_FormTitle.Text = "Het nummer bestaat al. U heeft de volgende mogelijkheden:" & System.Environment.NewLine _
                            & "Klik direct op volgende en u kunt 1 werknemer importeren (toevoegen) in deze administratie." & System.Environment.NewLine _
                            & "Voer hieronder een nieuw nummer in en klik dan op volgende en de administratie wordt" & System.Environment.NewLine _
                            & "geïmporteerd onder het nieuwe nummer." & System.Environment.NewLine _
                            & "Geselecteerde werkgever: " & (listAdministraties.Item(indexAdministratie).nummer & " " & listAdministraties.Item(indexAdministratie).naam)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - frm_04ControleEenWerkGever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_AdministratieNummer_Leave(sender As Object, e As EventArgs) Handles lgs_AdministratieNummer.Leave
        Try
            Fase = 899
            ErBnaam = ""

            ' Once a number has been entered, leaving the box moves focus to Volgende, so the next
            ' Enter presses that button.
            If lgs_AdministratieNummer.IsEmpty = False Then
                cmd_Volgende.Focus()
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - lgs_AdministratieNummer_Leave"
            ErPres()
        End Try

    End Sub
    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 900
            ErBnaam = ""
            ' localHelp is the page name appended to the helpdesk base address. Help.ShowHelp
            ' opens that page with this form as its parent.
            Help.ShowHelp(Me, "http://www.helpdesk.example/html/helpdesk/" & localHelp)

        Catch ex As Exception
            ErModule = "ElvoTo - frm_04ControleEenWerkGever - cmd_Help_Click"
            ErPres()
        End Try
    End Sub
End Class
