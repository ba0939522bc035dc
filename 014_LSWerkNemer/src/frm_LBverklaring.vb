''' <summary>
''' Drukt een loonbelastingverklaring af (of maakt er een PDF van) met de gegevens van werkgever WG en werknemer
''' Emp: naam, adres, BSN, geboortedatum, datum in dienst en de loonheffingskorting (Emp(60), vanaf Emp(61)).
''' </summary>
Public Class frm_LBverklaring

    ''' <summary>
    ''' A new document is built on every call, so both Print and PDF use the current WG and Emp
    ''' values.
    ''' </summary>
    Private Function MaakVerklaring() As C1.C1Preview.C1PrintDocument
        Dim doc As New C1.C1Preview.C1PrintDocument
        Dim rf As New LogiSal.ReportFunctions
        Dim items As LogiSal.ReportLayOutItems = rf.GetReportDefaultItems
        doc.DocumentInfo.Title = "Loonbelastingverklaring " & EmpNr
        rf.SetReportMargins(doc, items)
        ' Set before the first text, so each block is placed below the previous one.
        items.positionToPreviousControl = True
        items.fontSize = 14
        items.fontBold = True
        rf.AddText(doc, items, "Opgaaf gegevens voor de loonheffingen")
        items.fontSize = 10
        rf.AddLegeRegel(doc, items, 1)
        rf.AddText(doc, items, "Werkgever")
        items.fontBold = False
        rf.AddText(doc, items, WG(1) & Environment.NewLine & WG(2) & " " & WG(3) & Environment.NewLine & WG(4) & " " & WG(5) & Environment.NewLine & "Loonheffingennummer: " & WG(12))
        rf.AddLegeRegel(doc, items, 1)
        items.fontBold = True
        rf.AddText(doc, items, "Werknemer")
        items.fontBold = False
        ' The outer Trim removes the space left over when Emp(2) is empty.
        rf.AddText(doc, items, "Naam: " & (Emp(1).Trim & " " & Emp(2)).Trim & Environment.NewLine &
                   "Adres: " & Emp(3) & " " & Emp(4) & ", " & Emp(5) & " " & Emp(6) & Environment.NewLine &
                   "Woonland: " & Emp(7) & Environment.NewLine & "Burgerservicenummer: " & Emp(9) & Environment.NewLine &
                   "Geboortedatum: " & Emp(10) & Environment.NewLine & "Datum in dienst: " & Emp(14))
        rf.AddLegeRegel(doc, items, 1)
        ' Only Emp(60) equal to "1" prints Ja with the start date Emp(61); any other value, empty
        ' included, prints Nee.
        rf.AddText(doc, items, "Loonheffingskorting toepassen: " & If(Emp(60) = "1", "Ja, met ingang van " & Emp(61), "Nee"))
        rf.AddLegeRegel(doc, items, 3)
        rf.AddText(doc, items, "Datum: ____________________        Handtekening werknemer: ____________________")
        Return doc
    End Function

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            ErBnaam = ""
            Fase = 0
            MaakVerklaring().PrintDialog()
        Catch ex As Exception
            ErModule = "Werknemer - frm_LBverklaring - cmd_Print_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            ErBnaam = ""
            Fase = 0
            sfd_Pdf.FileName = "LBverklaring" & EmpNr & ".pdf"
            If sfd_Pdf.ShowDialog() = DialogResult.OK Then
                ' ErBnaam holds the chosen path while the export runs.
                ErBnaam = sfd_Pdf.FileName
                MaakVerklaring().Export(sfd_Pdf.FileName)
            End If
        Catch ex As Exception
            ErModule = "Werknemer - frm_LBverklaring - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub
End Class
