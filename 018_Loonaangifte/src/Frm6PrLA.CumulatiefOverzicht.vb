Imports C1.C1Preview
Imports LogiSal.GeneralFunctions

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    Private Sub PrintCumlaTabelMatrix()

        Try
            ' Clearing ErBnaam and setting Fase before each stage leaves the last stage reached in
            ' those shared fields for ErPres if an exception is caught.
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 90

            Dim x As Integer, y As Integer
            Dim txt As RenderText
            Dim i As C1.C1Preview.RenderTable

            txt = New RenderText(CP)
            With txt
                ' prev.bottom places the caption 6mm under the element last added to CP.Body, so
                ' the caption must be added before its table, which then sits 1mm below it.
                .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Verticaal de aangiften en horizontaal de tijdvakken waarover."
            End With

            CP.Body.Children.Add(txt)

            i = New C1.C1Preview.RenderTable(CP)

            Dim aantalKol As Integer = 13
            Dim aantalRij As Integer = 15
            Dim rij As Integer = 0
            ' Bounds (15, 13) give 16 rows by 14 columns: row 0 holds headers, rows 1 to 13 one
            ' filing each and row 14 the column totals; row 15 stays empty and is never copied to
            ' the table.
            Dim tekst(aantalRij, aantalKol) As String


            tekst(0, 0) = "P"
            tekst(0, 1) = "1"
            tekst(0, 2) = "2"
            tekst(0, 3) = "3"
            tekst(0, 4) = "4"
            tekst(0, 5) = "5"
            tekst(0, 6) = "6"
            tekst(0, 7) = "7"
            tekst(0, 8) = "8"
            tekst(0, 9) = "9"
            tekst(0, 10) = "10"
            tekst(0, 11) = "11"
            tekst(0, 12) = "12"
            tekst(0, 13) = "13"

            Fase = 76

            ' Row x+1 holds filing x and column y+1 the amount paid over period y, taken from
            ' BetaaldPP(x, y); FormatNumber with 0 digits rounds and groups by the current
            ' culture, so 1234.56 becomes 1,235 under en-US.
            For x = 0 To 12
                rij += 1
                tekst(rij, 0) = (x + 1).ToString
                For y = 0 To 12
                    tekst(rij, y + 1) = FormatNumber(BetaaldPP(x, y), 0)
                Next
            Next

            Fase = 791
            Getal = 0
            rij += 1 ' rij = 14
            ' Each column total sums BetaaldPP over its first index with the second fixed at x,
            ' which is down column x+1 of the grid. Getal is reset for every column so totals
            ' don't carry over, and cell (14, 0) is left unset, so the totals row has no label.
            For x = 0 To 12
                Fase = 792
                Fase = 793
                Getal = 0
                For y = 0 To 12
                    Getal += BetaaldPP(y, x)
                Next
                Fase = 794
                ' ErBnaam holds the row being written, 14, so an error report can point to the
                ' totals row.
                ErBnaam = CStr(rij) : tekst(rij, x + 1) = FormatNumber(Getal, 0)
            Next

            With i
                Fase = 803
                .BreakAfter = C1.C1Preview.BreakEnum.Auto
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center

                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center

                ' Mid is 1-based, so this reads the 17th character of setting WG(40). Only a "1"
                ' there suppresses the gray header, and a string shorter than 17 characters yields
                ' an empty string and keeps the shading.
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = C1.C1Preview.Unit.Auto
                ' The narrow first column fits the period number; columns 1 to 13 take the 13
                ' periods.
                .Cols(0).Width = "6mm"
                For y = 1 To aantalKol
                    .Cols(y).Width = "13mm"
                Next


                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize

                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                ' Copies rows 0 to 14 (aantalRij - 1) across all 14 columns. The table is added to
                ' CP.Body only after this, so an exception earlier leaves the caption printed
                ' without a table.
                For rij = 0 To aantalRij - 1
                    For y = 0 To aantalKol
                        .Cells(rij, y).Text = tekst(rij, y)
                    Next
                Next
            End With
            CP.Body.Children.Add(i)
        Catch ex As Exception
            ' ErModule names the routine for ErPres; the exception is handled here, so the method
            ' returns normally.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelMatrix"
            ErPres()
        End Try
    End Sub

    Private Sub PrintCumlaTabelTotalen()

        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 90

            Dim x As Integer, y As Integer
            Dim txt As RenderText
            Dim i As C1.C1Preview.RenderTable

            txt = New RenderText(CP)
            With txt
                .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Totalen (excl Jaarcorrecties)."
            End With

            CP.Body.Children.Add(txt)

            i = New C1.C1Preview.RenderTable(CP)

            Dim aantalKol As Integer = 3
            Dim aantalRij As Integer = 14
            Dim rij As Integer = 0
            ' Bounds (14, 3) give a header row, 13 period rows and a grand-total row at 14, over a
            ' label column and three amount columns.
            Dim tekst(aantalRij, aantalKol) As String


            tekst(0, 0) = "Totalen"
            tekst(0, 1) = "TotTeBet"
            tekst(0, 2) = "Correcties"
            tekst(0, 3) = "TotGeneraal"

            Fase = 76

            For x = 0 To 12
                rij += 1
                ' Period x+1 is labelled by tijdVak(x + 1), while its amounts come from zero-based
                ' index x of ATotTeBet, Acorr and ATotGen.
                tekst(rij, 0) = tijdVak(x + 1)
                tekst(rij, 1) = FormatNumber(ATotTeBet(x), 0)
                tekst(rij, 2) = FormatNumber(Acorr(x), 0)
                tekst(rij, 3) = FormatNumber(ATotGen(x), 0)
            Next

            rij += 1 ' rij = 14
            ' The grand totals come from the separate TATotTeBet, TAcorr and TATotGen values, not
            ' from summing the rows above, and column 0 of this row stays blank.
            tekst(rij, 1) = FormatNumber(TATotTeBet, 0)
            tekst(rij, 2) = FormatNumber(TAcorr, 0)
            tekst(rij, 3) = FormatNumber(TATotGen, 0)

            With i
                Fase = 803
                .BreakAfter = C1.C1Preview.BreakEnum.Auto
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center

                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center

                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "30mm"
                For y = 1 To aantalKol
                    .Cols(y).Width = "22mm"
                Next


                .CellStyle.Padding.All = "1mm"

                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize

                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                ' Unlike the matrix, this loop runs to aantalRij inclusive, because row 14 is the
                ' last filled row here.
                For rij = 0 To aantalRij
                    For y = 0 To aantalKol
                        .Cells(rij, y).Text = tekst(rij, y)
                    Next
                Next
            End With
            CP.Body.Children.Add(i)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabeltotalen"
            ErPres()
        End Try
    End Sub

    Private Sub PrintCumlaTabelSpecLa()

        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 90

            Dim y As Integer
            Dim i As C1.C1Preview.RenderTable

            i = New C1.C1Preview.RenderTable(CP)

            ' The row count follows XLHlaatste, and XLHs is read from index 1: with XLHlaatste 3,
            ' rows 1 to 3 take XLHs(1) to XLHs(3). With 0, only the header row prints.
            Dim aantalRij As Integer = XLHlaatste
            Dim aantalKol As Integer = 0
            Dim rij As Integer = 0
            Dim tekst(aantalRij, aantalKol) As String


            ' No separate caption is added; the header cell carries the title, and the table keeps
            ' a 10mm gap from the previous element.
            tekst(0, 0) = "Specificatie van de aangiften"

            Fase = 76
            For y = 1 To XLHlaatste
                rij += 1
                tekst(rij, 0) = XLHs(y)
            Next

            With i
                Fase = 803
                .BreakAfter = C1.C1Preview.BreakEnum.Auto
                .X = "20mm"
                .Y = "prev.bottom + 10mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                ' Left alignment and a single 80mm column hold text lines rather than numbers.
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left


                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "80mm"
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                For rij = 0 To aantalRij
                    For y = 0 To aantalKol
                        .Cells(rij, y).Text = (tekst(rij, y))
                    Next
                Next
            End With
            CP.Body.Children.Add(i)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelSpecLA"
            ErPres()
        End Try
    End Sub

    Private Sub PrintCumlaTabelEindheffing()

        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 90

            Dim x As Integer, y As Integer
            Dim i As C1.C1Preview.RenderTable

            i = New C1.C1Preview.RenderTable(CP)

            Dim aantalKol As Integer = 4
            Dim aantalRij As Integer = 14
            Dim rij As Integer = 0
            ' Bounds (14, 4) give a header, 13 periods and a totals row, over a label column and
            ' four levy columns.
            Dim tekst(aantalRij, aantalKol) As String

            tekst(0, 0) = "Eindheffing"
            tekst(0, 1) = "Wkr"
            tekst(0, 2) = "BestelA"
            tekst(0, 3) = "Vut"
            tekst(0, 4) = "PublUitk"

            Fase = 76
            ' Only first index 0 of the two-dimensional EHwerk, EHGebrAuto, EHVUT and EHPublUitk
            ' arrays is read; the second index x selects period x+1.
            For x = 0 To 12
                rij += 1
                tekst(rij, 0) = tijdVak(x + 1)
                tekst(rij, 1) = FormatNumber(EHwerk(0, x), 0)
                tekst(rij, 2) = FormatNumber(EHGebrAuto(0, x), 0)
                tekst(rij, 3) = FormatNumber(EHVUT(0, x), 0)
                tekst(rij, 4) = FormatNumber(EHPublUitk(0, x), 0)
            Next

            ' Row 14 takes the separate ta totals and again leaves its label cell blank.
            rij += 1
            tekst(rij, 1) = FormatNumber(taEHwerk, 0)
            tekst(rij, 2) = FormatNumber(taEHGebrAuto, 0)
            tekst(rij, 3) = FormatNumber(taEHVUT, 0)
            tekst(rij, 4) = FormatNumber(taEHPublUitk, 0)

            With i
                .BreakAfter = C1.C1Preview.BreakEnum.Auto
                .X = "20mm"
                ' No caption precedes this table, so it sits 6mm under whatever was added last.
                .Y = "prev.bottom + 6mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center

                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "20mm"
                For y = 1 To aantalKol
                    .Cols(y).Width = "20mm"
                Next


                .CellStyle.Padding.All = "1mm"

                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize

                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                For rij = 0 To aantalRij
                    For y = 0 To aantalKol
                        .Cells(rij, y).Text = tekst(rij, y)
                    Next
                Next
            End With
            CP.Body.Children.Add(i)
        Catch ex As Exception
            ' The ErModule text differs per method, so ErPres can tell which table failed.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelEindheffing"
            ErPres()
        End Try
    End Sub
End Class
