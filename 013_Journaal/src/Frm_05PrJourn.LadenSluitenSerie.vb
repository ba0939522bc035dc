Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    Private Sub Frm_05PrJourn_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - Frm_05PrJourn_Activated"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the report position, then either ends the journal session or shows the screen that
    ''' opened this preview again; VanForm decides which one.
    ''' </summary>
    Private Sub FrmPrJourn_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ErBnaam = ""
            Fase = 0

            SetReportPosition(Me)

            ' The flag is reset first so a later close of this form takes the normal return path;
            ' quitingApplication then stops the code below from showing a form that has just been
            ' closed.
            If CmdEindeGeklikt = True Then
                CmdEindeGeklikt = False
                AllesNulstellen()
                SluitJournaal()
                quitingApplication = True

                CloseForm("frm_05KeuzePer")
                CloseForm("frm_05EmpKies")
                CloseForm("frm_05Hist")
                CloseForm("frm_05WgKies")
            End If

            ' Only the two known callers are shown again; any other VanForm value closes the
            ' preview without showing anything.
            If quitingApplication = False Then
                If VanForm = "JournaalKeuzePeriode" Then
                    Application.OpenForms.Item("frm_05KeuzePer").Visible = True
                ElseIf VanForm = "JournaalHistorie" Then
                    Application.OpenForms.Item("frm_05Hist").Visible = True
                End If
            End If

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - FormClosed"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard handling for the preview: each key that is handled leaves the method at once, so
    ''' only the first matching branch runs.
    ''' </summary>
    Private Sub FrmPrJourn_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Enter moves the focus to the next control, as Tab would, and the Enter key itself is
            ' swallowed.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Exit Sub
            End If

            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.salarishulp.example/html/helpdesk/Journaal.htm")
                e.SuppressKeyPress = True
                Exit Sub
            End If

            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' Page Up and Page Down scroll the preview by 113 single scroll steps, so one key
            ' press moves much further than one scroll step.
            If e.KeyCode = Keys.PageDown Then
                For i As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.PageUp Then
                For i As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
                Exit Sub
            End If
            ' The numeric keypad plus and minus keys zoom; the key press is not suppressed here,
            ' unlike the other branches.
            If e.KeyCode = Keys.Add Then
                Prev.PreviewPane.DoZoomIn()
                Exit Sub
            End If
            If e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
                Exit Sub
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmPrJourn - Frm_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPrJourn_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.ControlKey Then

                CtrlIsIn = False
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmPrJourn - FrmPrJourn_KeyUp"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fase is set before each stage so the error report shows how far loading got. In batch mode
    ''' (Serie) it runs DoeSerie and then resets; otherwise it builds a single employer's journal
    ''' with DoeWg.
    ''' </summary>
    Private Sub FrmPrJourn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0

            If VBLdoen = True Then
                Me.Visible = False
            End If

            lstLog.Visible = False

            Fase = 123
            Dim BGC As Integer
            ' The colour is an OLE colour number read from the settings text, taken from between
            ' the marker and the next "/". Example: for "/KNO255/", InStr gives 1, so part1 is 4,
            ' the zero-based index of "2"; part2 is 8, so the length is 8-4-1=3 and the result is
            ' "255".
            Dim s1 As String = instellingen.KnoppenHoofdmenu
            Dim part1 As Integer = InStr(s1, "/KNO", CompareMethod.Binary) + 3
            Dim part2 As Integer = InStr(part1 + 1, s1, "/", CompareMethod.Binary)
            BGC = ConvertToInt32(s1.Substring(part1, part2 - part1 - 1))
            ' The value 123456 under /KNO sends the lookup to the /JOU entry, parsed in the same
            ' way.
            If BGC = 123456 Then
                part1 = InStr(s1, "/JOU", CompareMethod.Binary) + 3
                part2 = InStr(part1 + 1, s1, "/", CompareMethod.Binary)
                BGC = ConvertToInt32(s1.Substring(part1, part2 - part1 - 1))
            End If

            cmd_Print.BackColor = ColorTranslator.FromOle(BGC)
            cmd_Setup.BackColor = ColorTranslator.FromOle(BGC)
            cmd_PDF.BackColor = ColorTranslator.FromOle(BGC)
            cmd_Email.BackColor = ColorTranslator.FromOle(BGC)
            cmd_Terug.BackColor = ColorTranslator.FromOle(BGC)
            CmdBoek.BackColor = ColorTranslator.FromOle(BGC)
            CmdExport.BackColor = ColorTranslator.FromOle(BGC)
            Cmd_Einde.BackColor = ColorTranslator.FromOle(BGC)

            Fase = 129
            ' The form and every panel and toolbar of the preview control are made white, whatever
            ' the theme of the control.
            Me.BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White

            Fase = 131
            SetToolTips()

            Fase = 133
            If Serie = True Then
                Fase = 135
                DoeSerie()

                ' The batch flag and the journal state are reset so the next time this screen
                ' opens it shows a single employer.
                Serie = False
                AllesNulstellen()
            Else
                Fase = 191
                DoeWg()
            End If

            Fase = 999
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - FormLoad"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds and stores the journal for each employer in Scri(1) to Scri(ScriLa) in turn.
    ''' ExportPlaatsen collects one log line per employer, counted by ix. ExportPlaatsenmetBestanden
    ''' holds the full path in row 0 and the bare file name in row 1 for each saved PDF, counted by
    ''' aantal, so the files can be copied to ExtraMap.
    ''' </summary>
    Public Sub DoeSerie()
        Try
            Dim i As Integer
            Dim bn As String
            Dim ExportPlaatsen(1000) As String
            Dim ExportPlaatsenmetBestanden(1, 1000) As String
            Dim ix As Integer
            Dim aantal As Integer
            Dim DitBestand As String
            Dim DitBestandMetBestandsnaam As String
            Fase = 135
            ix = 0
            aantal = 0
            bn = ""
            For i = 1 To ScriLa
                ' WgNr is shared state that the employer, reservation and report routines below
                ' read, so it must be set before they run.
                WgNr = Scri(i)
                HaalWgStamAfd()
                LeesReserveringen(WgNr)
                DoeWg()
                Vastleggen()

                Dim Verder As Boolean
                Dim qi As Integer
                ' WG(36) holds the PDF folder of the employer. An empty or missing folder only
                ' adds a log line; that employer is still built and then cleared.
                If WG(36).Trim = "" Then
                    ix += 1
                    ExportPlaatsen(ix) = WgNr & " Geen opslag locatie (Wg > Export > Pdf) > Overgeslagen."
                ElseIf System.IO.Directory.Exists(WG(36).Trim) = True Then


                    ' The folder text is joined to the file name, with a backslash added when it
                    ' has none. The special batch name JOURNAALPVANPTM puts the period range into
                    ' the name.
                    Dim PdfMap As String = WG(36)
                    If Microsoft.VisualBasic.Right(PdfMap, 1) <> "\" Then PdfMap = PdfMap & "\"
                    If SerieBnaam.ToUpper = "JOURNAALPVANPTM" Then
                        ErBnaam = PdfMap & WgNr & "journaalPvan" & Pvan.ToString & "Ptm" & Ptm.ToString
                        bn = WgNr & "journaalPvan" & Pvan.ToString & "Ptm" & Ptm.ToString
                    Else
                        ErBnaam = PdfMap & WgNr & SerieBnaam
                        bn = WgNr & SerieBnaam
                    End If
                    Verder = False
                    qi = 0
                    DitBestand = ErBnaam & ".pdf"
                    DitBestandMetBestandsnaam = bn & ".pdf"
                    ' Tries name.pdf, then name(1).pdf, name(2).pdf and so on until a free name is
                    ' found, so existing files are never overwritten. Example: if 12Jrn.pdf and
                    ' 12Jrn(1).pdf exist, the file is saved as 12Jrn(2).pdf.
                    Do While Verder = False
                        If System.IO.File.Exists(DitBestand) = True Then
                            qi += 1
                            DitBestand = ErBnaam & "(" & qi.ToString & ").pdf"
                            DitBestandMetBestandsnaam = bn & "(" & qi.ToString & ").pdf"
                        Else
                            CP.Export(DitBestand)
                            Verder = True
                        End If
                    Loop
                    ix += 1
                    ExportPlaatsen(ix) = WgNr & " Opgeslagen " & DitBestand

                    'Slaat het volledige pad en de bestandsnaam van het opgeslagen pdf bestand op
                    aantal += 1
                    ExportPlaatsenmetBestanden(0, aantal) = DitBestand
                    ExportPlaatsenmetBestanden(1, aantal) = DitBestandMetBestandsnaam

                Else
                    ix = ix + 1
                    ExportPlaatsen(ix) = WgNr & " Opslag locatie " & WG(36).Trim & " bestaat niet (Wg > Export > Pdf). > Overgeslagen."
                End If
                ' The document and journal state are cleared so the next employer starts empty.
                CP.Clear()
                AllesNulstellen()

                ' A trailing backslash is added to ExtraMap when it has none, because the file
                ' name is joined to it directly.
                If System.IO.Directory.Exists(ExtraMap) = True Then
                    If Strings.Right(ExtraMap, 1) = "\" Then
                    Else
                        ExtraMap = ExtraMap & "\"
                    End If
                    For j As Integer = 1 To aantal

                        Try
                            ' A copy that fails shows its error text and the loop goes on with the
                            ' next file.
                            FileCopy(ExportPlaatsenmetBestanden(0, j), ExtraMap & ExportPlaatsenmetBestanden(1, j))
                        Catch ex As Exception
                            MsgBox(Err.Description)
                        End Try
                    Next
                End If
            Next i

            Fase = 258
            ' The log list is 500 by 600 pixels at most, kept 200 pixels below the form height and
            ' 100 pixels below its width; for a form 650 pixels high the list becomes 450 pixels
            ' high.
            Dim Hoogt As Integer = 500
            If Hoogt > Me.Height - 200 Then
                Hoogt = Me.Height - 200
            End If
            Dim breedt As Integer = 600
            If breedt > Me.Width - 100 Then
                breedt = Me.Width - 100
            End If
            lstLog.Height = Hoogt
            lstLog.Width = breedt
            lstLog.Items.Clear()
            For i = 1 To ix
                lstLog.Items.Add(ExportPlaatsen(i))
            Next
            ' Klaar marks the end of the log.
            lstLog.Items.Add("Klaar")
            lstLog.Visible = True

            ' Once a batch has run, every action button is disabled except Cmd_Einde, so the user
            ' can only read the log and leave.
            cmd_Print.Enabled = False
            cmd_Setup.Enabled = False
            cmd_Email.Enabled = False
            cmd_PDF.Enabled = False
            cmd_Terug.Enabled = False
            CmdExport.Enabled = False
            CmdBoek.Enabled = False

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - DoeSerie"
            ErPres()
        End Try
    End Sub
End Class
