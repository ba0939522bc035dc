' Builds the history report in Load from table SB or table EHB, depending on keuzeMenu, and shows
' it in Prev; the same document is then printed, exported or mailed. The window text chosen in
' Load is reused as the header title, the report heading, part of the PDF file name and the mail
' subject. For mail, the PDF is written into the employer folder and a mail record is written for
' the login user. LogiMail.exe is then started with the login name.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Print van de historie: bij keuzeMenu "21" de geboekte afdrachtverminderingen (SB 1 t/m SBlaatste),
''' anders de geboekte eindheffingen (EHB 1 t/m EHBLaatste), in de preview om te printen, als pdf te
''' bewaren of als pdf-bijlage te mailen via LogiMail.
''' </summary>
Public Class FrmPrES
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFunctions As New ReportFunctions

    Private Sub FrmPrES_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' subs decides the window text, the source table, the fields and the columns below.
            Dim subs As Boolean = instellingen.keuzeMenu = "21"
            Text = If(subs, "Afdrachtverminderingen", "Eindheffingen")
            Dim reportItems As ReportLayOutItems = reportFunctions.GetReportDefaultItems
            reportFunctions.SetPreviewControlButtons(Prev)
            reportFunctions.SetReportMargins(report, reportItems)
            GetHeaderFooterGegevens(Kop, Text)
            reportFunctions.SetHeaderFooter(report, reportItems, Kop)
            Fase = 10
            reportItems.fontBold = True
            ' Eindheffingen for employer 012 gives "Geboekte eindheffingen van 012 " followed by
            ' the trimmed name in WG(1).
            reportFunctions.AddText(report, reportItems, "Geboekte " & Text.ToLower & " van " & WgNr & " " & WG(1).Trim)
            reportItems.positionToPreviousControl = True
            reportFunctions.AddLegeRegel(report, reportItems, 1)
            Fase = 20
            Dim tabel(,) As String = If(subs, SB, EHB)
            ' velden(k) is the table field printed in column k; for EHB, "Categorie" takes field
            ' 6, "Omschrijving" takes field 4 and "Jaar" takes field 15, while SB prints fields 1
            ' to 5 in order.
            Dim velden() As Integer = If(subs, {1, 2, 3, 4, 5}, {1, 2, 3, 6, 5, 12, 13, 4, 15})
            reportItems.fontSize = 8
            reportItems.tableName = "Historie"
            reportItems.tableHeaderFontBold = True
            If subs Then
                reportItems.tableColumnHeaders = {"Per", "Datum", "Categorie", "Bedrag", "Omschrijving"}
                reportItems.tableColumnWidths = {"10mm", "22mm", "55mm", "25mm", "75mm"}
            Else
                reportItems.tableColumnHeaders = {"Per", "Datum", "Wn", "Categorie", "Grondslag", "%", "Heffing", "Omschrijving", "Jaar"}
                reportItems.tableColumnWidths = {"20mm", "20mm", "10mm", "40mm", "18mm", "10mm", "18mm", "42mm", "10mm"}
            End If
            reportFunctions.AddTable(report, reportItems)
            ' The upper bound is the last entry of whichever table was chosen; report rows start
            ' at 1 and columns at 0.
            For i = 1 To If(subs, SBlaatste, EHBLaatste)
                For k = 0 To velden.Length - 1
                    reportFunctions.FillTableCell(report, "Historie", tabel(i, velden(k)), i, k, False)
                Next
            Next
            Prev.Document = report
        Catch ex As Exception
            ErModule = "EHdn - FrmPrES - FrmPrES_Load" : ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "EHdn - FrmPrES - CmdPrint_Click" : ErPres()
        End Try
    End Sub

    Private Sub CmdPdf_Click(sender As Object, e As EventArgs) Handles CmdPdf.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' For WgNr "012", the suggested name is "012Eindheffingen.pdf" or
            ' "012Afdrachtverminderingen.pdf".
            Using sfd As New SaveFileDialog With {.FileName = WgNr & Text & ".pdf", .Filter = "PDF bestanden (*.PDF)|*.pdf", .InitialDirectory = Pad}
                If sfd.ShowDialog = DialogResult.OK Then
                    ErBnaam = sfd.FileName
                    report.Export(sfd.FileName)
                End If
            End Using
        Catch ex As Exception
            ErModule = "EHdn - FrmPrES - CmdPdf_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>Bewaart de print als pdf bij de werkgever en laat LogiMail hem als bijlage versturen.</summary>
    Private Sub CmdMail_Click(sender As Object, e As EventArgs) Handles CmdMail.Click
        Try
            Fase = 0
            Dim mail As New objMailGegevens
            ' The PDF goes into the employer folder under a name fixed by employer and report
            ' type, such as "LMail012Eindheffingen.pdf".
            ErBnaam = Pad & WgNr & "\LMail" & WgNr & Text & ".pdf"
            report.Export(ErBnaam)
            ' The recipient is left empty; the record is written with the send-with-attachment
            ' option.
            mail.Email = ""
            mail.Onderwerp = Text
            mail.BodyTekst = "Bijgaand de geboekte " & Text.ToLower
            mail.listAttachments.Add(ErBnaam)
            mail.WriteFile(New List(Of objMailGegevens) From {mail}, objMailGegevens.eOptie.StuurUitMetAttachement, gebruiker.loginNaam)
            Fase = 10
            ' From this step on, ErBnaam holds the program path instead of the PDF path.
            ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "EHdn - FrmPrES - CmdMail_Click" : ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Close()
    End Sub
End Class
