Imports LogiSal
''' <summary>
''' De branchemasters (*.BRA in Pad): per master de 30 inhoudingen met het gekoppelde fonds (menu 30).
''' </summary>
Public Class frm_BrancheMasterFondsen
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    Dim gegevens As objBrancheMasterFondsen

    Public WriteOnly Property SetPrintGegevens() As objBrancheMasterFondsen
        Set(value As objBrancheMasterFondsen)
            gegevens = value
        End Set
    End Property

    Private Sub frm_BrancheMasterFondsen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            SetToolTips(Me)
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            PrintActions()
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_Load" : ErPres()
        End Try
    End Sub

    Private Sub PrintActions()
        Dim rli As New ReportLayOutItems, kop(6) As String
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Subject = "Branchemaster fondsen"
            report.PageLayout.PageSettings.Landscape = True
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            rli = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, rli)
            GetHeaderFooterGegevens(kop, False)
            reportFunctions.SetHeaderFooter(report, rli, kop, Nothing)
            rli.positionLeft = 10 : rli.positionTop = 40
            reportFunctions.AddText(report, rli, gegevens.reportTitel & " " & gegevens.printDatum)
            rli.positionToPreviousControl = True
            reportFunctions.AddText(report, rli, gegevens.info)
            Fase = 10
            rli.tableName = "Branchemasters" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
            rli.tableColumnHeaders = {"Nr", "Inhouding", "Koppeling met", "Fonds wg", "Fonds wn", "Jaar"}
            rli.tableColumnWidths = {"10mm", "60mm", "120mm", "25mm", "25mm", "15mm"}
            reportFunctions.AddTable(report, rli)
            PrintFunctions.FillTableRange(report, "Branchemasters", gegevens.listInhoudingen, {"nummer", "naam", "koppelingMet", "fondsWerkGever", "fondsWerkNemer", "jaar"})
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - PrintActions" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Setup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = "Branchemaster fondsen in Pdf opslaan als"
            sfd_SaveAsPdf.FileName = "Branchemasters.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.InitialDirectory = Pad
            If sfd_SaveAsPdf.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 30 : ErBnaam = sfd_SaveAsPdf.FileName
            report.Export(ErBnaam, True)
            MessageBox.Show("Document is opgeslagen als '" + ErBnaam + "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim lMail As New List(Of objMailGegevens), newMail As New objMailGegevens
            Fase = 10 : ErBnaam = Pad & "LMailBranchemasters.pdf"
            report.Export(ErBnaam, True)
            newMail.Email = ""
            newMail.Onderwerp = "Branchemaster fondsen"
            newMail.BodyTekst = "Bijgaand uw " & newMail.Onderwerp.ToLower
            newMail.listAttachments.Add(ErBnaam)
            lMail.Add(newMail)
            newMail.WriteFile(lMail, objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_BrancheMasterFondsen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            SetReportPosition(Me)
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_BrancheMasterFondsen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub frm_BrancheMasterFondsen_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Instellingen - frm_BrancheMasterFondsen - frm_BrancheMasterFondsen_Resize" : ErPres()
        End Try
    End Sub
End Class
