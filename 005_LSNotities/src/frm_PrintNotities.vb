Imports LogiSal
Imports LogiSal.GeneralFunctions

Public Class frm_PrintNotities

    ''' <summary>
    ''' Single print document shared by the form: Load builds its content once, and the Print,
    ''' Setup, PDF and E-mail buttons all print or export this same instance without rebuilding it.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFunctions As New LogiSal.ReportFunctions
    Private notities As objNotities

    ''' <summary>
    ''' Must be assigned before the form loads, because Load calls PrintActions, which reads the
    ''' header, employer, messages and employee list from this object.
    ''' </summary>
    Public WriteOnly Property SetPrintData As objNotities
        Set(value As objNotities)
            notities = value
        End Set
    End Property

    Private Sub frm_PrintNotities_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Like every handler in this class, the shared error globals Fase and ErBnaam are cleared
        ' on entry, and the Catch stores this method's name in ErModule before calling ErPres, so
        ' a failure is reported instead of escaping the event.
        Try
            Fase = 0
            ErBnaam = ""
            ' Stores the window position on every close; GetReportPosition in Load reads it back
            ' the next time the form opens.
            SetReportPosition(Me)
            ' cmd_Einde sets quitingApplication before quitting, so that path saves the user's
            ' settings; a plain close via cmd_Terug or the window box makes the employer chooser
            ' visible again instead.
            If quitingApplication Then
                instellingen.WriteFile(gebruiker)
            Else
                frm_KiesWerkgever.Visible = True
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintNotities_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Form.KeyPreview is on, so the form sees keys before the focused control; Enter is
            ' turned into Tab to step to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "http://www.selnodor.example/html/helpdesk/", "Notities.htm")
            End If

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintNotities_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim reportItems As LogiSal.ReportLayOutItems

        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            Fase = 123
            Dim knopKleurOK, posBegin, posEind As Int32
            Dim tekst As String

            ' The button colour is read from a slash-separated settings string. InStr is 1-based
            ' and Substring is 0-based, so "+3" lands Substring on the first digit after "/KNO".
            ' For tekst "/KNO255/" posBegin is 4 and posEind is 8, giving Substring(4, 3) = "255".
            ' The marker must be followed by digits and a closing slash.
            tekst = instellingen.KnoppenHoofdmenu
            posBegin = InStr(tekst, "/KNO", CompareMethod.Binary) + 3
            posEind = InStr(posBegin + 1, tekst, "/", CompareMethod.Binary)
            knopKleurOK = ConvertToInt32(tekst.Substring(posBegin, posEind - posBegin - 1))
            ' When the /KNO value equals 123456, the colour from the /JOU entry is used instead,
            ' parsed the same way.
            If knopKleurOK = 123456 Then
                posBegin = InStr(tekst, "/JOU", CompareMethod.Binary) + 3
                posEind = InStr(posBegin + 1, tekst, "/", CompareMethod.Binary)
                knopKleurOK = ConvertToInt32(tekst.Substring(posBegin, posEind - posBegin - 1))
            End If

            ' FromOle reads the integer as an OLE colour with red in the low byte, so 255 gives
            ' pure red; all six buttons get the same colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(knopKleurOK)
            cmd_Setup.BackColor = ColorTranslator.FromOle(knopKleurOK)
            cmd_PDF.BackColor = ColorTranslator.FromOle(knopKleurOK)
            cmd_Email.BackColor = ColorTranslator.FromOle(knopKleurOK)
            cmd_Terug.BackColor = ColorTranslator.FromOle(knopKleurOK)
            cmd_Einde.BackColor = ColorTranslator.FromOle(knopKleurOK)

            Fase = 129
            ' Every sub-panel and toolbar of the preview control is set to white separately,
            ' because setting the form's BackColor alone leaves them in their own colours.
            Me.BackColor = Color.White
            Me.cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewPane.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            Me.cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ContentPanel.BackColor = Color.White

            SetToolTips()

            Fase = 711
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Notities  "

            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, C1.C1Preview.PageScalingEnum)
            ' The page is fixed to portrait A4 here, before the margins and content are added, so
            ' the layout is computed for that page size.
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            Fase = 3
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)

            ' Restores the window position saved by SetReportPosition in FormClosing.
            GetReportPosition(Me)

            ' The default layout settings object is created once and passed on: the margins are
            ' set from it first, then PrintActions keeps changing and reusing the same instance
            ' for every text and table.
            reportItems = reportFunctions.GetReportDefaultItems
            reportFunctions.SetReportMargins(report, reportItems)

            PrintActions(reportItems)

            ' The document is handed to the preview only after PrintActions has filled it, so the
            ' preview shows the finished content.
            cpp_PrintPreview.Document = report
            Me.cpp_PrintPreview.PreviewPane.Focus()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_Load"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click

        Try
            Fase = 0
            ErBnaam = ""
            ' Closing runs FormClosing, which, with quitingApplication still False, shows
            ' frm_KiesWerkgever again.
            Me.Close()

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintNotities_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ' Re-fits the preview control to the new form size on every resize, including the
            ' resizes that happen while the form first opens.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click

        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            ' The button is disabled while Print runs so a second click cannot start another print
            ' job; it is enabled again after Print returns or fails.
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - cmd_Print_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Shows the printer dialog, where the user picks the printer and number of copies, and
            ' prints the already built document from there.
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - cmd_Setup_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' The suggested name starts with the employer number WgNr, so for WgNr "12" the dialog
            ' proposes "12Personeelslijst.pdf".
            sfd_SaveAsPdf.FileName = WgNr & "Personeelslijst.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The dialog opens in the folder stored in WG(36) when that folder exists, and in the
            ' program folder Pad otherwise.
            If IO.Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = Pad
            End If

            Dim naam As String
            ' Cancelling the dialog leaves the method without exporting anything.
            If sfd_SaveAsPdf.ShowDialog = Windows.Forms.DialogResult.OK Then
                naam = sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If

            Fase = 30
            report.Export(naam, True)

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - cmd_PDF_Click"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""

            Dim listMailGegevens As New List(Of objMailGegevens)
            Dim mailGegevensAttachment As New objMailGegevens

            Me.Cursor = Cursors.WaitCursor
            Fase = 10
            ' The PDF goes to a fixed path per employer, for WgNr "12" Pad &
            ' "12\LMail12Notities.pdf", so each e-mail of this print overwrites the previous file.
            Dim naam As String = Pad & WgNr & "\LMail" & WgNr & "Notities.pdf"
            ' The export has to finish before the mail data is written and LogiMail starts,
            ' because the attachment entry points at this file.
            report.Export(naam, True)
            ' The recipient is left empty; the body becomes "Bijgaand uw notities" because the
            ' subject is lowercased.
            mailGegevensAttachment.Email = ""
            mailGegevensAttachment.Onderwerp = "Notities"
            mailGegevensAttachment.BodyTekst = "Bijgaand uw " & mailGegevensAttachment.Onderwerp.ToLower
            mailGegevensAttachment.listAttachments.Add(naam)
            listMailGegevens.Add(mailGegevensAttachment)
            ' The one-item list is written under the user's login name with the
            ' send-with-attachment option, and the same login name is passed to LogiMail.exe
            ' below.
            mailGegevensAttachment.WriteFile(listMailGegevens, objMailGegevens.eOptie.StuurUitMetAttachement, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam holds the executable path while Process.Start runs, so a failed start is
            ' reported with the file it tried to launch.
            ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - cmd_Email_Click"
            ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the report top to bottom. reportItems acts as a running cursor: every AddText,
    ''' AddLegeRegel and AddTable uses whatever position, font and table settings are current, so a
    ''' flag changed for one item stays in force for all later items until it is set again.
    ''' </summary>
    Private Sub PrintActions(reportItems As LogiSal.ReportLayOutItems)

        Dim tabelNaam As String
        Dim tabelIndex As Int32 = 1

        Try
            Fase = 0
            ErBnaam = ""
            GetHeaderFooterGegevens(Kop, False)

            reportFunctions.SetHeaderFooter(report, reportItems, Kop, Nothing)

            reportItems.positionLeft = 10
            reportItems.fontBold = True
            ' The header sits at left 10, and the print date and time are placed on the same line
            ' at left 80; positionOnSameLine is then reset so the next text starts a new line.
            reportFunctions.AddText(report, reportItems, notities.header)
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 80
            reportFunctions.AddText(report, reportItems, "geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False

            reportItems.positionLeft = 10
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 32
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, notities.werkGever)
            reportItems.positionOnSameLine = False
            reportFunctions.AddLegeRegel(report, reportItems, 1)

            ' Each message section is added only when its text is non-empty: two blank lines, a
            ' bold caption, then the text.
            If notities.meldingBereken.Length <> 0 Then
                reportItems.positionLeft = 10
                reportItems.positionToPreviousControl = True
                reportItems.fontBold = True
                reportFunctions.AddLegeRegel(report, reportItems, 2)
                reportFunctions.AddText(report, reportItems, "Melding bij bereken:")
                reportItems.fontBold = False
                reportFunctions.AddText(report, reportItems, notities.meldingBereken)
            End If

            If notities.meldingNieuweWerkNemer.Length <> 0 Then
                reportItems.positionLeft = 10
                reportItems.fontBold = True
                reportItems.positionToPreviousControl = True
                reportFunctions.AddLegeRegel(report, reportItems, 2)
                reportFunctions.AddText(report, reportItems, "Melding bij nieuwe werknemer:")
                reportItems.fontBold = False
                reportFunctions.AddText(report, reportItems, notities.meldingNieuweWerkNemer)
            End If

            If notities.notitiesWerkGever.Length <> 0 Then
                reportItems.positionLeft = 10
                reportItems.fontBold = True
                reportItems.positionToPreviousControl = True
                reportFunctions.AddLegeRegel(report, reportItems, 2)
                reportFunctions.AddText(report, reportItems, "Notities werkgever:")
                reportItems.fontBold = False
                reportFunctions.AddText(report, reportItems, notities.notitiesWerkGever)
            End If

            reportFunctions.AddLegeRegel(report, reportItems, 2)
            reportItems.positionLeft = 10
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Info per werknemer:")
            reportItems.fontBold = False
            ' Line spacing grows by 2 once, before the loop, so it holds for every employee block
            ' that follows.
            reportItems.lineSpacing += 2

            For Each werkNemer As objNotitiesWerkNemer In notities.notitiesWerkNemers
                ' tabelIndex starts at 1, so the tables are named Notities1, Notities2 and so on;
                ' the name is what FillTableCell uses to find the table just added.
                tabelNaam = "Notities" & tabelIndex
                reportItems.tableName = tabelNaam
                ' Font size, position, header style and column setup are set again for each
                ' employee, because the AddText calls inside the loop share reportItems and the
                ' table must not inherit their state.
                reportItems.fontSize = 6
                reportItems.positionLeft = 10
                reportItems.positionToPreviousControl = True
                reportItems.tableHeaderFontBold = True
                reportItems.backColor = Color.LightGray
                reportItems.tableColumnHeaders = {"Nr", "Naam", "MV", "Afd", "BSN", "Geboren", "In dienst", "Uit dienst", "EindContr"}
                ' The widths add up to 12+50+10+10+5×20 = 182 mm, which leaves 28 mm of the 210 mm
                ' A4 width for the left and right margins.
                reportItems.tableColumnWidths = {"12mm", "50mm", "10mm", "10mm", "20mm", "20mm", "20mm", "20mm", "20mm"}
                ' The number and name columns share one alignment, and the seven shorter code and
                ' date columns share another.
                reportItems.alignment = {CType(0, C1.C1Preview.AlignHorzEnum), CType(0, C1.C1Preview.AlignHorzEnum), CType(2, C1.C1Preview.AlignHorzEnum), CType(2, C1.C1Preview.AlignHorzEnum), CType(2, C1.C1Preview.AlignHorzEnum),
                                         CType(2, C1.C1Preview.AlignHorzEnum), CType(2, C1.C1Preview.AlignHorzEnum), CType(2, C1.C1Preview.AlignHorzEnum), CType(2, C1.C1Preview.AlignHorzEnum)}
                reportFunctions.AddTable(report, reportItems)
                ' Each cell is filled by table name, row 1 of this employee's own table and column
                ' number 0 to 8, in the same order as the column headers above.
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerNummer, 1, 0, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerNaam, 1, 1, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerGeslacht, 1, 2, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerAfdeling, 1, 3, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerBsn, 1, 4, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerGeboortedatum, 1, 5, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerInDienst, 1, 6, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerUitDienst, 1, 7, False)
                reportFunctions.FillTableCell(report, tabelNaam, werkNemer.werkNemerOntslag, 1, 8, False)
                ' Both remark texts are printed below the employee's table with the current
                ' reportItems settings; each is added only if present.
                If Not werkNemer.werkNemerOpmerkingen Is Nothing Then
                    reportFunctions.AddText(report, reportItems, werkNemer.werkNemerOpmerkingen)
                End If
                If werkNemer.werkNemerOpmerkingenBereken.Length > 0 AndAlso werkNemer.werkNemerOpmerkingenBereken.Trim <> werkNemer.werkNemerOpmerkingen.Trim Then
                    reportFunctions.AddText(report, reportItems, werkNemer.werkNemerOpmerkingenBereken)
                End If
                tabelIndex += 1
                ' The blank line after each block keeps the next employee's table apart from this
                ' one's remarks.
                reportFunctions.AddLegeRegel(report, reportItems, 1)
            Next

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - PrintActions"
            ErPres()
        End Try
    End Sub

    Private Function GetDatumUitDienst() As String
        Try
            Fase = 0
            ErBnaam = ""
            ' Emp(19) is returned as the leave date unless its first two characters are "00" or
            ' "__". For example, "00-00-0000" gives "". A value shorter than two characters throws
            ' in Substring, and the Catch then returns "".
            If Emp(19).Substring(0, 2) <> "00" And Emp(19).Substring(0, 2) <> "__" Then
                GetDatumUitDienst = Emp(19)
            Else
                GetDatumUitDienst = ""
            End If
        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - GetDatumUitDienst"
            ErPres()
            GetDatumUitDienst = ""
        End Try
    End Function

    Private Function GetDatumOntslag() As String
        Try
            Fase = 0
            ErBnaam = ""
            ' Applies the same rule to Emp(15): a value starting with "00" or "__" gives "",
            ' otherwise the value is returned as it is.
            If Emp(15).Substring(0, 2) <> "00" And Emp(15).Substring(0, 2) <> "__" Then
                GetDatumOntslag = Emp(15)
            Else
                GetDatumOntslag = ""
            End If
        Catch ex As Exception
            ErModule = "Notities-frm_PrintLoonStaat-GetDatumOntslag"
            ErPres()
            GetDatumOntslag = ""
        End Try
    End Function

    Private Sub SetToolTips()
        Dim toolTipSetup As New ToolTip

        Try
            Fase = 0
            ErBnaam = ""
            ' In Visual Basic, comparing a string with Nothing treats Nothing as "", so the
            ' printer name shows only when it is neither empty nor "0".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTipSetup.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTipSetup.SetToolTip(cmd_Print, "Print")
            End If
            toolTipSetup.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTipSetup.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTipSetup.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTipSetup.SetToolTip(cmd_Terug, "Terug")
            toolTipSetup.SetToolTip(cmd_Einde, "Einde")

        Catch ex As Exception
            ErModule = "Notities-frm_PrintLoonStaat-SetToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The flag is set before QuitApplication so that FormClosing writes the user's
            ' settings instead of showing the employer chooser again.
            quitingApplication = True
            QuitApplication()

        Catch ex As Exception
            ErModule = "Notities - frm_PrintNotities - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
End Class
