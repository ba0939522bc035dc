' Shows a preview of the looncode list passed in through SetLoonCodesPrint, with buttons to print
' it or save it as a PDF. Load builds one landscape A4 document in a fixed order: page margins and
' header/footer, a bold title line, a line of grondslag names, then a table with one row per
' looncode. The preview, Print and PDF all use that same document. Closing the form shows the
' hidden frm_LoonCode again, except while the application is quitting.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Preview van de looncodelijst die SetLoonCodesPrint aanlevert, met printen en pdf. Bij sluiten wordt het
''' verborgen frm_LoonCode weer zichtbaar.
''' </summary>
Public Class frm_PrintLoonCode
    ''' <summary>
    ''' One document feeds the preview, the printer and the PDF export, so all three give the same
    ''' pages.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFunctions As New ReportFunctions
    Private loonCodesPrint As objLoonCodesPrint

    ''' <summary>
    ''' This must be set before the form loads. Load reads loonCodesPrint, and if it is Nothing the
    ''' Catch reports the failure and no document is shown.
    ''' </summary>
    Public WriteOnly Property SetLoonCodesPrint As objLoonCodesPrint
        Set(value As objLoonCodesPrint)
            loonCodesPrint = value
        End Set
    End Property

    Private Sub frm_PrintLoonCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim items As ReportLayOutItems
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Title = "LogiSal"
            report.DocumentInfo.Subject = "Looncodes"
            report.PageLayout.PageSettings.Landscape = True
            report.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            ' The fields of items are changed between the calls below, and each AddText and
            ' AddTable call uses the settings items holds at that moment.
            items = reportFunctions.GetReportDefaultItems
            reportFunctions.SetReportMargins(report, items)
            GetHeaderFooterGegevens(Kop, False)
            reportFunctions.SetHeaderFooter(report, items, Kop, Nothing)

            Fase = 10
            items.fontBold = True
            reportFunctions.AddText(report, items, "Looncodes " & loonCodesPrint.werkGever & "      geprint: " & loonCodesPrint.printDatum)
            items.fontBold = False
            ' Text added after this point is placed relative to the previous control, here the
            ' title line.
            items.positionToPreviousControl = True
            Dim tekst As String = "Grondslagen:"
            With loonCodesPrint
                ' The ten names are joined into one line. For example, "Grondslagen:  1=Loon
                ' 2=Pensioen ..." with two spaces before each number.
                Dim g() As String = { .grondSlag1, .grondSlag2, .grondSlag3, .grondSlag4, .grondSlag5, .grondSlag6, .grondSlag7, .grondSlag8, .grondSlag9, .grondSlag10}
                For i As Integer = 0 To 9
                    tekst &= "  " & (i + 1) & "=" & g(i)
                Next
            End With
            reportFunctions.AddText(report, items, tekst)

            Fase = 20
            items.tableName = "LoonCodes"
            items.fontSize = 8
            items.tableHeaderFontBold = True
            ' There are eleven headers and eleven widths, and these must match the eleven values
            ' per row and the column index k, which runs from 0 to 10.
            items.tableColumnHeaders = {"Code", "Omschrijving", "Debet", "Credit", "Factor", "Typering", "Grondslagen", "WKR", "Kostprijs", "Bijz.", "ORT"}
            items.tableColumnWidths = {"12mm", "55mm", "30mm", "30mm", "16mm", "40mm", "25mm", "12mm", "15mm", "12mm", "12mm"}
            reportFunctions.AddTable(report, items)
            ' Data rows are numbered from 1.
            Dim rij As Integer = 1
            For Each lc As objLoonCode In loonCodesPrint.listLoonCodes
                ' The order here sets the columns: Waarde is shown under WKR, Kolom under
                ' Kostprijs and Bedrag under Bijz.
                Dim waarden() As String = {lc.code, lc.omschrijving, lc.debet, lc.credit, lc.FK, lc.typering, lc.grondSlag, lc.Waarde, lc.Kolom, lc.Bedrag, lc.ort}
                For k As Integer = 0 To 10
                    reportFunctions.FillTableCell(report, "LoonCodes", waarden(k), rij, k, False)
                Next
                rij += 1
            Next
            ' The document is assigned only after it is complete, so the preview shows every row.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - frm_PrintLoonCode_Load" : ErPres()
        End Try
    End Sub

    Private Sub frm_PrintLoonCode_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the preview control sized to the form whenever the form is resized.
        reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' The suggested name is the employer number plus "Looncodes.pdf", for example
            ' "012Looncodes.pdf". In master mode WgNr is not set, so the name uses whatever WgNr
            ' last held.
            sfd_SaveAsPdf.FileName = WgNr & "Looncodes.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.InitialDirectory = Pad
            ' If the dialog is cancelled, nothing is exported.
            If sfd_SaveAsPdf.ShowDialog <> DialogResult.OK Then Exit Sub
            ' ErBnaam holds the target path in case Export fails and the Catch runs.
            ErBnaam = sfd_SaveAsPdf.FileName
            report.Export(ErBnaam, True)
        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Me.Close()
    End Sub

    Private Sub frm_PrintLoonCode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' frm_LoonCode is found by its name among the open forms. If it is not open, Item
            ' gives Nothing and the exception goes to the Catch.
            If Not quitingApplication Then Application.OpenForms.Item("frm_LoonCode").Visible = True
        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - frm_PrintLoonCode_FormClosing" : ErPres()
        End Try
    End Sub
End Class
