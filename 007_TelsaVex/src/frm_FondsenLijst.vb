Imports LogiSal
''' <summary>
''' De lijst op alfabet van de fondsen uit fondsen.fix (menu 26 en 31).
''' </summary>
Public Class frm_FondsenLijst
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    Dim gegevens As objFondsen

    Public WriteOnly Property SetPrintGegevens() As objFondsen
        Set(value As objFondsen)
            gegevens = value
        End Set
    End Property

    Private Sub frm_FondsenLijst_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            SetToolTips(Me)
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            PrintActions()
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_Load" : ErPres()
        End Try
    End Sub

    Private Sub PrintActions()
        Dim rli As New ReportLayOutItems, kop(6) As String
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Subject = "Fondsenlijst"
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
            rli.tableName = "Fondsen" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
            rli.tableColumnHeaders = {"Naam", "Sector", "Franchise", "Maximum", "% wg", "% wn", "Leeftijd", "Jaar", "Controle"}
            rli.tableColumnWidths = {"90mm", "25mm", "22mm", "22mm", "20mm", "20mm", "20mm", "12mm", "15mm"}
            reportFunctions.AddTable(report, rli)
            PrintFunctions.FillTableRange(report, "Fondsen", gegevens.listFondsen, {"naam", "sector", "franchise", "maximum", "percentageWerkGever", "percentageWerkNemer", "leeftijd", "jaar", "controle"})
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - PrintActions" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - cmd_Setup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = "Fondsenlijst in Pdf opslaan als"
            sfd_SaveAsPdf.FileName = "Fondsenlijst.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.InitialDirectory = Pad
            If sfd_SaveAsPdf.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 30 : ErBnaam = sfd_SaveAsPdf.FileName
            report.Export(ErBnaam, True)
            MessageBox.Show("Document is opgeslagen als '" + ErBnaam + "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim lMail As New List(Of objMailGegevens), newMail As New objMailGegevens
            Fase = 10 : ErBnaam = Pad & "LMailFondsenlijst.pdf"
            report.Export(ErBnaam, True)
            newMail.Email = ""
            newMail.Onderwerp = "Fondsenlijst"
            newMail.BodyTekst = "Bijgaand uw " & newMail.Onderwerp.ToLower
            newMail.listAttachments.Add(ErBnaam)
            lMail.Add(newMail)
            newMail.WriteFile(lMail, objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            SetReportPosition(Me)
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub frm_FondsenLijst_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Instellingen - frm_FondsenLijst - frm_FondsenLijst_Resize" : ErPres()
        End Try
    End Sub
End Class
