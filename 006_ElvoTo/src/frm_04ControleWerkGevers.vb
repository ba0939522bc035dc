Imports LogiSal.GeneralFunctions

Public Class frm_04ControleWerkGevers
    ''' <summary>
    ''' The administrations that travel between the wizard steps. They arrive through SetData, get
    ''' geweigerd flags and employee selections here, and are then handed to the SetData of the
    ''' previous or next step.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)

    ''' <summary>
    ''' This must be set before the form is shown, because the Load handler loops over this list.
    ''' </summary>
    WriteOnly Property SetData As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_04ControleWerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 902 : ErBnaam = ""
            ' Enter is turned into a Tab so it moves focus to the next control; the form sees the
            ' key first because KeyPreview is switched on in the designer.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' Both F1 and F2 open this step's helpdesk page in the default browser.
                Process.Start("http://www.loonhulp.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - frm_04ControleWerkGevers_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleWerkGevers_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim folders() As String
        Dim werkzaam As Boolean = False

        Try

            Fase = 903 : ErBnaam = ""
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."

            'de administraties die voorkomen in de map uit
            Fase = 6 : ErBnaam = Pad
            ' The subfolder names of Pad are the administration numbers that already exist in the
            ' target year; each selected administration number is compared with them below.
            folders = GetSubFolders(ErBnaam, False, False)
            'als er geen administraties worden geretourneerd dan is het geen programma map.
            If folders.Length = 1 Then
                'dan even alle gebruikers selecteren.
                'dit is het geval van een boekhouder die met sommige programma's een AdmUsr per administratie heeft
                SelecteerAlleGebruikers(listAdministraties)
            End If
                'afvangen gelijke namen
                For Each adm In listAdministraties
                    ' Only administrations the user ticked in the previous step are sorted, so
                    ' unselected ones appear in neither list.
                    If adm.userSelected Then
                        For i = 0 To folders.Count - 1
                            ' An administration numbered 120 is refused when a folder named 120
                            ' exists; Exit For stops at the first match, so a number is listed at
                            ' most once.
                            If adm.nummer = folders(i) Then
                                adm.geweigerd = True
                                adm.userSelected = False
                                lst_AdministratiesGeweigerd.Items.Add(adm.nummer & " " & adm.naam)
                                ' werkzaam records that a match was found, so the accepted branch
                                ' below is skipped for this administration.
                                werkzaam = True
                                Exit For
                            End If
                        Next
                        If werkzaam = False Then
                            lst_AdministratiesGeaccepteerd.Items.Add(adm.nummer & " " & adm.naam)
                            ' Only accepted administrations get their employees selected here;
                            ' refused ones are only flagged geweigerd and their employees are left
                            ' as they were.
                            SelecteerGebruikersAdministratie(adm)
                        End If
                        ' This reset is needed because the flag is declared once for the whole
                        ' loop; without it, a refusal would carry over to every later
                        ' administration.
                        werkzaam = False
                    End If
                Next
            ' In the one-folder branch neither list is filled, so that case always shows the "all
            ' can be imported" text.
            If lst_AdministratiesGeweigerd.Items.Count > 0 Then
                lbl_FormTitle.Text = "De direct hieronder vermelde administraties worden geweigerd. Deze administratienummers" & Environment.NewLine &
                    "bestaan al in het nieuwe jaar. U kunt administraties tijdens het importeren omnummeren." & Environment.NewLine &
                    "Maar dat kan alleen met 1 administratie tegelijk. Kies dan voor Vorige en selecteer de" & Environment.NewLine &
                    "desbetreffende administratie." & Environment.NewLine &
                    "Kies voor Volgende als u de geaccepteerde administraties wilt importeren."
            Else
                lbl_FormTitle.Text = "Alle administraties kunnen geimporteerd worden." & Environment.NewLine &
                    "Kies voor Volgende als u de geaccepteerde administraties wilt importeren."
            End If
            ' Next is enabled only when at least one administration was accepted; in the
            ' one-folder branch the accepted list stays empty, so Next stays disabled.
            If lst_AdministratiesGeaccepteerd.Items.Count = 0 Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
            End If

        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - frm_04ControleWerkGevers_Load" : ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleWerkGevers_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            Fase = 904 : ErBnaam = ""
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - frm_04ControleWerkGevers_Paint" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 905 : ErBnaam = ""
            Me.Close()
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 906 : ErBnaam = ""
            ' Going back gives the selection step the list with the flags set here, then shows
            ' that step and closes this one.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - cmd_Vorige_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Dim result As DialogResult
        Try
            Fase = 907 : ErBnaam = ""
            ' Only the first administration's dotNetVersie is checked, as if it held for the whole
            ' list. For a same-year import of such administrations, the per-year database options
            ' are switched off and the options step is skipped in favour of the confirmation step.
            If importSettings.importJaar = importSettings.huidigJaar And listAdministraties(0).dotNetVersie = False Then
                'Ontslagtoeslag.mdb, Vol Doen.mdb, Jaarloon_XX.mdb, Cumulatieven_XX.mdb, VakantieGeld.mdb, VP Doen.mdb en Layout.mdb
                importSettings.importOntslag = False
                importSettings.importVolDoen = False
                importSettings.importJaarloon = False
                importSettings.importCumulatieven = False
                importSettings.importVakantieGeld = False
                importSettings.importVpDoen = False
                importSettings.importLayOut = False
                result = MessageBox.Show("Wilt u de masterbestanden en userbestanden meekopieren?", "Importeren VB6", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Yes copies the master and user files along; No leaves them out.
                If result = Windows.Forms.DialogResult.Yes Then
                    importSettings.importMasterBestanden = True
                Else
                    importSettings.importMasterBestanden = False
                End If
                frm_06Confirm.SetData = listAdministraties
                frm_06Confirm.Show()
                Me.Close()
            Else
                ' In every other case the user picks the import options in the next step.
                frm_05ImportOptions.SetData = listAdministraties
                frm_05ImportOptions.Show()
                Me.Close()
            End If
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - cmd_Volgende_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 908 : ErBnaam = ""
            ' The help page name comes from localHelp and is appended to the helpdesk base
            ' address.
            Help.ShowHelp(Me, "http://www.loonhulp.example/html/helpdesk/" & localHelp)
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - cmd_Help_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Marks every employee of every administration as selected, whatever its userSelected or
    ''' geweigerd state; Load calls this only when the target path yields a single folder.
    ''' </summary>
    Private Sub SelecteerAlleGebruikers(ByRef listAdministraties As List(Of objAdministratie))
        'dit is zeg maar de default waarde. Aan het einde zal alles weer verwiijderd worden.
        Try
            Fase = 909 : ErBnaam = ""
            For Each Adm In listAdministraties
                For Each myUsr In Adm.listWerknemers
                    myUsr.userSelected = True
                Next
            Next
        Catch Exc As Exception : ErModule = "ElvoTo - frm_04ControleWerkGevers - SelecteerAlleGebruikers" : ErPres()
        End Try
    End Sub
End Class
