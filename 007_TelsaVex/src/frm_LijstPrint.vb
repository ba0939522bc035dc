' Shared base for the list windows: a derived form passes its form name, title and file name to
' the protected constructor and overrides VulRapport. Load prepares tooltips, preview buttons and
' the saved window position. PrintActions then builds a landscape A4 document with margins, header
' and footer, lets VulRapport add the content, and shows the result in the preview. The buttons
' print, open the print dialog, export to PDF or hand a PDF to LogiMail.exe. Closing stores the
' window position and the settings, and ends the program unless frm_JaarBestand is still open.
Imports LogiSal
''' <summary>
''' Het venster van de lijsten van instell (fondsen, jaarbestand, branchemasters, checklist aangiften): voorbeeld,
''' printen, Pdf, e-mail. Elke lijst geeft zijn titel en bestandsnaam en vult het rapport in VulRapport.
''' </summary>
Public Class frm_LijstPrint
    Protected report As New C1.C1Preview.C1PrintDocument
    Protected reportFunctions As New ReportFunctions
    ''' <summary>
    ''' titel becomes the document subject, the PDF dialog title and the mail subject; bestand names
    ''' the PDF and the mail attachment.
    ''' </summary>
    Private ReadOnly titel, bestand As String

    Protected Sub New(ByVal naam As String, ByVal titel As String, ByVal bestand As String)
        InitializeComponent()
        ' Name is also used in every error module text of this form.
        Name = naam
        Text = titel
        Me.titel = titel
        Me.bestand = bestand
    End Sub

    ''' <summary>Zet de titelregel en de tabellen van de lijst in het rapport.</summary>
    Protected Overridable Sub VulRapport(ByVal rli As ReportLayOutItems)
    End Sub

    Private Sub frm_LijstPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            SetToolTips(Me)
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            PrintActions()
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - " & Name & "_Load" : ErPres()
        End Try
    End Sub

    Private Sub PrintActions()
        ' kop has seven elements, indexes 0 to 6, filled before SetHeaderFooter uses it.
        Dim rli As New ReportLayOutItems, kop(6) As String
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Subject = titel
            report.PageLayout.PageSettings.Landscape = True
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            rli = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, rli)
            GetHeaderFooterGegevens(kop, False)
            reportFunctions.SetHeaderFooter(report, rli, kop, Nothing)
            ' Start position of the first element; the derived lists then place the following text
            ' below it with positionToPreviousControl.
            rli.positionLeft = 10 : rli.positionTop = 40
            VulRapport(rli)
            ' Assigned after VulRapport so that the preview receives the finished document.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - PrintActions" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - cmd_Setup_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveAsPdf.Title = titel & " in Pdf opslaan als"
            ' For frm_FondsenLijst this proposes "Fondsenlijst.pdf" in Pad.
            sfd_SaveAsPdf.FileName = bestand & ".pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.InitialDirectory = Pad
            If sfd_SaveAsPdf.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 30 : ErBnaam = sfd_SaveAsPdf.FileName
            report.Export(ErBnaam, True)
            MessageBox.Show("Document is opgeslagen als '" + ErBnaam + "'.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim lMail As New List(Of objMailGegevens), newMail As New objMailGegevens
            ' The attachment goes to Pad under a fixed name, for example LMailJaarbestand.pdf for
            ' the annual file, so every mail of the same list uses the same path.
            Fase = 10 : ErBnaam = Pad & "LMail" & bestand & ".pdf"
            report.Export(ErBnaam, True)
            newMail.Email = ""
            newMail.Onderwerp = titel
            newMail.BodyTekst = "Bijgaand uw " & newMail.Onderwerp.ToLower
            newMail.listAttachments.Add(ErBnaam)
            lMail.Add(newMail)
            ' The mail list is written for the login name before LogiMail.exe is started with that
            ' same name as its argument, so the file exists when that program starts.
            newMail.WriteFile(lMail, objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub frm_LijstPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            SetReportPosition(Me)
            ' Settings are written on every close of this window, including through Terug.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - " & Name & "_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_LijstPrint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            ' Closing leaves the program running only while frm_JaarBestand is still open.
            If Application.OpenForms("frm_JaarBestand") Is Nothing Then QuitApplication()
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - " & Name & "_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub frm_LijstPrint_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Instellingen - " & Name & " - " & Name & "_Resize" : ErPres()
        End Try
    End Sub
End Class
