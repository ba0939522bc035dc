Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Preview window for the employee list. The single C1PrintDocument held in report is built once
''' during Load and then reused unchanged by the print, print-dialog, PDF and e-mail buttons, while
''' the spreadsheet export works from the raw list instead.
''' </summary>
Public Class frm_Print

    ''' <summary>
    ''' One helper instance serves all report building here: margins, header and footer, texts, the
    ''' table, and the preview's buttons and size.
    ''' </summary>
    Private reportFunctions As New LogiSal.ReportFunctions                  ' Class met generieke functies t.b.v. rapportage
    ''' <summary>
    ''' Created with the form and filled only by PrintActions, so every output path below sends the
    ''' same content that the preview shows.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument()                    ' de printpot
    ''' <summary>
    ''' True only between a Ctrl key-down and the matching key-up; MouseWheel reads it to decide
    ''' whether to zoom.
    ''' </summary>
    Private CtrlIsIn As Boolean                                             ' t.b.v. zoomen

    ''' <summary>
    ''' Starts as an empty list, so if PrintGegevens is never set, the table is filled from a list
    ''' with no employees.
    ''' </summary>
    Private werknemerList As New List(Of objWerkNemerForPrint)

    ''' <summary>
    ''' Must be set before the form is shown, because Load builds the report from this list straight
    ''' away; setting it later changes only what the Export button passes on.
    ''' </summary>
    Public WriteOnly Property PrintGegevens() As List(Of objWerkNemerForPrint)
        Set(ByVal value As List(Of objWerkNemerForPrint))
            ' Keeps the caller's list object itself rather than a copy, so later changes the
            ' caller makes to it also reach the Export dialog.
            werknemerList = value
        End Set
    End Property

    ''' <summary>
    ''' Runs for every close, whether from Einde, Terug or the window's own close box; the global
    ''' quitingApplication decides where the workflow continues.
    ''' </summary>
    Private Sub frm_Print_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""

            ' Set by the Einde button just before Close, so CloseForm is asked to close
            ' frm_KiesWerkGever instead of showing the previous dialog again.
            If quitingApplication Then  ' Ga naar de start van de workflow
                CloseForm("frm_KiesWerkgever")
            Else
                'Terug naar de vorige dialoog
                Application.OpenForms.Item("frm_SorteringOpties").Visible = True

            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Receives keys before the focused control because the designer sets KeyPreview, so these
    ''' shortcuts work while the preview pane has focus.
    ''' </summary>
    Private Sub frm_Print_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Enter is turned into Tab, moving focus to the next control, and marked handled so
            ' the control never sees the Enter itself.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then ' Help
                Help.ShowHelp(Me, "https://help.example/html/helpdesk/lijst_werknemers_diverse_sorteringen__verjaardag_lijst_.htm")
                e.Handled = True

            ElseIf e.KeyCode = Keys.ControlKey Then ' naam control-toets
                ' Only a flag is set here; the zoom itself happens in MouseWheel while the flag
                ' stays True, and KeyUp clears it again.
                CtrlIsIn = True ' bepaalt de wijze van scrollen
                e.Handled = True

            ElseIf e.KeyCode = Keys.PageDown Then ' Pag-Dwn
                ' A page key is 113 single DoScrollDown calls rather than one jump to the next
                ' page.
                For i As Integer = 1 To 113 ' max aantal regels per pagina
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True

            ElseIf e.KeyCode = Keys.PageUp Then ' Pag-Up
                ' Uses the same 113 steps as PageDown; change both counts together to keep the two
                ' keys matched.
                For i As Integer = 1 To 113 ' max aantal regels per pagina
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True

            ElseIf e.KeyCode = Keys.Add Then ' Toets-Plus
                ' Keys.Add and Keys.Subtract are the numeric keypad plus and minus; e.Handled is
                ' left False for them, so the key also travels on to the focused control.
                cpp_PrintPreview.PreviewPane.DoZoomIn()

            ElseIf e.KeyCode = Keys.Subtract Then ' Toets-Min
                cpp_PrintPreview.PreviewPane.DoZoomOut()

        End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - FrmKeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the zoom flag, so once Ctrl is released the wheel no longer zooms.
    ''' </summary>
    Private Sub frm_Print_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.ControlKey Then ' toets Control-loslaten
                CtrlIsIn = False
            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: button colours and preview setup come first, then page defaults and
    ''' margins, and only then PrintActions, which fills the document and hands it to the preview.
    ''' </summary>
    Private Sub frm_Print_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim reportItems As LogiSal.ReportLayOutItems = Nothing

        Try
            Fase = 0
            ErBnaam = ""

            Me.Text = applicationTitle & " Print Gegevens."
            SetToolTips()

            ' Fase changes at each stage, so the value left when an exception reaches the Catch
            ' marks the stage that was running.
            Fase = 123
            'De achtergrondkleur van de knoppen
            Dim achtergrondKleur As Integer
            Dim lengteKNO As Integer
            Dim streepIndex As Integer
            Dim stmData As String

            stmData = instellingen.KnoppenHoofdmenu
            ' The button colour is the number after "/KNO" up to the next slash. For example,
            ' "/KNO255/" gives lengteKNO 4 (the zero-based index just after the tag), streepIndex
            ' 8 from the one-based InStr, and Substring(4, 3) = "255".
            lengteKNO = InStr(stmData, "/KNO", vbBinaryCompare) + 3
            ' Starting the one-based search at lengteKNO + 1 skips the tag itself, so the first
            ' slash found is the one closing the number.
            streepIndex = InStr(lengteKNO + 1, stmData, "/", CompareMethod.Binary)
            ' This parse assumes the setting holds the tag followed by the number and a closing
            ' slash.
            achtergrondKleur = ConvertToInt32(stmData.Substring(lengteKNO, streepIndex - lengteKNO - 1))

            ' When the /KNO number equals 123456, the same parse is repeated on the "/WGE" entry,
            ' so the colour then comes from that per-employer value.
            If achtergrondKleur = 123456 Then ' geen eigen kleur
                lengteKNO = InStr(stmData, "/WGE", vbBinaryCompare) + 3 ' Per WgNr
                streepIndex = InStr(lengteKNO + 1, stmData, "/", CompareMethod.Binary)
                achtergrondKleur = ConvertToInt32(stmData.Substring(lengteKNO, streepIndex - lengteKNO - 1))
            End If

            ' FromOle reads the integer as an OLE colour with red in the lowest byte, so 255 gives
            ' pure red; all seven buttons get this colour, replacing the DarkBlue set in the
            ' designer.
            cmd_Print.BackColor = ColorTranslator.FromOle(achtergrondKleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(achtergrondKleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(achtergrondKleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(achtergrondKleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(achtergrondKleur)
            cmd_Export.BackColor = ColorTranslator.FromOle(achtergrondKleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(achtergrondKleur)

            Fase = 129
            'de achtergrondkleur van de preview tool
            Me.BackColor = Color.White
            ' Every panel and toolbar of the preview control is set to white one by one, so the
            ' whole preview matches the white form.
            With cpp_PrintPreview
                .LeftToolStripPanel.BackColor = Color.White
                .PreviewNavigationPanel.BackColor = Color.White
                .PreviewOutlineView.BackColor = Color.White
                .PreviewPane.BackColor = Color.White
                .PreviewStatusText.BackColor = Color.White
                .PreviewStatusBar.BackColor = Color.White
                .PreviewTextSearchPanel.BackColor = Color.White
                .PreviewThumbnailView.BackColor = Color.White
                .RightToolStripPanel.BackColor = Color.White
                .TopToolStripPanel.BackColor = Color.White

                .ToolBars.Navigation.ToolStrip.BackColor = Color.White
                .ToolBars.File.ToolStrip.BackColor = Color.White
                .ToolBars.Page.ToolStrip.BackColor = Color.White
                .ToolBars.Text.ToolStrip.BackColor = Color.White
                .ToolBars.Zoom.ToolStrip.BackColor = Color.White

                .BottomToolStripPanel.BackColor = Color.White
                .ContentPanel.BackColor = Color.White


            End With

            ' Both helpers take the control or form itself, which InitializeComponent has already
            ' created by the time Load runs.
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)

            ' De printpot
            Fase = 711
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Werknemergegevens  "
            ' The page format is fixed before SetReportMargins and PrintActions add anything to
            ' the document.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.FitToPage ' Default
            report.PageLayout.PageSettings.Landscape = False ' Default
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4 ' Default

            Fase = 3
            ' The same reportItems object then flows through SetReportMargins and PrintActions,
            ' which change it step by step.
            reportItems = reportFunctions.GetReportDefaultItems() ' De algemene standaard settings
            reportFunctions.SetReportMargins(report, reportItems)
            PrintActions(reportItems)
            ' Focus goes to the preview pane so it receives keys once the form opens; the form's
            ' own handlers still see them first through KeyPreview.
            cpp_PrintPreview.PreviewPane.Focus()

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' reportItems is one mutable settings object: each AddText or AddTable call uses whatever
    ''' properties are set at that moment, and a setting stays until it is changed, so the order of
    ''' the assignments below decides how every item appears.
    ''' </summary>
    Private Sub PrintActions(ByVal reportItems As LogiSal.ReportLayOutItems)
        Try
            Fase = 0
            ErBnaam = ""

            Dim reportName As String

            'De Header en Footer gegevens ophalen uit de instellingen
            GetHeaderFooterGegevens(Kop, False)
            ' Kop is filled by GetHeaderFooterGegevens just before and passed on here as the
            ' header and footer content.
            reportFunctions.SetHeaderFooter(report, reportItems, Kop, Nothing) ' tonen of niet

            ' hoofdgegevens
            reportItems.positionLeft = 10
            reportItems.fontBold = True
            ' The title names the sort order from gesorteerdOp, lower-cased, in bold at left
            ' position 10.
            reportFunctions.AddText(report, reportItems, "Werknemer-lijst gesorteerd op " & gesorteerdOp.ToLower)
            ' Set after the title is added, so the title itself is placed without this flag.
            reportItems.positionToPreviousControl = True

            reportItems.fontBold = False
            reportFunctions.AddText(report, reportItems, "Geprint: " & Date.Today.ToShortDateString & " " & DateTime.Now.ToShortTimeString)

            ' werkgever
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            ' Set after "Werkgever:" is added, so only later items get the same-line flag and left
            ' position 28, while the label keeps 10.
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 28
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, WgNr & " " & WG(1))
            reportFunctions.AddLegeRegel(report, reportItems, 1)

            ' Werknemers
            reportName = "werknemer"
            ' Both AddTable and FillTableRangeWerknemerGegevens receive reportName, so any change
            ' to it must keep the two calls equal.
            reportItems.tableName = reportName
            reportItems.fontBold = False
            reportItems.fontSize = 8 ' kleine tabel
            reportItems.positionLeft = 10
            reportItems.positionTop = 50

            ' de kolomkoppen
            reportItems.tableHeaderFontBold = True
            reportItems.backColor = Color.LightGray
            ' Headers, widths and alignments are parallel arrays with one entry per column, nine
            ' each; a column added or removed must change all three. The widths add up to 175 mm
            ' (10+50+8+15+20+4×18).
            reportItems.tableColumnHeaders = New String() {"Nr", "Naam", "M/V", "Afdeling", "BSN", "Geboren", "in dienst", "Uit dienst", "Eindcontr"}
            reportItems.tableColumnWidths = New String() {"10mm", "50mm", "8mm", "15mm", "20mm", "18mm", "18mm", "18mm", "18mm"}
            reportItems.alignment = New C1.C1Preview.AlignHorzEnum() {C1.C1Preview.AlignHorzEnum.Left, _
                                                                      C1.C1Preview.AlignHorzEnum.Left, _
                                                                        C1.C1Preview.AlignHorzEnum.Right, _
                                                                        C1.C1Preview.AlignHorzEnum.Right, _
                                                                        C1.C1Preview.AlignHorzEnum.Right, _
                                                                        C1.C1Preview.AlignHorzEnum.Right, _
                                                                        C1.C1Preview.AlignHorzEnum.Right, _
                                                                        C1.C1Preview.AlignHorzEnum.Right, _
                                                                        C1.C1Preview.AlignHorzEnum.Right}

            ' The table structure is added first and the employee rows filled in afterwards;
            ' Document is assigned last, once the content is complete.
            reportFunctions.AddTable(report, reportItems)
            PrintWerkNemerGegevensGeneral.FillTableRangeWerknemerGegevens(report, reportName, werknemerList)
            cpp_PrintPreview.Document = report

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - PrintActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the whole workflow as ending before Close, so FormClosing closes back to the employer
    ''' choice instead of reopening the sort options.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            quitingApplication = True
            Close()

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmdX_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zooms only while Ctrl is held: a negative Delta (wheel turned toward the user) zooms out,
    ''' and any other value, zero included, zooms in. Without Ctrl this handler does nothing.
    ''' </summary>
    Private Sub frm_Print_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then  'scrollen met muiswieltje ingedrukte control-toets
            If e.Delta < 0 Then ' uitzoomen
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            Else
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

    Private Sub frm_Print_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""

            ' The preview is resized with the form each time the form's size changes.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - frm_Print_Resize"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The export dialog gets the same list as the preview, not the built report, and runs modally,
    ''' so this form waits until it closes.
    ''' </summary>
    Private Sub cmd_Export_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Export.Click
        Try
            Fase = 0
            ErBnaam = ""

            Dim export As New frm_Export

            export.ExportGegevens = werknemerList
            export.ShowDialog()
            export.Dispose()

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Export_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Close alone leaves quitingApplication as it was, so FormClosing normally shows
            ' frm_SorteringOpties again.
            Close()

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            ' The button stays disabled while report.Print runs, so a second click cannot start
            ' another print meanwhile.
            cmd_Print.Enabled = False
            report.Print()
            cmd_Print.Enabled = True
            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Print_Click"
            ErPres()
            cmd_Print.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' PrintDialog lets the user choose the printer and number of copies; the button and
            ' cursor are handled as in cmd_Print_Click.
            report.PrintDialog()
            cmd_Setup.Enabled = True
            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Setup_Click"
            ErPres()
            cmd_Setup.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' mailLijst holds a single objMailGegevens entry; WriteFile is given the whole list
            ' plus the login name.
            Dim mailLijst As New List(Of objMailGegevens)
            Dim regel As New objMailGegevens

            Fase = 10
            ' The attachment gets a fixed name in the employer's folder; for example, WgNr 12
            ' gives Pad & "12\Lmail12Werknemers.pdf".
            Dim pdfNaam As String = Pad & WgNr & "\Lmail" & WgNr & "Werknemers.pdf"

            ' The PDF must exist before WriteFile lists it as an attachment and before the mail
            ' program is started.
            report.Export(pdfNaam, True)

            regel.Email = WG(10)
            regel.Onderwerp = "Lijst werknemers"
            regel.BodyTekst = "Bijgaand uw " & regel.Onderwerp.ToLower
            regel.listAttachments.Add(pdfNaam)
            mailLijst.Add(regel)
            Call regel.WriteFile(mailLijst, objMailGegevens.eOptie.ControlAndQuit, gebruiker.loginNaam)

            Fase = 30
            ' ErBnaam holds the program path, which has been set by the time Process.Start runs.
            ' LogiMail.exe in the Pad folder is started with the login name as its only argument,
            ' after the mail file has been written.
            ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim toolTip1 As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""

            ' Comparing a String with Nothing through <> treats Nothing as an empty string, so an
            ' empty printer name also gets the plain "Print" tip.
            If instellingen.printerNaam <> Nothing Then
                toolTip1.SetToolTip(Me.cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTip1.SetToolTip(Me.cmd_Print, "Print")
            End If

            toolTip1.SetToolTip(Me.cmd_Setup, "Printerkeuze en aantal")
            toolTip1.SetToolTip(Me.cmd_PDF, "Maak pdf-bestand")
            toolTip1.SetToolTip(Me.cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip1.SetToolTip(Me.cmd_Terug, "Terug")
            toolTip1.SetToolTip(Me.cmd_Einde, "Einde")

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - SetToolTips"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_PDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 1
            Dim pdf As New SaveFileDialog

            ' AddExtension with DefaultExt adds ".PDF" when the user types a name without an
            ' extension, and the filter shows only .pdf files.
            pdf.AddExtension = True
            pdf.DefaultExt = "PDF"
            pdf.Filter = "(*.pdf)|*.pdf"
            ' The suggested name joins the employer number and a fixed word; for example, WgNr 12
            ' gives "12Werknemergegevens".
            pdf.FileName = WgNr & "Werknemergegevens"

            Fase = 2
            ' WG(36) is used as the start folder only when that directory exists; otherwise the
            ' dialog opens at the root of drive C.
            If System.IO.Directory.Exists(WG(36)) Then
                pdf.InitialDirectory = WG(36)
            Else
                pdf.InitialDirectory = "c:\"
            End If

            Fase = 3
            ' Cancelling the dialog exports nothing; on OK, ErBnaam is set to the chosen path
            ' before Export writes it.
            If pdf.ShowDialog = Windows.Forms.DialogResult.OK Then
                ErBnaam = pdf.FileName
                report.Export(ErBnaam)
            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Print - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub
End Class
