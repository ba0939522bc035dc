Imports LogiSal
''' <summary>
''' Het overzicht van het jaarbestand: per werkgever de 30 inhoudingen met het gekoppelde fonds (menu 13 en Print op frm_JaarBestand).
''' </summary>
Public Class frm_JaarBestandPrint
    Dim report As New C1.C1Preview.C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    Dim gegevens As objJaarBestand

    Public WriteOnly Property SetPrintgegevens() As objJaarBestand
        Set(value As objJaarBestand)
            gegevens = value
        End Set
    End Property

    Private Sub frm_JaarBestandPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            SetToolTips(Me)
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            PrintActions()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - frm_JaarBestandPrint_Load" : ErPres()
        End Try
    End Sub

    Private Sub PrintActions()
        Dim rli As New ReportLayOutItems, kop(6) As String
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Subject = "Jaarbestand"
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
            rli.tableName = "Jaarbestand" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
            rli.tableColumnHeaders = {"Nr", "Inhouding", "Gekoppeld aan", "Actief", "Wg-deel", "Wn-deel", "Fonds wg", "Fonds wn", "Jaar"}
            rli.tableColumnWidths = {"10mm", "55mm", "100mm", "12mm", "18mm", "18mm", "18mm", "18mm", "12mm"}
            reportFunctions.AddTable(report, rli)
            PrintFunctions.FillTableRange(report, "Jaarbestand", gegevens.listInhoudingen, {"nummer", "naam", "gekoppeldAan", "actief", "werkgeverWgDeel", "werkgeverWnDeel", "fondsWgDeel", "fondsWnDeel", "jaar"})
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - PrintActions" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - cmd_Setup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = "Jaarbestand in Pdf opslaan als"
            sfd_SaveAsPdf.FileName = "Jaarbestand.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.InitialDirectory = Pad
            If sfd_SaveAsPdf.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 30 : ErBnaam = sfd_SaveAsPdf.FileName
            report.Export(ErBnaam, True)
            MessageBox.Show("Document is opgeslagen als '" + ErBnaam + "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim lMail As New List(Of objMailGegevens), newMail As New objMailGegevens
            Fase = 10 : ErBnaam = Pad & "LMailJaarbestand.pdf"
            report.Export(ErBnaam, True)
            newMail.Email = ""
            newMail.Onderwerp = "Jaarbestand"
            newMail.BodyTekst = "Bijgaand uw " & newMail.Onderwerp.ToLower
            newMail.listAttachments.Add(ErBnaam)
            lMail.Add(newMail)
            newMail.WriteFile(lMail, objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            SetReportPosition(Me)
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - frm_JaarBestandPrint_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            If Application.OpenForms("frm_JaarBestand") Is Nothing Then QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - frm_JaarBestandPrint_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestandPrint_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Instellingen - frm_JaarBestandPrint - frm_JaarBestandPrint_Resize" : ErPres()
        End Try
    End Sub
End Class
