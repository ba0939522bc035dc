Imports LogiSal
''' <summary>
''' De checklist van de ingediende loon- (menu 28) of pensioenaangiften (menu 32): per werkgever de perioden, daarna de bestanden.
''' </summary>
Public Class frm_CheckLoonAangiftes
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    Dim gegevens As objChecklistPensioenLoon

    Public WriteOnly Property SetPrintGegevens() As objChecklistPensioenLoon
        Set(value As objChecklistPensioenLoon)
            gegevens = value
        End Set
    End Property

    Private Sub frm_CheckLoonAangiftes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            SetToolTips(Me)
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            PrintActions()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_Load" : ErPres()
        End Try
    End Sub

    Private Sub PrintActions()
        Dim rli As New ReportLayOutItems, kop(6) As String
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Subject = "Checklist aangiften"
            report.PageLayout.PageSettings.Landscape = True
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            rli = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, rli)
            GetHeaderFooterGegevens(kop, False)
            reportFunctions.SetHeaderFooter(report, rli, kop, Nothing)
            rli.positionLeft = 10 : rli.positionTop = 40
            reportFunctions.AddText(report, rli, gegevens.reportTitel & " " & gegevens.printDatum)
            rli.positionToPreviousControl = True
            Fase = 10
            rli.tableName = "Perioden" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
            rli.tableColumnHeaders = {"Werkgever", "P1", "P2", "P3", "P4", "P5", "P6", "P7", "P8", "P9", "P10", "P11", "P12", "P13", "Cor"}
            rli.tableColumnWidths = {"70mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "15mm"}
            reportFunctions.AddTable(report, rli)
            PrintFunctions.FillTableRange(report, "Perioden", gegevens.listCheckListPeriode, {"werkGever", "periode1", "periode2", "periode3", "periode4", "periode5", "periode6", "periode7", "periode8", "periode9", "periode10", "periode11", "periode12", "periode13", "periode14"})
            Fase = 20
            reportFunctions.AddLegeRegel(report, rli, 1)
            rli.tableName = "Aangiften" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
            rli.tableColumnHeaders = {"Aangiften"}
            rli.tableColumnWidths = {"250mm"}
            reportFunctions.AddTable(report, rli)
            PrintFunctions.FillTableRange(report, "Aangiften", gegevens.listCheckListOverig, {"omschrijving"})
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - PrintActions" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Setup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = "Checklist aangiften in Pdf opslaan als"
            sfd_SaveAsPdf.FileName = "ChecklistAangiften.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.InitialDirectory = Pad
            If sfd_SaveAsPdf.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 30 : ErBnaam = sfd_SaveAsPdf.FileName
            report.Export(ErBnaam, True)
            MessageBox.Show("Document is opgeslagen als '" + ErBnaam + "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim lMail As New List(Of objMailGegevens), newMail As New objMailGegevens
            Fase = 10 : ErBnaam = Pad & "LMailChecklistAangiften.pdf"
            report.Export(ErBnaam, True)
            newMail.Email = ""
            newMail.Onderwerp = "Checklist aangiften"
            newMail.BodyTekst = "Bijgaand uw " & newMail.Onderwerp.ToLower
            newMail.listAttachments.Add(ErBnaam)
            lMail.Add(newMail)
            newMail.WriteFile(lMail, objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            SetReportPosition(Me)
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub frm_CheckLoonAangiftes_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Instellingen - frm_CheckLoonAangiftes - frm_CheckLoonAangiftes_Resize" : ErPres()
        End Try
    End Sub
End Class
