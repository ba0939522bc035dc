' Builds the pay-rise report once, on load, and shows it in the preview control Prev; the print
' and PDF buttons then use that same document. The title takes WgNr and WgNaam, and the subtitle
' takes SchaalSalVerh, LoonK and Perc. The table rows come from the module array Toev, with ToevNr
' as the number of rows. Closing the form shows FrmOpslag again, unless the application is
' quitting.
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Het verslag van de loonsverhoging: per werknemer (Toev 1 t/m ToevNr) het oude en het nieuwe bedrag, in
''' de preview om te printen of als pdf te bewaren. Bij het sluiten komt FrmOpslag weer tevoorschijn.
''' </summary>
Public Class FrmPrOpslag
    ''' <summary>
    ''' One document serves the preview, CmdPrint and CmdPdf, so printing and export give exactly
    ''' what is previewed.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFunctions As New ReportFunctions

    Private Sub FrmPrOpslag_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Dim reportItems As ReportLayOutItems = reportFunctions.GetReportDefaultItems
            reportFunctions.SetPreviewControlButtons(Prev)
            reportFunctions.SetReportMargins(report, reportItems)
            GetHeaderFooterGegevens(Kop, "Loonsverhoging")
            reportFunctions.SetHeaderFooter(report, reportItems, Kop)
            Fase = 10
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Loonsverhoging " & WgNr & " " & WgNaam)
            reportItems.fontBold = False
            ' Every text after the title is placed below the one before it.
            reportItems.positionToPreviousControl = True
            ' The subtitle names either the scale salary or wage code LoonK, followed by the
            ' factor Perc as stored.
            reportFunctions.AddText(report, reportItems, If(SchaalSalVerh, "Schaalsalaris", "Loonkode " & LoonK) & " verhoogd met factor " & Perc)
            reportFunctions.AddLegeRegel(report, reportItems, 1)
            Fase = 20
            reportItems.tableName = "Opslag"
            reportItems.tableHeaderFontBold = True
            reportItems.tableColumnHeaders = {"Werknemer", "Oud", "Nieuw"}
            reportItems.tableColumnWidths = {"100mm", "30mm", "30mm"}
            reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Right}
            reportFunctions.AddTable(report, reportItems)
            ' Toev row i goes to table row i, and Toev column k (1 name, 2 old, 3 new) goes to
            ' table column k-1; with ToevNr 0, only the header is printed.
            For i = 1 To ToevNr
                For k = 1 To 3
                    reportFunctions.FillTableCell(report, "Opslag", Trim(Toev(i, k)), i, k - 1, False)
                Next
            Next
            Prev.Document = report
        Catch ex As Exception
            ErModule = "OpslagDN - FrmPrOpslag - FrmPrOpslag_Load" : ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmPrOpslag - CmdPrint_Click" : ErPres()
        End Try
    End Sub

    Private Sub CmdPdf_Click(sender As Object, e As EventArgs) Handles CmdPdf.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' For WgNr "012", the suggested name is "012Opslag.pdf", and the dialog opens in Pad.
            Using sfd As New SaveFileDialog With {.FileName = WgNr & "Opslag.pdf", .Filter = "PDF bestanden (*.PDF)|*.pdf", .InitialDirectory = Pad}
                If sfd.ShowDialog = DialogResult.OK Then
                    ErBnaam = sfd.FileName
                    report.Export(sfd.FileName)
                End If
            End Using
        Catch ex As Exception
            ErModule = "OpslagDN - FrmPrOpslag - CmdPdf_Click" : ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Close()
    End Sub

    Private Sub FrmPrOpslag_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Terug returns to FrmOpslag, but while the application is quitting nothing is shown
            ' again.
            If Not quitingApplication Then FrmOpslag.Show()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmPrOpslag - FrmPrOpslag_FormClosed" : ErPres()
        End Try
    End Sub
End Class
