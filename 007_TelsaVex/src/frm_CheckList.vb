Imports LogiSal
Imports LogiSal.GeneralFunctions


Public Class frm_CheckList
    ''' <summary>
    ''' The single print document for this form; PrintActions fills it during Load, and the print,
    ''' printer setup, PDF and e-mail buttons all work on this same instance.
    ''' </summary>
    Dim report As C1.C1Preview.C1PrintDocument = New C1.C1Preview.C1PrintDocument()
    Dim reportFunctions As New ReportFunctions()
    ''' <summary>
    ''' True only while the Control key is held: KeyDown sets it and KeyUp clears it, and MouseWheel
    ''' reads it to decide whether the wheel zooms the preview.
    ''' </summary>
    Private CtrlIsIn As Boolean

    ''' <summary>
    ''' The window position is saved before the settings object is written for the current user, so
    ''' the position stored by SetReportPosition is included in the file that WriteFile produces.
    ''' </summary>
    Private Sub frm_CheckList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every handler resets the shared Fase and ErBnaam fields first and sets ErModule in its
        ' Catch block before calling ErPres, so an error is reported with this handler's values
        ' rather than ones left over from an earlier action.
        Try
            Fase = 0
            ErBnaam = ""

            SetReportPosition(Me)
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_CheckList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Enter is turned into a Tab press, so it moves focus to the next control instead of
            ' activating a button.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Checklist.htm")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                ' The Control key press is swallowed so the focused control does not also react to
                ' it; only the flag is recorded.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' The pane's scroll step is repeated 113 times, so one PageDown press moves the
                ' preview much further than a single step would.
                For i As Integer = 1 To 113
                    cpp_PrintChecklist.PreviewPane.DoScrollDown()
                Next i
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i As Integer = 1 To 113
                    cpp_PrintChecklist.PreviewPane.DoScrollUp()
                Next i
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The numeric keypad plus and minus keys zoom the preview in and out, matching
                ' Ctrl with the mouse wheel.
                cpp_PrintChecklist.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintChecklist.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_CheckList_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub frm_CheckList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""

            InstellingenAlgemeen.SetToolTips(Me)
            reportFunctions.SetPreviewControlButtons(cpp_PrintChecklist)

            GetReportPosition(Me)

            ' When emailGemaakt is already set, the document is not built and the flag is only
            ' cleared, so the next Load builds the preview again.
            If Not emailGemaakt Then

                ' Narrowing applies only for this one multiUser setting value, and only when
                ' alleenToegangTot is numerically between 1 and 999 and exactly three characters
                ' long; for example "042" passes both tests, while "42" fails the length check and
                ' "0" fails the range check.
                If GeneralFunctions.instellingen.multiUser = "199959" Then
                    If Val(GeneralFunctions.gebruiker.alleenToegangTot) > 0 And Val(GeneralFunctions.gebruiker.alleenToegangTot) < 1000 Then
                        If Len(GeneralFunctions.gebruiker.alleenToegangTot) = 3 Then
                            GeneralFunctions.Oude = ""
                            For i As Integer = 1 To WGDexlaatste
                                ' Each entry's first three characters are compared with the access
                                ' code; an entry shorter than three characters makes Substring
                                ' throw, which ends Load in the Catch block.
                                If WGdex(i).Substring(0, 3) = GeneralFunctions.gebruiker.alleenToegangTot Then
                                    GeneralFunctions.Oude = WGdex(i)
                                    Exit For
                                End If
                            Next i
                            If GeneralFunctions.Oude <> "" Then
                                ' The first matching entry is moved to index 1 and the count is
                                ' set to 1, so the shared list itself is shortened and
                                ' PrintActions prints one row; if nothing matched, Oude stays
                                ' empty, the count is set to 0 and no row is printed.
                                WGdex(1) = GeneralFunctions.Oude
                                WGDexlaatste = 1
                            Else
                                WGDexlaatste = 0
                            End If
                        End If
                    End If
                End If

                PrintActions()
                ' Focus goes to the preview pane once the document is attached, so scrolling and
                ' zoom act on the checklist straight away.
                cpp_PrintChecklist.PreviewPane.Focus()
            Else
                'Initstellen 
                emailGemaakt = False
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""

            Dim listOfMailMessages As New List(Of objMailGegevens)()
            Dim mailBericht As New objMailGegevens()

            Fase = 10
            ' The e-mail attachment is always written to the same file name under Pad, so each
            ' e-mail overwrites the previous export.
            Dim filename As String = Pad & "LMailChecklist.pdf"
            report.Export(filename, True)

            mailBericht.Email = ""
            mailBericht.Onderwerp = "Checklist"
            mailBericht.BodyTekst = "Bijgaand uw " & mailBericht.Onderwerp.ToLower
            mailBericht.listAttachments.Add(filename)

            listOfMailMessages.Add(mailBericht)

            ' The message list is written under the login name before the mail program is started
            ' with that same name as its argument; the program is launched only after both the PDF
            ' and this message data exist.
            mailBericht.WriteFile(listOfMailMessages, objMailGegevens.eOptie.MailMetAttachment, GeneralFunctions.gebruiker.loginNaam)

            Fase = 30
            ' ErBnaam holds the executable path, so a failure in Process.Start is reported with
            ' the file that could not be started.
            ErBnaam = Pad & "LogiMail.exe"
            System.Diagnostics.Process.Start(ErBnaam, GeneralFunctions.gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0
            ErBnaam = ""

            sfd_SaveAsPdf.FileName = "Checklist.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            sfd_SaveAsPdf.InitialDirectory = Pad

            Dim FullFilename As String = ""
            ' Cancelling the dialog leaves the sub without exporting anything; only an OK result
            ' reaches the export.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                FullFilename = sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If

            Fase = 30
            report.Export(FullFilename, True)

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            ' The button stays disabled while the document is printed, which prevents a second
            ' print job being started by repeated clicks.
            cmd_Print.Enabled = False

            report.Print()

            Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False

            ' PrintDialog lets the user pick a printer and settings for the same document that the
            ' preview shows.
            report.PrintDialog()

            Cursor = Cursors.Default
            cmd_Setup.Enabled = True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Setup_Click"
            ErPres()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' The back button and the close button both call QuitApplication, so they behave the
            ' same.
            QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_CheckList_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0
            ErBnaam = ""

            If CtrlIsIn Then
                ' A negative Delta, which means the wheel turned toward the user, zooms out; any
                ' other value zooms in.
                If e.Delta < 0 Then
                    cpp_PrintChecklist.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintChecklist.PreviewPane.DoZoomIn()
                End If
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Checklist - frm_CheckList_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub frm_CheckList_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""

            ' The preview keeps fixed margins from the form's outer size, for example a 1000 by
            ' 700 form gives a 940 by 600 preview.
            cpp_PrintChecklist.Width = Me.Width - 60
            cpp_PrintChecklist.Height = Me.Height - 100

        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckList - frm_CheckList_Resize"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the document in order: document info, page settings, margins, header and footer,
    ''' title, date, label, an empty line, then the table and its rows, and finally attaches it to
    ''' the preview; each AddText is placed relative to earlier items, so reordering these steps
    ''' changes the layout.
    ''' </summary>
    Private Sub PrintActions()
        '
        Dim strHeaderFooter As String()
        Dim reportLayoutItems As New ReportLayOutItems
        '
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 711
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Checklist  "

            ' The condition is the constant True, so page scaling is always Fit.
            cpp_PrintChecklist.PreviewPane.PrintOptions.PageScaling = IIf(True, C1.C1Preview.PageScalingEnum.Fit, C1.C1Preview.PageScalingEnum.None)

            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            Fase = 3
            reportLayoutItems = reportFunctions.GetReportDefaultItems()

            reportFunctions.SetReportMargins(report, reportLayoutItems)

            ' The header and footer array gets seven elements, indices 0 to 6, before
            ' GetHeaderFooterGegevens fills it.
            Array.Resize(strHeaderFooter, 7)
            GetHeaderFooterGegevens(strHeaderFooter, False)

            reportFunctions.SetHeaderFooter(report, reportLayoutItems, strHeaderFooter, Nothing)

            '' plaats de text "Checklist"
            reportLayoutItems.positionTop = 40
            ' The title is placed 40 units from the top in bold, and the same layout object is
            ' then changed step by step for each later item.
            reportLayoutItems.fontBold = True
            reportFunctions.AddText(report, reportLayoutItems, "Checklist")

            '------- Actuele datum
            reportLayoutItems.positionOnSameLine = True
            ' The date and time go on the same line as the title, starting at left position 50 in
            ' regular weight.
            reportLayoutItems.positionLeft = 50
            reportLayoutItems.fontBold = False

            reportFunctions.AddText(report, reportLayoutItems, Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString)

            ' The label is placed below the previous item at left position 10, because the
            ' same-line flag is switched off again.
            reportLayoutItems.positionToPreviousControl = True
            reportLayoutItems.positionLeft = 10
            reportLayoutItems.positionOnSameLine = False

            reportFunctions.AddText(report, reportLayoutItems, "Activiteit:")

            '' LEGE REGEL     
            reportFunctions.AddLegeRegel(report, reportLayoutItems, 1)

            '' ======================================================================
            '' Actie Tabel 
            '' ======================================================================
            '' Voeg de detailinformatie hier toe...
            reportLayoutItems.tableName = "Checklist"
            reportLayoutItems.tableHeaderFontBold = True
            reportLayoutItems.lineWidth = "0.5pt"

            reportLayoutItems.tableColumnHeaders = {"Check", "Werkgever"}
            reportLayoutItems.tableColumnWidths = {"30mm", "50mm", "30mm", "30mm", "30mm"}
            reportFunctions.AddTable(report, reportLayoutItems)

            ' Employer entries are read from index 1 up to WGDexlaatste, and entry j is passed
            ' with j + 1 and column 1; after the narrowing in Load this yields a single entry.
            For j As Integer = 1 To WGDexlaatste
                reportFunctions.FillTableCell(report, "Checklist", WGdex(j), j + 1, 1, False)
            Next

            ' koppel het document aan de preview control
            cpp_PrintChecklist.Document = report

        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckList - PrintActions"
            ErPres()
        End Try
    End Sub

End Class
