Imports LogiSal.GeneralFunctions

''' <summary>
''' Lets the user switch import options on or off. It reads them from the shared importSettings when
''' the form loads and writes them back only when the user moves forward. The administration list
''' arrives through SetData and is handed on unchanged to whichever wizard form is opened next, so
''' it must be set before Next or Back is pressed. Each handler first sets Fase to its own number
''' and clears ErBnaam. On an exception it sets ErModule to its own name and calls ErPres.
''' </summary>
Public Class frm_05ImportOptions
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Write-only; the list reference is stored as given and passed on to frm_06Confirm or
    ''' frm_041EenWerkGever without being read here.
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property
    Private Sub frm_05ImportOptions_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 911
            ErBnaam = ""
            ' KeyPreview is on for this form, so this handler sees keys before the focused
            ' control; Enter is turned into Tab so it moves focus to the next control.
            If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}") : Exit Sub
            ' F1 and F2 both open the online help page through the system's default handler.
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then Process.Start("http://www.helpsite.example/html/helpdesk/Importeren_Administraties_1.htm") : Exit Sub
        Catch ex As Exception : ErModule = "ElvoTo - frm_05ImportOptions - frm_05ImportOptions_KeyDown" : ErPres()
        End Try
    End Sub
    Private Sub frm_05ImportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 912
            ErBnaam = ""
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Hieronder ziet u een aantal mogelijkheden met betrekking tot" & Environment.NewLine & _
                                 "het importeren." & Environment.NewLine & _
                                 "U kunt deze naar wens aan of uit zetten."

            ' A stored password longer than two characters hides the password option; e.g. a
            ' length of 3 hides it, while a length of 2 or an empty password shows it.
            If instellingen.wachtWoord.Length > 2 Then
                chk_ImportWachtwoord.Visible = False
            Else
                chk_ImportWachtwoord.Visible = True
            End If

            ' Restores the earlier choices; the password and leave-days boxes are not read here,
            ' so they start in their designer state, unchecked.
            chk_ImportOntslag.Checked = importSettings.importOntslag
            chk_ImportVolDoen.Checked = importSettings.importVolDoen
            chk_ImportJaarloon.Checked = importSettings.importJaarloon
            chk_ImportCumulatieven.Checked = importSettings.importCumulatieven
            chk_ImportVakantieGeld.Checked = importSettings.importVakantieGeld
            chk_ImportVpDoen.Checked = importSettings.importVpDoen
            chk_ImportFixKop.Checked = importSettings.importMasterBestanden
            chk_ImportLayout.Checked = importSettings.importLayOut
        Catch ex As Exception
            ErModule = "ElvoTo - frm_05ImportOptions - frm_05ImportOptions_Load" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 913
            ErBnaam = ""
            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_05ImportOptions - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Vorige.Click
        Dim done As Boolean = False
        Try
            Fase = 914
            ErBnaam = ""
            ' Goes back to the single-employer form when that path was taken, passing the list
            ' back to it; otherwise the employer choice form is shown, and it gets no list from
            ' here.
            If importSettings.importEenWerkgever Then
                frm_041EenWerkGever.SetData = listAdministraties
                frm_041EenWerkGever.Show()
                Me.Close()
            Else
                frm_03KiesWerkGever.Show()
                Me.Close()
            End If
            Exit Sub

        Catch ex As Exception
            ErModule = "ElvoTo - frm_05ImportOptions - cmd_Vorige_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Toggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Toggle.Click
        Try
            Fase = 915
            ErBnaam = ""
            Dim toggle As Boolean
            ' The button starts as "Alle&s Aan/Uit", which matches neither label, so the first
            ' click unchecks everything and shows "Alle&s Aan"; the next click checks everything
            ' and shows "Alle&s Uit", and later clicks keep alternating.
            If cmd_Toggle.Text = "Alle&s Aan" Then
                cmd_Toggle.Text = "Alle&s Uit" : toggle = True
            Else
                cmd_Toggle.Text = "Alle&s Aan" : toggle = False
            End If
            chk_ImportOntslag.Checked = toggle
            chk_ImportJaarloon.Checked = toggle
            chk_ImportCumulatieven.Checked = toggle
            chk_ImportVakantieGeld.Checked = toggle
            chk_ImportVpDoen.Checked = toggle
            chk_ImportVolDoen.Checked = toggle
            chk_ImportFixKop.Checked = toggle
            chk_ImportLayout.Checked = toggle
            ' Boxes that are hidden, such as VolDoen and the password box when a password exists,
            ' are still set; SnipperDagen is never touched.
            chk_ImportWachtwoord.Checked = toggle
        Catch ex As Exception
            ErModule = "ElvoTo - frm_05ImportOptions - cmd_Toggle_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 916
            ErBnaam = ""
            ' Every choice is copied into the shared importSettings before the next form is shown;
            ' Back and Cancel leave importSettings as it was loaded.
            importSettings.importOntslag = chk_ImportOntslag.Checked
            importSettings.importVolDoen = chk_ImportVolDoen.Checked
            importSettings.importJaarloon = chk_ImportJaarloon.Checked
            importSettings.importCumulatieven = chk_ImportCumulatieven.Checked
            importSettings.importVakantieGeld = chk_ImportVakantieGeld.Checked
            importSettings.importVpDoen = chk_ImportVpDoen.Checked
            importSettings.importMasterBestanden = chk_ImportFixKop.Checked
            importSettings.importLayOut = chk_ImportLayout.Checked
            importSettings.importWachtwoord = chk_ImportWachtwoord.Checked

            frm_06Confirm.SetData = listAdministraties
            frm_06Confirm.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_05ImportOptions - cmd_Volgende_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 917
            ErBnaam = ""
            ' The page name comes from localHelp and is appended to the help site's base path.
            System.Windows.Forms.Help.ShowHelp(Me, "http://www.helpsite.example/html/helpdesk/" & localHelp)
        Catch ex As Exception
            ErModule = "ElvoTo - frm_05ImportOptions - cmd_Help_Click" : ErPres()
        End Try
    End Sub

End Class
