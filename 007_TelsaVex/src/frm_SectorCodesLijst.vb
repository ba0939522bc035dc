Imports LogiSal
''' <summary>
''' Shows the sector and risk-group list in a preview pane and sends it to the printer, to a PDF
''' file or to the mail tool. On Load the buttons take their colour from the stored settings, the
''' list rows are read and sorted, and PrintActions fills the shared C1PrintDocument once. Every
''' output button then works on that same document. Keyboard and mouse-wheel handlers scroll and
''' zoom the preview, and CtrlIsIn carries the Ctrl state from KeyDown and KeyUp to the wheel
''' handler. Each handler clears Fase and ErBnaam on entry, and on failure puts its own name in
''' ErModule before calling ErPres.
''' </summary>
Public Class frm_SectorCodesLijst
    ''' <summary>
    ''' The one document that PrintActions fills during Load; print, setup, PDF and mail all use it
    ''' as it stands, and nothing in this class rebuilds it.
    ''' </summary>
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    ''' <summary>
    ''' True while Ctrl is held: KeyDown sets it, KeyUp clears it and MouseWheel reads it;
    ''' KeyPreview in the Designer lets the form see these keys before the focused control does.
    ''' </summary>
    Private CtrlIsIn As Boolean

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Print_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Unlike cmd_Print, this first shows the print dialog for the same document, so a
            ' printer and its settings can be chosen.
            report.PrintDialog()

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Setup_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = "Sectorlijst in Pdf opslaan als"
            sfd_SaveAsPdf.FileName = "Sectorlijst.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            sfd_SaveAsPdf.InitialDirectory = Pad
            Dim fileName As String
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                fileName = sfd_SaveAsPdf.FileName
            Else
                ' Cancelling the dialog returns without exporting and without a message.
                Exit Sub
            End If

            Fase = 30
            ' If Export throws, the Catch reports it and the success message below is not shown.
            report.Export(fileName, True)

            MessageBox.Show("Document is opgeslagen als '" + fileName + "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_PDF_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim path As String
            Dim lMail As New List(Of objMailGegevens)
            Dim newMail As New objMailGegevens

            Fase = 10
            ' The file name in Pad is fixed, so each click overwrites the PDF written by the
            ' previous click.
            path = Pad & "LMailSectorlijstSelnoDor.pdf"
            report.Export(path, True)

            ' The recipient is left empty, and the body is built from the subject, giving
            ' 'Bijgaand uw sectorlijst selnodor'.
            newMail.Email = ""
            newMail.Onderwerp = "Sectorlijst SelnoDor"
            newMail.BodyTekst = "Bijgaand uw " & newMail.Onderwerp.ToLower
            newMail.listAttachments.Add(path)

            lMail.Add(newMail)
            ' The mail list is written under the login name before LogiMail.exe is started with
            ' that same name as its argument.
            newMail.WriteFile(lMail, objMailGegevens.eOptie.Onbekend, gebruiker.loginNaam)

            Fase = 30
            ' ErBnaam holds the program path only while it is started; every handler clears it
            ' again on entry.
            ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Email_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Does the same as cmd_Einde: setting quitingApplication first is what makes
            ' FormClosing save the settings.
            quitingApplication = True : QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Terug_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            quitingApplication = True : QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - cmd_Einde_Click" : ErPres()
        End Try
    End Sub
    Private Sub frm_SectorCodesLijst_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' In this class only cmd_Terug and cmd_Einde set quitingApplication.
            If quitingApplication Then instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_FormClosing" : ErPres()
        End Try
    End Sub
    Private Sub frm_SectorCodesLijst_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter acts as Tab and moves focus to the next control.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.selnodor.example/html/helpdesk/Sector_en_Risicogroep.htm")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                ' The key press is suppressed so Ctrl does not reach the focused control; the flag
                ' alone records it.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                Dim i As Int32
                ' PageDown becomes 113 single scroll steps of the preview pane, and PageUp uses
                ' the same count upward, so the two keys stay symmetric.
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next i
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                Dim i As Int32
                For i = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next i
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Keys.Add and Keys.Subtract are the numeric keypad plus and minus keys.
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_KeyDown" : ErPres()
        End Try
    End Sub
    Private Sub frm_SectorCodesLijst_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_KeyUp" : ErPres()
        End Try
    End Sub
    Private Sub frm_SectorCodesLijst_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' All steps below share one Try, so a failure anywhere, such as a malformed
            ' button-colour setting, skips the rest of Load, report included; the Catch resets the
            ' cursor.
            Cursor = Cursors.WaitCursor

            Fase = 123
            Dim n1, n2, kleurSoort As Int32
            Dim KleurKnoppen As String = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based, so adding 3 gives the 0-based index just past 'KNO', and n2 - n1 -
            ' 1 is the length up to the next '/'. For '/KNO255/...', n1 = 4, n2 = 8 and
            ' Substring(4, 3) = '255'.
            n1 = InStr(KleurKnoppen, "/KNO", CompareMethod.Binary) + 3
            n2 = InStr(n1 + 1, KleurKnoppen, "/", CompareMethod.Binary)
            kleurSoort = ConvertToInt32(KleurKnoppen.Substring(n1, n2 - n1 - 1))
            ' When the value is 123456, the number after '/JOU' is used instead, parsed the same
            ' way.
            If kleurSoort = 123456 Then
                n1 = InStr(KleurKnoppen, "/JOU", CompareMethod.Binary) + 3
                n2 = InStr(n1 + 1, KleurKnoppen, "/", CompareMethod.Binary)
                kleurSoort = ConvertToInt32(KleurKnoppen.Substring(n1, n2 - n1 - 1))
            End If
            ' FromOle reads the number as an OLE colour whose low byte is red, so 255 gives pure
            ' red; all six buttons share it.
            cmd_Print.BackColor = ColorTranslator.FromOle(kleurSoort)
            cmd_Setup.BackColor = ColorTranslator.FromOle(kleurSoort)
            cmd_PDF.BackColor = ColorTranslator.FromOle(kleurSoort)
            cmd_Email.BackColor = ColorTranslator.FromOle(kleurSoort)
            cmd_Terug.BackColor = ColorTranslator.FromOle(kleurSoort)
            cmd_Einde.BackColor = ColorTranslator.FromOle(kleurSoort)

            Fase = 129
            ' The form and every part of the preview control are set to white.
            BackColor = Color.White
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

            SetToolTips(Me)

            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            ' PrintActions reads lvp6 rows 1 to LvpLaatste, so reading and sorting must come
            ' before it.
            LeesSectorCodes()
            SortMultiArray(lvp6, 15, 23, LvpLaatste)
            GetReportPosition(Me)

            PrintActions()
            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_Load" : ErPres() : Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub PrintActions()
        ' Seven slots, 0 to 6, that GetHeaderFooterGegevens fills and SetHeaderFooter uses.
        Dim selectedFields(6) As String : Dim selectedFieldIndex As Int32
        Dim rli As New ReportLayOutItems

        Try
            Fase = 0 : ErBnaam = ""
            Dim i As Int32
            Dim j, hk As Int32
            Dim sect As String

            Fase = 711
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Sectorlijst  "
            ' Pages printed from the preview pane are scaled to the printer's printable area.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.FitToPrintableArea
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            Fase = 3
            Fase = 3
            ' rli starts from the default layout, and its fields are then overwritten step by
            ' step; AddText and AddTable each use the values set just before their call.
            rli = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, rli)

            Fase = 5
            GetHeaderFooterGegevens(selectedFields, False)
            reportFunctions.SetHeaderFooter(report, rli, selectedFields, Nothing)

            Fase = 7
            rli.positionLeft = 30
            rli.positionTop = 40
            reportFunctions.AddText(report, rli, "Sector en WHK codes en premies " & ditJaar.ToString & ". Geprint op " & Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString)

            Fase = 11
            rli.tableName = "Sectorcodes"
            rli.fontSize = 7

            rli.positionLeft = 10 : rli.positionTop = 55
            ' The column indexes 0 to 6 match the column numbers passed to FillTableCell below;
            ' the widths add up to 180 mm, within portrait A4's 210 mm.
            Dim headers As String() = New String(6) {"Naam inh", "Sect-Ris", "Sector %", "WHK zonder inhouding %", "WHK met inhouding wg-deel %", "WHK met inhouding wn-deel %", "Jaar"}
            rli.tableColumnHeaders = headers
            headers = New String(6) {"70mm", "15mm", "20mm", "20mm", "20mm", "20mm", "15mm"} : rli.tableColumnWidths = headers
            Dim ah(6) As C1.C1Preview.AlignHorzEnum
            ' The name is left-aligned and all numbers are right-aligned.
            ah(0) = C1.C1Preview.AlignHorzEnum.Left : ah(1) = C1.C1Preview.AlignHorzEnum.Right : ah(2) = C1.C1Preview.AlignHorzEnum.Right : ah(3) = C1.C1Preview.AlignHorzEnum.Right : ah(4) = C1.C1Preview.AlignHorzEnum.Right : ah(5) = C1.C1Preview.AlignHorzEnum.Right : ah(6) = C1.C1Preview.AlignHorzEnum.Right : rli.alignment = ah
            reportFunctions.AddTable(report, rli)

            Fase = 23
            ' The row number passed to FillTableCell is the lvp6 index j itself, so rows are not
            ' renumbered when the filter skips some.
            For j = 1 To LvpLaatste
                'Filteren sectorcodes

                If InStr(lvp6(j, 15), "SR=") >= 1 Then ' Alle sector en whk-codes gevonden filteren op eerste positie van alle 3
                    Fase = 25
                    'Vullen Fonds
                    reportFunctions.FillTableCell(report, "Sectorcodes", lvp6(j, 2), j, 0, False)

                    'Vullen Sectorcode
                    sect = lvp6(j, 15).Substring(lvp6(j, 15).Length - 5)
                    ' A column 15 ending in '12345' gives '123-45'. A value shorter than five
                    ' characters throws and ends PrintActions in its Catch.
                    sect = sect.Substring(0, 3) & "-" & sect.Substring(3)
                    reportFunctions.FillTableCell(report, "Sectorcodes", sect, j, 1, False)

                    'Vullen percentage sector code
                    reportFunctions.FillTableCell(report, "Sectorcodes", FormatNumber(lvp6(j, 7), 4, False, False, False, 0), j, 2, False)

                    'Vullen jaar
                    reportFunctions.FillTableCell(report, "Sectorcodes", ditJaar.ToString.Substring(0, 3) & lvp6(j, 3), j, 6, False)

                    'Zoeken whk-codes bij sectorcode 
                    Fase = 27
                    ' The three characters after 'SR=' form the matching 'HK=' key. For
                    ' 'SR=12345', hk = 1 and Mid(..., 4, 3) = '123', so Oude = 'HK=123'.
                    hk = InStr(lvp6(j, 15), "SR")
                    Oude = "HK=" & Mid(lvp6(j, 15), hk + 3, 3)
                    Dim printed As Boolean = False
                    Fase = 33
                    ' Each row holding that key fills one cell set: a name in column 2 containing
                    ' 'WHK met inhouding' fills columns 4 and 5 from fields 7 and 8, and any other
                    ' name fills column 3 from field 7. A later match writes the same cells again.
                    For i = 1 To LvpLaatste + 1
                        If InStr(lvp6(i, 15), Oude) > 0 Then
                            'Vullen percentage whk
                            hk = InStr(lvp6(i, 2), "WHK met inhouding")
                            If hk > 0 Then
                                reportFunctions.FillTableCell(report, "Sectorcodes", FormatNumber(lvp6(i, 7), 4, False, False, False, 0), j, 4, False)
                                reportFunctions.FillTableCell(report, "Sectorcodes", FormatNumber(lvp6(i, 8), 4, False, False, False, 0), j, 5, False)
                            Else
                                reportFunctions.FillTableCell(report, "Sectorcodes", FormatNumber(lvp6(i, 7), 4, False, False, False, 0), j, 3, False)
                            End If
                        End If
                    Next
                End If 'Bij filteren sectorcodes 
            Next

            ' The preview shows the document only from this assignment, after all cells are
            ' filled.
            cpp_PrintPreview.Document = report

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - PrintActions" : ErPres()
        End Try
    End Sub
    Private Sub frm_SectorCodesLijst_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            If CtrlIsIn = True Then
                ' With Ctrl held, a negative Delta (wheel turned toward the user) zooms out and
                ' any other value zooms in; without Ctrl the wheel does nothing here.
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else : cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_MouseWheel" : ErPres()
        End Try
    End Sub
    Private Sub frm_SectorCodesLijst_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' The preview stays 60 pixels narrower and 100 shorter than the form's outer size. A
            ' form 900 by 700 gives a preview of 840 by 600, placed at the Designer's (10, 65).
            cpp_PrintPreview.Width = Width - 60
            cpp_PrintPreview.Height = Height - 100

        Catch ex As Exception
            ErModule = "Instellingen - frm_SectorCodesLijst - frm_SectorCodesLijst_Resize" : ErPres()
        End Try
    End Sub
End Class
