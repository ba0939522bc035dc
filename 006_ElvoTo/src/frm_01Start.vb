''' <summary>
''' Opens the first wizard step: it finds last year's program folder in the registry, lets the user
''' correct it with a folder dialog, checks it for an algperc.fix file, settles which year the data
''' comes from and then hands over to frm_02WerkGevers. The folder and years live in the shared
''' ImpAdmGeneral.importSettings, so Load, cmd_GetFolder_Click and cmd_Volgende_Click all read and
''' write the same bron and importJaar. Every handler sets its own Fase value and clears ErBnaam on
''' entry. On any error, each handler stores its own name in ErModule and then calls ErPres.
''' </summary>
Public Class frm_01Start

    Private Sub frm_01Start_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'dit is de haak voor de afhandeling van de toetsen
        Try
            LogiSal.GeneralFunctions.Fase = 836
            LogiSal.GeneralFunctions.ErBnaam = ""

            'op receptie trapt alleen receptie af
            If e.KeyCode = Keys.Enter Then
                ' KeyPreview is set on the form, so Enter is caught here before any control sees
                ' it and becomes a Tab that moves focus. Exiting right away keeps Enter from
                ' reaching the F-key check below.
                SendKeys.Send("{TAB}")
                Exit Sub
            End If
            'op help trappen F1 en F2
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "http://www.helpsite.example/html/helpdesk/" & ImpAdmGeneral.localHelp)
            End If

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - frm_01Start_KeyDown"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_01Start_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LogiSal.GeneralFunctions.Fase = 837
            LogiSal.GeneralFunctions.ErBnaam = ""
            ' The start-up routines run only once, guarded by StarterAlGedaan, so reopening this
            ' form does not repeat them.
            If LogiSal.GeneralFunctions.StarterAlGedaan = False Then
                LogiSal.GeneralFunctions.StartAltijd()
                ImpAdmGeneral.Starter()
            End If
            LogiSal.GeneralFunctions.Fase = 10

            ' This title uses importJaar as it stands before the registry lookup below assigns it.
            Text = "Importeren administraties uit " & ImpAdmGeneral.importSettings.importJaar & " naar " & ImpAdmGeneral.importSettings.huidigJaar & "."
            lbl_FormTitle.Text = "U wilt administraties (werkgevers/werknemers) importeren." & Environment.NewLine _
                & "Hieronder staat in welke map SelnoDor" & ImpAdmGeneral.importSettings.importJaar.ToString _
                     & " zit." & Environment.NewLine _
                      & "U kunt dat eventueel aanpassen met de rechterknop \..." & Environment.NewLine _
                      & "Let goed op dat u geen SelnoDor van een VERKEERD JAAR aangeeft." & Environment.NewLine _
                      & "Deze import verandert niets aan de bestanden uit de andere administraties" & Environment.NewLine _
                      & "U kunt in vorig jaar gewoon doorwerken."

            LogiSal.GeneralFunctions.Fase = 20

            Try
                ' The year before ditJaar is searched, so a ditJaar of 2024 gives importJaar 2023
                ' and a key path ending in 2023\Settings.
                ImpAdmGeneral.importSettings.importJaar = LogiSal.GeneralFunctions.ditJaar - 1
                Dim x As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SelnoDor" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "")
                ' Registry.GetValue returns Nothing when the key itself is missing, and the ""
                ' default when only the value is missing, so Nothing here means no install of that
                ' year under this path.
                If x Is Nothing Then
                    'misschien is oude programversie geinstalleerd
                    x = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\SelnoDor" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "")
                    If x Is Nothing Then
                        'geen idee
                        txt_Bron.Text = "Geen SelnoDor vorig jaar gevonden. Klik op knop >>"
                        ' Leaving here keeps bron as it was, so if it is empty, cmd_Volgende_Click
                        ' blocks until a folder is picked.
                        Exit Sub
                    End If
                    ImpAdmGeneral.importSettings.bron = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\SelnoDor" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "").ToString
                Else
                    ImpAdmGeneral.importSettings.bron = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SelnoDor" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "").ToString
                End If
                ' A stored value of just a backslash is treated as no folder, so the length check
                ' in cmd_Volgende_Click catches it.
                If ImpAdmGeneral.importSettings.bron = "\" Then ImpAdmGeneral.importSettings.bron = ""
                txt_Bron.Text = ImpAdmGeneral.importSettings.bron
            Catch ex As Exception
                ' Any registry failure, such as denied access, ends in the same not-found text
                ' instead of the outer error report.
                txt_Bron.Text = "Geen SelnoDor vorig jaar gevonden. Klik op knop >>"
            End Try

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - frm_01Start_Load"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            LogiSal.GeneralFunctions.Fase = 838
            LogiSal.GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - cmd_Einde_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_01Start_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            LogiSal.GeneralFunctions.Fase = 839
            LogiSal.GeneralFunctions.ErBnaam = ""
            ' The separator line is placed 85 pixels above the bottom of the form's outer size,
            ' above the button row.
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - frm_01Start_Paint"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_GetFolder_Click(sender As Object, e As EventArgs) Handles cmd_GetFolder.Click
        Try
            LogiSal.GeneralFunctions.Fase = 840
            LogiSal.GeneralFunctions.ErBnaam = ""
            ' The dialog starts at the current text, which may be the not-found message rather
            ' than a path.
            fbd_FindFolder.SelectedPath = txt_Bron.Text
            If fbd_FindFolder.ShowDialog() = DialogResult.OK Then
                ' A trailing backslash is added because later code joins bron and "algperc.fix"
                ' directly. Cancelling leaves bron and the text unchanged.
                ImpAdmGeneral.importSettings.bron = fbd_FindFolder.SelectedPath & "\"
                txt_Bron.Text = ImpAdmGeneral.importSettings.bron
            End If
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - cmd_GetFolder_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            LogiSal.GeneralFunctions.Fase = 841
            LogiSal.GeneralFunctions.ErBnaam = ""
            ' This tests the stored bron, not the text box, so the not-found message in txt_Bron
            ' never passes as a folder.
            If ImpAdmGeneral.importSettings.bron.Length = 0 Then
                MessageBox.Show("Geef de folder waar de data van dit jaar of vorig jaar te vinden is", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            LogiSal.GeneralFunctions.Fase = 843
            If txt_Bron.Text <> "Geen SelnoDor vorig jaar gevonden. Klik op knop >>" Then ImpAdmGeneral.importSettings.bron = txt_Bron.Text
            LogiSal.GeneralFunctions.Fase = 845
            ' This relies on bron ending in a separator. For example, C:\Prog\ becomes
            ' C:\Prog\algperc.fix.
            If System.IO.File.Exists(ImpAdmGeneral.importSettings.bron & "algperc.fix") Then
                'oke
            Else
                Try
                    'misschien heeft vriendelijke gebruiker de verkeerde folder gekozen ipv de folder erboven
                    ChDir(ImpAdmGeneral.importSettings.bron)
                    ' Moving up one level covers a pick of a subfolder inside the program folder.
                    ' This changes the process's current directory, which is set back to Pad only
                    ' when the user answers Yes.
                    ChDir("..")
                    Dim x As String = System.IO.Directory.GetCurrentDirectory & "\"
                    If System.IO.File.Exists(x & "algperc.fix") Then
                        Dim s As String = "U lijkt een administratiemap gekozen te hebben."
                        s &= Environment.NewLine
                        s &= "De map hierboven lijkt wel op de map waarin SelnoDor zit: "
                        s &= Environment.NewLine
                        s &= x
                        s &= Environment.NewLine
                        s &= "Wilt u deze kiezen? "
                        Dim dr As DialogResult
                        dr = MessageBox.Show(s, "Importeren", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dr = Windows.Forms.DialogResult.Yes Then
                            ImpAdmGeneral.importSettings.bron = x
                            ChDir(LogiSal.GeneralFunctions.Pad)
                        End If
                    End If

                Catch ex As Exception
                    'ga gewoon verder
                End Try

            End If
            LogiSal.GeneralFunctions.Fase = 7
            ' The file path is stored in ErBnaam before reading, so a failure inside
            ' GetJaarFromAlgPerc is reported with that file name.
            LogiSal.GeneralFunctions.ErBnaam = ImpAdmGeneral.importSettings.bron & "algperc.fix"
            Dim jaarAlgemeen As Integer = ImpAdmGeneral.GetJaarFromAlgPerc(LogiSal.GeneralFunctions.ErBnaam)
            ' The year read from the file is accepted if it equals importJaar or boekJaar. For
            ' example, with importJaar 2023 and boekJaar 2024, a file year of 2021 leads to the
            ' question below.
            If jaarAlgemeen <> ImpAdmGeneral.importSettings.importJaar And jaarAlgemeen <> LogiSal.GeneralFunctions.ConvertToInt32(LogiSal.GeneralFunctions.instellingen.boekJaar) Then
                'twijfel
                Dim antwoord As String = "SelnoDor kan niet vaststellen uit welk jaar deze administraties komen."
                antwoord &= Environment.NewLine
                antwoord &= "Geef het jaar waaruit deze administraties komen " & ImpAdmGeneral.importSettings.importJaar & " of " & ImpAdmGeneral.importSettings.huidigJaar
                antwoord &= Environment.NewLine
                antwoord &= ""
                Dim antw As String
                Dim def As String
                Do
                    def = ImpAdmGeneral.importSettings.huidigJaar.ToString
                    antw = InputBox(antwoord, "Jaar van import", def)
                    ' An empty answer, which is also what InputBox returns on Cancel, becomes the
                    ' current year, so the loop always ends there. Non-numeric input makes CInt
                    ' throw, ending in the outer catch with this form left open.
                    If antw = "" Then antw = def
                    jaarAlgemeen = CInt(antw)
                Loop Until jaarAlgemeen = ImpAdmGeneral.importSettings.importJaar Or jaarAlgemeen = ImpAdmGeneral.importSettings.huidigJaar
            End If
            ' importJaar now holds the settled year, which may be the current year, so later steps
            ' read this value rather than the registry year.
            ImpAdmGeneral.importSettings.importJaar = jaarAlgemeen
            My.Forms.frm_02WerkGevers.Show()
            ' The next form is shown before this one closes.
            Me.Close()
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - cmd_Volgende_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            LogiSal.GeneralFunctions.Fase = 842
            LogiSal.GeneralFunctions.ErBnaam = ""
            Help.ShowHelp(Me, "http://www.helpsite.example/html/helpdesk/" & ImpAdmGeneral.localHelp)
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - cmd_Help_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_Bron_Click(sender As Object, e As EventArgs) Handles txt_Bron.Click
        Try
            ' The text box is read-only, so a click on it opens the same folder dialog as the
            ' "..." button.
            Me.cmd_GetFolder.PerformClick()
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "ElvoTo - frm_01Start - txt_Bron_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
