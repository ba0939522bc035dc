Imports System.IO
Imports LogiSal

''' <summary>
''' Formulier om een afgedrukte lijst met boekingen  op het scherm te laten zien
''' </summary>
''' <remarks>
''' Wordt afgedrukt via SelnoDor vanuit 'TelsaVex.frm_CheckBoekingen
''' </remarks>
Public Class frm_CheckBoekingen
    ''' <summary>
    ''' The single document for the form. PrintActions fills it once, from Load, and the print,
    ''' printer-setup, PDF and e-mail buttons all reuse that same document, so anything they output
    ''' matches what the preview shows.
    ''' </summary>
    Dim report As New C1.C1Preview.C1PrintDocument  'Hier wordt de lijst 'Fondsenlijst' aangemaakt/geprint
    Dim reportFunctions As New ReportFunctions
    Dim BK As New List(Of String)                   'Hier wordt BK'en op gesorteerd
    ''' <summary>
    ''' Data for the checklist, set through SetPrintGegevens. PrintActions and CmdExport_Click read
    ''' it, so it must be assigned before the form is shown. Otherwise Load reaches PrintActions
    ''' with Nothing, and the error ends up in its catch.
    ''' </summary>
    Dim boekingen As objListBoekingen
    ''' <summary>
    ''' True while the Ctrl key is held. KeyDown sets it and KeyUp clears it. MouseWheel reads it to
    ''' choose between zooming and ignoring the wheel.
    ''' </summary>
    Dim CtrlIsIn As Boolean

    ''' <summary>
    ''' Write-only entry point for the caller. It only stores the reference; nothing is printed
    ''' until the form's Load runs PrintActions.
    ''' </summary>
    Public WriteOnly Property SetPrintGegevens() As objListBoekingen
        Set(value As objListBoekingen)
            Me.boekingen = value
        End Set
    End Property

    Private Sub frm_CheckBoekingen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Every handler starts by resetting the shared Fase step and ErBnaam, so that ErPres
            ' in the catch is not given values left over from an earlier action.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Saves the form's position and size before it goes away, to pair with
            ' GetReportPosition in Load.
            GeneralFunctions.SetReportPosition(Me)
            ' cmd_Einde_Click sets quitingApplication before closing. So on the way out the
            ' chooser form stays hidden. On a plain close or cmd_Terug it is shown again, which
            ' requires it to still be open under that name.
            If Not GeneralFunctions.quitingApplication Then
                Application.OpenForms("frm_CheckBoekingenKies").Visible = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_FormClosing" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Enter is turned into Tab, so it moves focus to the next control instead of reaching
            ' the preview. Because KeyPreview is True, the form sees these keys before the focused
            ' control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                Exit Sub
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Checklist.htm")
                Exit Sub
            ElseIf e.KeyCode = Keys.ControlKey Then
                Me.CtrlIsIn = True
                e.SuppressKeyPress = True
                Exit Sub
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One PageDown repeats the preview's small scroll step 113 times. SuppressKeyPress
                ' stops the preview from also applying its own page scroll on top.
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
                Exit Sub
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
                Exit Sub
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn() : Exit Sub
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut() : Exit Sub
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_KeyDown" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Clears the flag set in KeyDown. If the key is released while another window has
            ' focus, the flag can stay True until the next Ctrl release here.
            If e.KeyCode = Keys.ControlKey Then Me.CtrlIsIn = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_KeyUp" : GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub frm_CheckBoekingen_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            'Initialisering van alle gebruikte variabelen
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Wait cursor for the whole build. Both the normal end and the catch put it back to
            ' Default.
            Cursor = Cursors.WaitCursor

            GeneralFunctions.Fase = 123
            'Ingestelde kleur van de knoppen
            Dim Knoppenkleur As Integer
            ' KnoppenHoofdmenu is a settings string of slash-separated tagged values. The button
            ' colour is read from the number after the "/KNO" tag.
            Dim teZoeken As String = GeneralFunctions.instellingen.KnoppenHoofdmenu
            Dim vanaf, tot As Integer
            ' InStr is 1-based and Substring is 0-based, so adding 3 gives the 0-based index just
            ' after the four-character tag. Example: for "/KNO255/JOU0/", InStr gives 1 and vanaf
            ' is 4, pointing at '2'.
            vanaf = InStr(teZoeken, "/KNO") + 3
            ' Finds the next slash, searching from the first character of the value. In the
            ' example the search starts at 1-based position 5 and finds the slash at 8.
            tot = InStr(vanaf + 1, teZoeken, "/")
            ' Length is tot - vanaf - 1. In the example that is 8 - 4 - 1 = 3, so "255" is
            ' converted.
            Knoppenkleur = GeneralFunctions.ConvertToInt32(teZoeken.Substring(vanaf, tot - vanaf - 1))
            ' When the value read is 123456, the same parsing is repeated on the "/JOU" tag and
            ' its value is used instead.
            If Knoppenkleur = 123456 Then
                vanaf = InStr(teZoeken, "/JOU") + 3
                tot = InStr(vanaf + 1, teZoeken, "/")
                Knoppenkleur = GeneralFunctions.ConvertToInt32(teZoeken.Substring(vanaf, tot - vanaf - 1))
            End If
            ' FromOle reads the integer as an OLE colour, in which the low byte is red, then
            ' green, then blue. The same colour is given to all seven buttons.
            cmd_Print.BackColor = ColorTranslator.FromOle(Knoppenkleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(Knoppenkleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(Knoppenkleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(Knoppenkleur)
            CmdExport.BackColor = ColorTranslator.FromOle(Knoppenkleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(Knoppenkleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(Knoppenkleur)

            GeneralFunctions.Fase = 129
            'kleuren voor dit scherm
            BackColor = Color.White
            ' Every panel and toolstrip of the preview control is set to white one by one, because
            ' setting the form's BackColor does not repaint them.
            cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            cpp_PrintPreview.PreviewPane.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ContentPanel.BackColor = Color.White

            InstellingenAlgemeen.SetToolTips(Me)
            ' Button setup on the preview control is done by ReportFunctions, before the document
            ' is built.
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview) 'stel de knoppen op deze preview in.

            ' Restores the position saved by SetReportPosition in FormClosing.
            GeneralFunctions.GetReportPosition(Me)

            'begin met de lijst af te drukken
            PrintActions(InstellingenAlgemeen.periode1, InstellingenAlgemeen.periode2)
            ' Focus goes to the preview pane, so the keyboard and wheel act on the document
            ' straight away.
            cpp_PrintPreview.PreviewPane.Focus()
            Cursor = Cursors.Default

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_Load" : GeneralFunctions.ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' In- of uitzoomen indien de muis werd gescrold terwijl de ctrl toets werd ingedrukt
    ''' </summary>
    ''' <param name="sender">name van het afdrukinterface</param>
    ''' <param name="e">richting waarin werd gescrold</param>
    Private Sub frm_CheckBoekingen_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            If Not Me.CtrlIsIn Then Exit Sub
            ' A negative Delta means the wheel turned towards the user, which zooms out. Any other
            ' value zooms in, one ZoomSteps step per notch event.
            If e.Delta < 0 Then cpp_PrintPreview.PreviewPane.DoZoomOut() Else cpp_PrintPreview.PreviewPane.DoZoomIn()
        Catch ex As Exception
            ' This reuses the Load label, so an error here is reported under the Load handler's
            ' name.
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_Load" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_CheckBoekingen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Keeps the preview, which starts at (9, 68) below the button row, filling the form
            ' with fixed margins. Example: a form 1000 by 600 gives a preview 940 by 500. These
            ' are outer form sizes, not the client area.
            cpp_PrintPreview.Width = Me.Width - 60
            cpp_PrintPreview.Height = Me.Height - 100
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - frm_CheckBoekingen_Resize" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Afsluiten van het programma
    ''' </summary>
    ''' <param name="sender">Afsluitbutton</param>
    ''' <param name="e">welke van de knoppen werd gedrukt</param>
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Set before anything closes, so the FormClosing handler does not make the chooser
            ' visible again.
            GeneralFunctions.quitingApplication = True
            ' The chooser is closed first; this form is then closed as well.
            GeneralFunctions.CloseForm("frm_CheckBoekingenKies")
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Einde_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Wissel van afdrukscherm terug naar afdrukmenu
    ''' </summary>
    ''' <param name="sender">drukknop terug</param>
    ''' <param name="e">welke van de knoppen werd gedrukt</param>
    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            ' Closing runs FormClosing, which brings the chooser form back into view.
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Terug_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button is disabled while Print runs, so a second click cannot start another
            ' print job. It is enabled again when Print ends, also after an error.
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Print_Click" : GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Shows the print dialog for the same document that the preview shows.
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Setup_Click" : GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub PrintActions(eerstePeriode As Integer, laatstePeriode As Integer)
        Dim reportItems As New ReportLayOutItems : Dim i As Integer = 1 : Dim hfMemo As String = ""
        Dim hfTexts(6) As String : Dim tableName As String

        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            'wat is de rapporttitel?
            GeneralFunctions.Fase = 711
            ' Title and subject go into the document info, which exported PDF files carry as well.
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Checklist boekingen  "
            'hoe moet er worden afgedrukt?
            '1. Content fit to page width.
            'op staand papier
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.ContentFitToPageWidth
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4

            GeneralFunctions.Fase = 3

            GeneralFunctions.Fase = 10

            'stel de default kenmerken van het rapport in
            reportItems = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, reportItems)

            'haal de gegevens op voor de footers van het document
            GeneralFunctions.GetHeaderFooterGegevens(hfTexts, False)
            reportFunctions.SetHeaderFooter(report, reportItems, hfTexts, Nothing)

            'stel de titels, filtercriteria en dergelijke in van het rapport
            reportItems.positionLeft = 10
            reportItems.positionTop = 40
            ' The title line is the report title from the data followed by its print date.
            reportFunctions.AddText(report, reportItems, boekingen.reportTitel & " " & boekingen.printDatum)

            reportItems.positionToPreviousControl = True 'volgend veld komt in zelfde regel
            reportFunctions.AddLegeRegel(report, reportItems, 1)

            'de detailregels
            GeneralFunctions.Fase = 20 : tableName = "Boekingen" : reportItems.tableName = tableName : reportItems.fontSize = 8
            reportItems.positionLeft = 10 : reportItems.positionTop = 55 'Start afdruk hier
            ' Because & binds more loosely than +, each header adds first and then concatenates.
            ' With eerstePeriode 4 the headers run "P4", "P5" up to "P16", always thirteen period
            ' columns.
            reportItems.tableColumnHeaders = {"Wg", "Wn", "P" & eerstePeriode, "P" & eerstePeriode + 1, "P" & eerstePeriode + 2,
                                               "P" & eerstePeriode + 3, "P" & eerstePeriode + 4,
                                               "P" & eerstePeriode + 5, "P" & eerstePeriode + 6,
                                               "P" & eerstePeriode + 7, "P" & eerstePeriode + 8,
                                               "P" & eerstePeriode + 9, "P" & eerstePeriode + 10,
                                               "P" & eerstePeriode + 11, "P" & eerstePeriode + 12}
            reportItems.tableColumnWidths = {"8mm", "50mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm", "9mm"}
            reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center,
                                     C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center,
                                     C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center,
                                     C1.C1Preview.AlignHorzEnum.Center, C1.C1Preview.AlignHorzEnum.Center}
            ' AddTable creates the table named in reportItems.tableName. The next call finds it
            ' again by that same name.
            reportFunctions.AddTable(report, reportItems)

            'vul de printregels met de gegevens uit de databank
            PrintFunctions.FillTableRangeBoekingen(report, tableName, eerstePeriode, boekingen)
            ' The document is given to the preview only after it has been fully filled.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - PrintActions" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sla de PDF op in de documentendirectory 
    ''' </summary>
    ''' <param name="sender">Knop die het opslaan start</param>
    ''' <param name="e">Welke knop er werd ingedrukt</param>
    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            'vraag de titel voor het bestand op dat moet worden opgeslagen
            sfd_SaveAsPdf.Title = "Checklist in Pdf opslaan als"
            'voorzet suggestie voor opslaan PDF
            sfd_SaveAsPdf.FileName = "ChecklistBoekingen.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The dialog opens in the program's data folder, with a fixed suggested name.
            sfd_SaveAsPdf.InitialDirectory = GeneralFunctions.Pad
            Dim naam As String
            ' If the dialog is cancelled, nothing is exported and no message is shown.
            If sfd_SaveAsPdf.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub Else naam = sfd_SaveAsPdf.FileName
            GeneralFunctions.Fase = 30 : report.Export(naam, True)
            MessageBox.Show("Document is opgeslagen als '" + naam + "'.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Pdf_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Maak een pdf en zend die via email door
    ''' </summary>
    ''' <param name="sender">Knop die het opslaan start</param>
    ''' <param name="e">Welke knop er werd ingedrukt</param>
    Private Sub cmd_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            Dim naam As String : Dim mailGegevens As New List(Of objMailGegevens), gegevens As New objMailGegevens

            ' A fixed file name in the data folder, replaced on every e-mail. Pad is joined
            ' without a separator, so it has to end with one.
            GeneralFunctions.Fase = 10 : naam = GeneralFunctions.Pad & "LMailCheckBoekingen.pdf"
            report.Export(naam, True)
            ' A one-item list is built because WriteFile takes a list of mail records. The PDF
            ' path is added as the attachment.
            gegevens.Email = If(boekingen.listBoekingenPerWerkgever.Count = 1, GeneralFunctions.WG(10), "")
            gegevens.Onderwerp = "Checklist boekingen" : gegevens.BodyTekst = "Bijgaand uw " & gegevens.Onderwerp.ToLower()
            gegevens.listAttachments.Add(naam) : mailGegevens.Add(gegevens)
            ' The mail data is written under the user's login name. The same name is passed to the
            ' mail program, which is started next.
            gegevens.WriteFile(mailGegevens, objMailGegevens.eOptie.Algemeen, GeneralFunctions.gebruiker.loginNaam)
            ' ErBnaam holds the program path, so a failure in Process.Start is reported with that
            ' path.
            GeneralFunctions.Fase = 30 : GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "LogiMail.exe"
            System.Diagnostics.Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - cmd_Email_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' WGdex entries are expected as a three-character number, a space, and then the name. Sorting
    ''' by name rotates each entry so the name comes first, sorts, and then rotates it back.
    ''' </summary>
    Private Sub WerkGeverSorteer(SorteerOpNummer As Boolean)
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            If SorteerOpNummer Then
                ' Array.Sort with start 0 and length WGDexlaatste + 1 sorts elements 0 through
                ' WGDexlaatste, using culture-aware string comparison.
                Array.Sort(GeneralFunctions.WGdex, 0, GeneralFunctions.WGDexlaatste + 1)  'Sorteer op nummer
            Else
                For i As Integer = 1 To GeneralFunctions.WGDexlaatste 'sorteer op naam
                    ' The padding keeps Substring(4) in range for entries that have no name after
                    ' the number. It also gives the restore step a fixed tail to cut.
                    GeneralFunctions.WGdex(i) &= "     "               'zet voor een zekerheid een paar spaties achteraan, zodat
                Next
                For i As Integer = 1 To GeneralFunctions.WGDexlaatste
                    ' Example: "012 Bakker" is padded to "012 Bakker     " and becomes "Bakker
                    ' 012", which sorts on the name.
                    GeneralFunctions.WGdex(i) = GeneralFunctions.WGdex(i).Substring(4) & " " & GeneralFunctions.WGdex(i).Substring(0, 3)  'de naam wordt voor het sorteren vooraan gezet
                Next
                Array.Sort(GeneralFunctions.WGdex, 0, GeneralFunctions.WGDexlaatste + 1)
                For i As Integer = 1 To GeneralFunctions.WGDexlaatste 'zet de naam weer achteraan
                    ' Takes the last three characters as the number. Cutting 8 characters removes
                    ' the number, its separating space and four of the five pad spaces. "Bakker
                    ' 012" becomes "012 Bakker ", keeping one trailing space.
                    GeneralFunctions.WGdex(i) = GeneralFunctions.WGdex(i).Substring(GeneralFunctions.WGdex(i).Length - 3) & " " & GeneralFunctions.WGdex(i).Substring(0, GeneralFunctions.WGdex(i).Length - 8)
                Next
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - WerkGeverSorteer" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a semicolon-separated file: a header, one row per employee, a total row per employer,
    ''' and a final grand total. Each row has a fixed column order: employer, employee, creation
    ''' period, then one column per period.
    ''' </summary>
    Private Sub ExportCSV(eerstePeriode As Integer, laatsteperiode As Integer, boekingen As objListBoekingen, Bnaam As String)
        Dim Werkgever As objBoekingenPerWerkgever : Dim totalen As String : Dim teSchrijven As String = ""
        Dim werknemer As objBoekingenPerWerknemer : Dim tf As StreamWriter = Nothing : Dim kopregel As String : Dim i As Integer
        Try
            '*****************************************************************************************
            GeneralFunctions.Fase = 3 : GeneralFunctions.ErBnaam = Bnaam
            ' Passing False as the append flag means an existing file is overwritten.
            tf = My.Computer.FileSystem.OpenTextFileWriter(Bnaam, False)
            ' The number of period columns is 1 + laatsteperiode - eerstePeriode. They are
            ' numbered relative to the range, so periods 3 to 7 give P1 to P5, unlike the
            ' preview's absolute headers.
            GeneralFunctions.Fase = 5 : kopregel = "wg;Werknemer;Nw" : For i = 1 To 1 + laatsteperiode - eerstePeriode : kopregel += ";P" & i.ToString : Next
            tf.WriteLine(kopregel)
            tf.WriteLine("") : kopregel = ""
            GeneralFunctions.Fase = 10
            For Each Werkgever In boekingen.listBoekingenPerWerkgever
                teSchrijven = ""
                For Each werknemer In Werkgever.listBoekingenPerWerknemer
                    ' The employer's number and name are repeated in the first column of every
                    ' employee row. Commas are removed from the employee name only.
                    teSchrijven &= Werkgever.nummer & " " & Werkgever.naam & ";" & werknemer.nummer & " " & werknemer.naam.Replace(",", "")
                    ' A creation period of zero is written as a single space, so the Nw column
                    ' stays present.
                    If werknemer.periodeWerknemerAangemaakt <> 0 Then teSchrijven &= ";" & werknemer.periodeWerknemerAangemaakt.ToString Else teSchrijven &= "; "
                    ' Only cases 1 to 13 exist, so a range longer than 13 periods adds no further
                    ' columns. Zero values become empty fields in employee rows.
                    For i = 1 To 1 + laatsteperiode - eerstePeriode
                        Select Case i
                            Case 1 : teSchrijven &= ";" & If(werknemer.periode1 = 0, "", werknemer.periode1.ToString)
                            Case 2 : teSchrijven &= ";" & If(werknemer.periode2 = 0, "", werknemer.periode2.ToString)
                            Case 3 : teSchrijven &= ";" & If(werknemer.periode3 = 0, "", werknemer.periode3.ToString)
                            Case 4 : teSchrijven &= ";" & If(werknemer.periode4 = 0, "", werknemer.periode4.ToString)
                            Case 5 : teSchrijven &= ";" & If(werknemer.periode5 = 0, "", werknemer.periode5.ToString)
                            Case 6 : teSchrijven &= ";" & If(werknemer.periode6 = 0, "", werknemer.periode6.ToString)
                            Case 7 : teSchrijven &= ";" & If(werknemer.periode7 = 0, "", werknemer.periode7.ToString)
                            Case 8 : teSchrijven &= ";" & If(werknemer.periode8 = 0, "", werknemer.periode8.ToString)
                            Case 9 : teSchrijven &= ";" & If(werknemer.periode9 = 0, "", werknemer.periode9.ToString)
                            Case 10 : teSchrijven &= ";" & If(werknemer.periode10 = 0, "", werknemer.periode10.ToString)
                            Case 11 : teSchrijven &= ";" & If(werknemer.periode11 = 0, "", werknemer.periode11.ToString)
                            Case 12 : teSchrijven &= ";" & If(werknemer.periode12 = 0, "", werknemer.periode12.ToString)
                            Case 13 : teSchrijven &= ";" & If(werknemer.periode13 = 0, "", werknemer.periode13.ToString)
                        End Select
                    Next
                    tf.WriteLine(teSchrijven) : teSchrijven = ""
                Next
                ' The trailing semicolon leaves the Nw column empty, so the period totals line up
                ' under P1 onwards. Zero totals are written here as a space, not an empty field.
                GeneralFunctions.Fase = 100 : teSchrijven &= Werkgever.nummer & ";Totaal;"
                For i = 1 To 1 + laatsteperiode - eerstePeriode
                    Select Case i
                        Case 1 : teSchrijven &= ";" & If(Werkgever.totaalPeriode1 = 0, " ", Werkgever.totaalPeriode1.ToString)
                        Case 2 : teSchrijven &= ";" & If(Werkgever.totaalPeriode2 = 0, " ", Werkgever.totaalPeriode2.ToString)
                        Case 3 : teSchrijven &= ";" & If(Werkgever.totaalPeriode3 = 0, " ", Werkgever.totaalPeriode3.ToString)
                        Case 4 : teSchrijven &= ";" & If(Werkgever.totaalPeriode4 = 0, " ", Werkgever.totaalPeriode4.ToString)
                        Case 5 : teSchrijven &= ";" & If(Werkgever.totaalPeriode5 = 0, " ", Werkgever.totaalPeriode5.ToString)
                        Case 6 : teSchrijven &= ";" & If(Werkgever.totaalPeriode6 = 0, " ", Werkgever.totaalPeriode6.ToString)
                        Case 7 : teSchrijven &= ";" & If(Werkgever.totaalPeriode7 = 0, " ", Werkgever.totaalPeriode7.ToString)
                        Case 8 : teSchrijven &= ";" & If(Werkgever.totaalPeriode8 = 0, " ", Werkgever.totaalPeriode8.ToString)
                        Case 9 : teSchrijven &= ";" & If(Werkgever.totaalPeriode9 = 0, " ", Werkgever.totaalPeriode9.ToString)
                        Case 10 : teSchrijven &= ";" & If(Werkgever.totaalPeriode10 = 0, " ", Werkgever.totaalPeriode10.ToString)
                        Case 11 : teSchrijven &= ";" & If(Werkgever.totaalPeriode11 = 0, " ", Werkgever.totaalPeriode11.ToString)
                        Case 12 : teSchrijven &= ";" & If(Werkgever.totaalPeriode12 = 0, " ", Werkgever.totaalPeriode12.ToString)
                        Case 13 : teSchrijven &= ";" & If(Werkgever.totaalPeriode13 = 0, " ", Werkgever.totaalPeriode13.ToString)
                    End Select
                Next
                ' The employer's total over all periods goes into one extra column after the last
                ' period. A blank line follows each employer.
                GeneralFunctions.Fase = 200 : teSchrijven &= ";" & Werkgever.totaalAllePeriodes.ToString
                tf.WriteLine(teSchrijven) 'schrijf de regel weg
                tf.WriteLine("") : teSchrijven = ""
            Next
            '******************** eindtotaal dus alle totalen bij elkaar optellen 
            GeneralFunctions.Fase = 300
            ' The leading empty field puts "Totalen" in the Werknemer column, and the extra
            ' semicolon again skips Nw, matching the employer total rows.
            totalen = ";Totalen;"
            For i = 1 To 1 + laatsteperiode - eerstePeriode
                Select Case i
                    Case 1 : totalen &= ";" & If(boekingen.totaalPeriode1 = 0, " ", boekingen.totaalPeriode1.ToString)
                    Case 2 : totalen &= ";" & If(boekingen.totaalPeriode2 = 0, " ", boekingen.totaalPeriode2.ToString)
                    Case 3 : totalen &= ";" & If(boekingen.totaalPeriode3 = 0, " ", boekingen.totaalPeriode3.ToString)
                    Case 4 : totalen &= ";" & If(boekingen.totaalPeriode4 = 0, " ", boekingen.totaalPeriode4.ToString)
                    Case 5 : totalen &= ";" & If(boekingen.totaalPeriode5 = 0, " ", boekingen.totaalPeriode5.ToString)
                    Case 6 : totalen &= ";" & If(boekingen.totaalPeriode6 = 0, " ", boekingen.totaalPeriode6.ToString)
                    Case 7 : totalen &= ";" & If(boekingen.totaalPeriode7 = 0, " ", boekingen.totaalPeriode7.ToString)
                    Case 8 : totalen &= ";" & If(boekingen.totaalPeriode8 = 0, " ", boekingen.totaalPeriode8.ToString)
                    Case 9 : totalen &= ";" & If(boekingen.totaalPeriode9 = 0, " ", boekingen.totaalPeriode9.ToString)
                    Case 10 : totalen &= ";" & If(boekingen.totaalPeriode10 = 0, " ", boekingen.totaalPeriode10.ToString)
                    Case 11 : totalen &= ";" & If(boekingen.totaalPeriode11 = 0, " ", boekingen.totaalPeriode11.ToString)
                    Case 12 : totalen &= ";" & If(boekingen.totaalPeriode12 = 0, " ", boekingen.totaalPeriode12.ToString)
                    Case 13 : totalen &= ";" & If(boekingen.totaalPeriode13 = 0, " ", boekingen.totaalPeriode13.ToString)
                End Select
            Next
            totalen &= ";" & boekingen.totaalAllePeriodes.ToString
            ' On the normal path the writer is closed after the grand total line, which flushes the
            ' file before the confirmation message appears.
            tf.WriteLine(totalen) : tf.Close()
            '*****************************************************************************************
            MessageBox.Show("Export is gedaan naar " & Bnaam)
        Catch ex As Exception
            ' Errors in the export are shown as their message here, so they never reach
            ' CmdExport_Click's catch.
            If tf IsNot Nothing Then tf.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CmdExport_Click(sender As Object, e As EventArgs) Handles CmdExport.Click
        'exporteer boekingen naar een CSV bestand
        Dim dr As DialogResult
        Try
            SaveFileDialog1.AddExtension = True : SaveFileDialog1.DefaultExt = "csv" : SaveFileDialog1.Filter = "(*.csv)|*.csv"
            SaveFileDialog1.FileName = "ExportBoekingen.csv" : GeneralFunctions.ErBnaam = "ExportBoekingen.csv"
            dr = SaveFileDialog1.ShowDialog() : GeneralFunctions.Fase = 7
            ' In a single-line If, every statement after Then that is joined by colons belongs to
            ' the condition. So Fase 9 and the export both run only after OK.
            If dr = DialogResult.OK Then GeneralFunctions.Fase = 9 : ExportCSV(InstellingenAlgemeen.periode1, InstellingenAlgemeen.periode2, boekingen, SaveFileDialog1.FileName)
            If dr = DialogResult.Cancel Then Exit Sub

        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_CheckBoekingen - CmdExport_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
