Imports System.IO
Imports LogiSal
''' <summary>
''' Loads the five saved scripts when the screen opens and puts their titles on the five radio
''' buttons. Checking a button stores its number in OptBulkKeuze and calls DoeBulkKeuze, which reads
''' that script again and lists in LL the employers whose codes it holds. The free file-name part
''' and the extra folder are kept in the shared values SerieBnaam and ExtraMap, set by the text-box
''' handlers. Ok opens Frm_05KeuzePer only once a script has been chosen. GeneralFunctions.Fase is
''' set to a step number before each block of work.
''' </summary>
Public Class frm_05Serie

    ''' <summary>
    ''' Builds the header text, sets the tooltip and resets both text boxes. It then reads all five
    ''' scripts and labels the buttons. No button is treated as chosen yet.
    ''' </summary>
    Private Sub frm_05Serie_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 1
            Oude = "U kunt een script kiezen."
            Oude += Environment.NewLine
            Oude += "De opgenomen werkgevers worden dan weergegeven."
            Oude += Environment.NewLine
            Oude += "LogiSal maakt een journaalpost > boekt deze > en print deze naar de map die is aangegeven bij Werkgever > Export > PDF. "
            lblPicKop.Text = Oude


            GeneralFunctions.Fase = 3
            SetToolTips()

            GeneralFunctions.Fase = 4
            txtExtraMap.Text = ""

            GeneralFunctions.Fase = 5
            ' This is the default free part. The tooltip tells the user that Pvan and Ptm are
            ' filled in later only while this value is left as it is.
            SerieBnaam = "journaalPvanPtm"
            txtSerieBnaam.Text = SerieBnaam


            GeneralFunctions.Fase = 12
            ' All five scripts are read first so that ScriptKop(1) to ScriptKop(5) are filled
            ' before the button texts below use them.
            For Pp = 1 To 5
                LeesScript(Pp)
            Next

            GeneralFunctions.Fase = 14
            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim

            ' Zero means no script is chosen. BtnOk refuses to go on while it stays zero, and
            ' DoeBulkKeuze then lists nothing.
            OptBulkKeuze = 0

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes. The handler does not test Checked, so it also
    ''' runs when this button is unchecked.
    ''' </summary>
    Private Sub OptBulkKeuze1_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkKeuze1.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            OptBulkKeuze = 1

            DoeBulkKeuze()
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' For each code in the chosen script (Scri 1 to ScriLa), this scans WGdex 1 to WGDexlaatste
    ''' for the first entry whose first three characters equal that code. LL therefore follows the
    ''' script's order, not the order of WGdex. For example, Scri(1) = "012" adds the first WGdex
    ''' line starting with "012". A code with no match adds nothing, and a code listed twice adds
    ''' its line twice.
    ''' </summary>
    Public Sub DoeBulkKeuze()

        Try
            Dim L1 As Integer
            Dim L As Integer
            Dim Sc(500) As String
            Dim Tel1 As Integer
            GeneralFunctions.Fase = 5
            L1 = 0
            L = 0

            GeneralFunctions.Fase = 7
            ' Fouten herstellen
            For P2 = 1 To 500
                ' Slots 1 to 500 are cleared so that no codes from an earlier, longer script
                ' remain. Slot 0 is never touched.
                Sc(P2) = ""
                Scri(P2) = ""
            Next

            GeneralFunctions.Fase = 11
            ' With no choice, LL is not cleared and keeps whatever it showed before.
            If Not OptBulkKeuze = 0 Then

                GeneralFunctions.Fase = 21
                LL.Items.Clear()
                L1 = 0

                LeesScript(OptBulkKeuze)
                For Tel1 = 1 To ScriLa
                    For L = 1 To WGDexlaatste
                        ' Left returns the whole string when the entry is shorter than three
                        ' characters, so a short entry can only match an equally short code.
                        If Microsoft.VisualBasic.Left(WGdex(L), 3) = Scri(Tel1) Then
                            LL.Items.Add(WGdex(L))
                            ' Stops at the first match, so each script code adds at most one line
                            ' even if several WGdex entries share its prefix.
                            Exit For
                        End If
                    Next L
                Next Tel1
            End If

            GeneralFunctions.Fase = 100

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLaSerie - DoeBulkKeuze"
            ErPres()
        End Try
    End Sub
    Private Sub OptBulkKeuze2_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkKeuze2.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            OptBulkKeuze = 2

            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkkeuze3_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkkeuze3.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            OptBulkKeuze = 3

            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkkeuze4_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkkeuze4.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            OptBulkKeuze = 4

            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze4_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze5_CheckedChanged(sender As Object, e As EventArgs) Handles OptBulkKeuze5.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            OptBulkKeuze = 5

            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - OptBulkKeuze5_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Without a chosen script, the user only gets a message. Otherwise the next form is shown
    ''' before this one closes, and the shared values set on this screen stay as they were.
    ''' </summary>
    Private Sub BtnOk_Click(sender As System.Object, e As System.EventArgs) Handles BtnOk.Click
        Try
            If OptBulkKeuze = 0 Then
                MsgBox("Maak eerst een keuze")
                Exit Sub
            End If
            Dim Frm_05KeuzePer As New Frm_05KeuzePer
            Frm_05KeuzePer.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - BtnOk_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closes this screen and brings the employer list back to the front.
    ''' </summary>
    Private Sub CmdTerug_Click(sender As System.Object, e As System.EventArgs) Handles CmdTerug.Click
        Me.Close()
        Frm_05WgKies.Visible = True
        Frm_05WgKies.BringToFront()
        Try
            Frm_05WgKies.lst_WerkGevers.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets quitingApplication before closing frm_05WgKies by name and then this form.
    ''' </summary>
    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        GeneralFunctions.Fase = 0
        GeneralFunctions.ErBnaam = ""
        GeneralFunctions.quitingApplication = True
        GeneralFunctions.CloseForm("frm_05WgKies")
        Me.Close()

    End Sub

    Private Sub btn_Scripts_Click(sender As System.Object, e As System.EventArgs) Handles btn_Scripts.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Naar bestand met scripts
            Dim Frm_05Scripts As New Frm_05Scripts
            ' The script editor gets the same GeneralFunctions.Pad that this program uses.
            Frm_05Scripts.lgs_Scripts.Pad = GeneralFunctions.Pad
            ' The scripts are reread only once the editor is closed (Frm_05Scripts_FormClosed), so
            ' the buttons and the list show the saved scripts.
            AddHandler Frm_05Scripts.FormClosed, AddressOf Frm_05Scripts_FormClosed
            Frm_05Scripts.Show()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - BtnScripts_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rereads the five scripts after the script editor is closed, unless this screen is already
    ''' gone.
    ''' </summary>
    Private Sub Frm_05Scripts_FormClosed(sender As Object, e As FormClosedEventArgs)
        Try
            If Me.IsDisposed Then Exit Sub
            GeneralFunctions.Fase = 12
            For Pp = 1 To 5
                LeesScript(Pp)
            Next

            GeneralFunctions.Fase = 14
            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim

            ' Refreshes LL for the script number that is still chosen, using the freshly read
            ' data.
            DoeBulkKeuze()

        Catch ex As Exception
            ErModule = "Journaal - Frm_05Serie - Frm_05Scripts_FormClosed"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Normalises the entry after trimming. One character is taken as a drive letter, so "D"
    ''' becomes "D:\". A longer entry gets a trailing backslash, so "D:\pdf" becomes "D:\pdf\". An
    ''' empty box clears ExtraMap and passes the check.
    ''' </summary>
    Private Sub txtExtraMap_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtExtraMap.Validating
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            txtExtraMap.Text = Trim(txtExtraMap.Text)
            If txtExtraMap.Text.Trim.Length = 0 Then
                ExtraMap = ""
            ElseIf txtExtraMap.Text.Length = 1 Then
                txtExtraMap.Text = txtExtraMap.Text & ":\"
            ElseIf Len(txtExtraMap.Text) > 1 Then
                If Not Microsoft.VisualBasic.Right(txtExtraMap.Text, 1) = "\" Then txtExtraMap.Text = txtExtraMap.Text & "\"
            End If

            ' Only an empty entry or an existing folder is stored in ExtraMap.
            If txtExtraMap.Text.Length = 0 OrElse Directory.Exists(txtExtraMap.Text) Then

                ExtraMap = txtExtraMap.Text
            Else
                MsgBox("Adres (map) " & txtExtraMap.Text & " niet geldig.")
                txtExtraMap.Text = ""
                ' Setting Cancel keeps focus in the box after the bad path has been cleared.
                e.Cancel = True
            End If




        Catch ex As Exception
            ErModule = "Journaal - Frm05Serie - txtExtraMap_Validating"
            ErPres()
        End Try
    End Sub

    Private Sub cmdZA2_Click(sender As System.Object, e As System.EventArgs) Handles cmdZA2.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ExtraMap = txtExtraMap.Text

            ' With an empty box, the dialog starts at the root of the drive in
            ' GeneralFunctions.Pad. For example, "C:\LogiSal" becomes "C:\".
            If Trim(ExtraMap) = "" Then ExtraMap = Microsoft.VisualBasic.Left(GeneralFunctions.Pad, 2) & "\"
            FolderBrowserDialog1.SelectedPath = ExtraMap
            ' Only a confirmed choice is taken. If the user cancels, the box's earlier value is
            ' kept.
            If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ExtraMap = FolderBrowserDialog1.SelectedPath
            Else
                ExtraMap = txtExtraMap.Text
            End If
            txtExtraMap.Text = ExtraMap

        Catch ex As Exception
            ErModule = "Journaal - Frm05Serie - CmdZA2_click"
            ErPres()
        End Try
    End Sub



    Private Sub txtExtraMap_TextChanged(sender As Object, e As EventArgs) Handles txtExtraMap.TextChanged

    End Sub

    Private Sub txtSerieBnaam_LostFocus(sender As Object, e As EventArgs) Handles txtSerieBnaam.LostFocus
        Try
            ' An emptied box keeps the previous SerieBnaam instead of clearing it.
            If txtSerieBnaam.Text.Length > 0 Then
                SerieBnaam = txtSerieBnaam.Text
            End If
        Catch ex As Exception
            ErModule = "Journaal - Frm05Serie - txtSerieBnaam_LostFocus"
            ErPres()
        End Try
    End Sub
    Private Sub SetToolTips()
        Dim ToolTip1 As New System.Windows.Forms.ToolTip()

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ToolTip1.SetToolTip(txtSerieBnaam, _
                   "Als dit niet wijzigt wordt Pvan en Ptm later ingevuld door LogiSal. Als u wel wijzigt dan vevalt dit en dient u eventuele periodenummers e.d. zelf te bepalen.")
        Catch ex As Exception
            ErModule = "JournaaL(dn) - Frm05Serie - SetToolTips"
            ErPres()
        End Try
    End Sub

End Class
