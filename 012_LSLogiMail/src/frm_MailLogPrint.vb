Imports C1.C1Report
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports LogiSal
Imports LogiSal.GeneralFunctions

Public Class frm_MailLogPrint

#Region "declarations"
    ''' <summary>
    ''' The one document this form builds; Load fills it once, and the Print, Setup and PDF buttons
    ''' all print or export this same instance.
    ''' </summary>
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New LogiSal.ReportFunctions
    ''' <summary>
    ''' Text for the body of the checklist. It must be set through SetDataToPrint before the form
    ''' loads, because Load builds the report from it.
    ''' </summary>
    Dim _dataToPrint As String

#End Region

#Region "Properties"
    Public WriteOnly Property SetDataToPrint As String
        Set(value As String)
            _dataToPrint = value
        End Set
    End Property
#End Region

#Region "form standard methods"
    Private Sub frm_MailLogPrint_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Every handler resets Fase and ErBnaam before doing its work, and sets ErModule just
            ' before ErPres in its Catch, so the shared error values point to the method that
            ' failed.
            Fase = 0 : ErBnaam = ""
            ' Pairs with GetReportPosition in Load, so the form's position is written back when
            ' the window closes.
            SetReportPosition(Me)
        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - frm_MailLogPrint_FormClosing" : ErPres()
        End Try
    End Sub


    Private Sub frm_CheckListPrint_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor

            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)

            Fase = 123
            Dim waardeEind As Int32
            Dim waardeBegin As Int32
            Dim ms As String
            Dim KleurDef As Int32

            ms = instellingen.KnoppenHoofdmenu

            ' InStr is 1-based and Substring is 0-based. For ms = "/KNO255/...", InStr gives 1, so
            ' waardeBegin = 4, which as a 0-based index points at "2". The next "/" is found at 1-based
            ' position 8, and the length 8 - 4 - 1 = 3 takes "255".
            waardeBegin = InStr(ms, "/KNO") + 3
            waardeEind = InStr(waardeBegin + 1, ms, "/")
            ' If no "/" follows the entry, InStr returns 0 and the length goes negative. Substring
            ' then throws, and the Catch leaves the rest of Load undone.
            KleurDef = ConvertToInt32(ms.Substring(waardeBegin, waardeEind - waardeBegin - 1))

            ' When the /KNO value is 123456, the colour is read from the /JOU entry instead, using
            ' the same slash-delimited parsing.
            If KleurDef = 123456 Then
                waardeBegin = InStr(ms, "/JOU") + 3
                waardeEind = InStr(waardeBegin + 1, ms, "/")
                KleurDef = ConvertToInt32(ms.Substring(waardeBegin, waardeEind - waardeBegin - 1))
            End If

            ' FromOle reads the integer as an OLE colour, with red in the low byte, so 255 becomes
            ' pure red. All five buttons get the same colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(KleurDef)
            cmd_Setup.BackColor = ColorTranslator.FromOle(KleurDef)
            cmd_PDF.BackColor = ColorTranslator.FromOle(KleurDef)
            cmd_Email.BackColor = ColorTranslator.FromOle(KleurDef)
            cmd_Terug.BackColor = ColorTranslator.FromOle(KleurDef)

            Fase = 129

            ' Every panel and tool strip of the preview control is set to white one by one,
            ' because each one keeps its own background colour.
            Me.BackColor = Color.White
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

            ' Formulier-opmaak
            PrintActions()

            ' The document is attached only after PrintActions has filled it, so the preview opens
            ' on the finished content.
            cpp_PrintPreview.Document = report  'Voorvertoning op scherm actief maken
            cpp_PrintPreview.PreviewPane.Focus()

            Me.Cursor = Cursors.Default
        Catch ex As Exception

            Me.Cursor = Cursors.Default
            ErModule = "LogiMail - frm_MailLogPrint - frm_CheckListPrint_Load" : ErPres()
        End Try
    End Sub


    Private Sub SetToolTips()
        Dim toolTip As New ToolTip()
        Try
            Fase = 0 : ErBnaam = ""

            ' VB's <> Nothing is false for an empty string, so the printer is named only when
            ' printerNaam is non-empty and not "0". Otherwise the tooltip is just "Print".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTip.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTip.SetToolTip(cmd_Print, "Print")
            End If
            toolTip.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTip.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTip.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip.SetToolTip(cmd_Terug, "Terug")

        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - SetToolTips" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the page: general settings first, then a bold header with the current date and time,
    ''' then the AddLegeRegel call with 3, then the supplied data.
    ''' </summary>
    Private Sub PrintActions()
        Dim reportItems As ReportLayOutItems = New ReportLayOutItems

        Try
            Fase = 0 : ErBnaam = ""

            'Next format the report and the font
            Call SetGeneralSettingReport(report, reportItems)

            reportItems.positionLeft = 20
            reportItems.positionTop = 30
            reportItems.fontSize = 10
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Checklist mailen salarisspecificaties     geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)

            reportFunctions.AddLegeRegel(report, reportItems, 3)
            ' Set only after the header and AddLegeRegel calls, so among the calls here only the
            ' _dataToPrint text uses it.
            reportItems.positionToPreviousControl = True
            reportFunctions.AddText(report, reportItems, _dataToPrint)


        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - PrintActions" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Gives the document its title and subject, A4 portrait paper and the preview's page scaling.
    ''' It hands the default layout items back to the caller through thisReportItems and applies the
    ''' margins from them.
    ''' </summary>
    Public Sub SetGeneralSettingReport(ByRef thisReport As C1.C1Preview.C1PrintDocument, ByRef thisReportItems As ReportLayOutItems)
        Try

            thisReport.DocumentInfo.Title = "LogiSal "
            thisReport.DocumentInfo.Subject = "Mail log  "
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, C1.C1Preview.PageScalingEnum)
            thisReport.PageLayout.PageSettings.Landscape = False
            thisReport.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            'Get default report item settings
            thisReportItems = reportFunctions.GetReportDefaultItems()

            'Set margin values
            reportFunctions.SetReportMargins(thisReport, thisReportItems)

        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - SetGeneralSettingReport" : ErPres()
        End Try
    End Sub


    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_MailLogPrint_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0 : ErBnaam = ""

            ' Re-run on every resize so the preview keeps fitting the form.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)

        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - frm_MailLogPrint_Resize" : ErPres()
        End Try
    End Sub


    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor

            ' The button stays disabled while report.Print runs, so a second click cannot start
            ' another print. It is re-enabled afterwards.
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
            ErModule = "LogiMail - frm_MailLogPrint - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor
            ' Disabled for as long as the print dialog is open, the same way as the print button.
            cmd_Setup.Enabled = False
            report.PrintDialog()
            cmd_Setup.Enabled = True
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            cmd_Setup.Enabled = True
            Me.Cursor = Cursors.Default
            ErModule = "LogiMail - frm_MailLogPrint - cmd_Setup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""

            SaveAsPdf()

        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Function SaveAsPdf() As Boolean
        Dim saveFileDialog1 As New System.Windows.Forms.SaveFileDialog
        Try
            Fase = 0 : ErBnaam = ""

            ' With AddExtension and DefaultExt set, a name typed without an extension gets ".PDF"
            ' added.
            saveFileDialog1.AddExtension = True
            saveFileDialog1.DefaultExt = "PDF"
            saveFileDialog1.Filter = "(*.pdf)|*.pdf"
            saveFileDialog1.FileName = "ChecklistMailSalarisSpecs"
            ' The dialog opens in the folder held in Pad, with "ChecklistMailSalarisSpecs" as the
            ' suggested name.
            saveFileDialog1.InitialDirectory = Pad

            If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Nothing is written on Cancel, and the function still returns True. It returns
                ' False only when an exception was caught.
                report.Export(saveFileDialog1.FileName)
            End If
            Return True

        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - SaveAsPdf" : ErPres()
            Return False
        End Try
    End Function


    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""

            ' The button only shows this notice and sends no mail.
            MessageBox.Show("Hier wordt nog aan gewerkt!", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)


        Catch ex As Exception
            ErModule = "LogiMail - frm_MailLogPrint - cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_MailLogPrint_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Raises the form above other windows once it is first shown. Any exception here is
            ' ignored.
            Me.BringToFront()

        Catch ex As Exception
        End Try
    End Sub


#End Region


End Class
