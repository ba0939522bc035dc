Imports LogiSal.GeneralFunctions
Imports C1.C1Preview
Imports LogiSal.CrystalPrint
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Math
Imports LogiSal.C1ReportHelper
Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' XrB and XrE bound the Ber lines that are searched. The section is first located inside them
    ''' as Z1..Z2, and every later search stays within that range. A cell shows the value found, or
    ''' "0" when its tag is absent.
    ''' </summary>
    Private Sub PrintTabelCollectiefLoonheffingen(ByVal XrB As Integer, ByVal XrE As Integer)
        Try
            ErBnaam = ""
            ' Fase is reassigned at each stage, so it records how far the routine has got when an
            ' error reaches the handler.
            Fase = 90
            Z1 = ZoekInX("<CollectieveAangifte>", XrB, XrE)
            Z2 = ZoekInX("</CollectieveAangifte>", XrB, XrE)
            Dim TabCumla As New C1.C1Preview.RenderTable(CP)
            Dim Rijen As Integer = 1
            Dim Kolom As Integer = 7
            ' VB array bounds are upper bounds, so Tabel(1, 7) holds 2 rows (header and values) by
            ' 8 columns.
            Dim Tabel(Rijen, Kolom) As String

            Tabel(0, 0) = "IngLbPh"
            Tabel(0, 1) = "PrWaoAof"
            Tabel(0, 2) = "PrWhk"
            Tabel(0, 3) = "PrAwf"
            Tabel(0, 4) = "SectPr"
            Tabel(0, 5) = "WghZvw"
            Tabel(0, 6) = "ZvwBy"
            Tabel(0, 7) = "Totaal"

            Fase = 76
            Z3 = ZoekInX("<IngLbPh>", Z1, Z2)
            If Z3 > 0 Then
                ' Z3 is the matching Ber line. The value is cut from it between positions P1 and
                ' P2, parsed with Val and printed with no decimals and no digit grouping, so
                ' 1234.6 prints as "1235".
                Tabel(1, 0) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                ' The unrounded parsed value is stored, not the printed text.
                If JeBentInPrintCorr = False Then WgIngLbPh = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                Tabel(1, 0) = "0"
            End If

            Z3 = ZoekInX("<PrWAOAof>", Z1, Z2)
            If Z3 > 0 Then
                Tabel(1, 1) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If JeBentInPrintCorr = False Then WgPrWaoAof = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                Tabel(1, 1) = "0"
            End If

            Z3 = ZoekInX("<TotPrGediffWhk>", Z1, Z2)
            If Z3 > 0 Then
                Tabel(1, 2) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If JeBentInPrintCorr = False Then WgPrWgaWhk = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                Tabel(1, 2) = "0"
            End If

            Z3 = ZoekInX("<PrAWF>", Z1, Z2)
            If Z3 > 0 Then
                Tabel(1, 3) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If JeBentInPrintCorr = False Then WgPrAwf = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                Tabel(1, 3) = "0"
            End If

            Fase = 78
            Getal = 0
            Dim i As Integer = Z1 + 1
            Do
                Z3 = ZoekInX("<PrWgf>", i, Z2)
                If Z3 > 0 Then
                    Getal += Val(Mid(Ber(Z3), P1, P2 - P1))
                End If
                i = Z3 + 1
            Loop Until Z3 = 0

            ' The sum is stored even when it is 0, which is the case when no <PrWgf> line exists.
            If JeBentInPrintCorr = False Then WgPrWgf = Getal
            Fase = 781
            ' If the sum is zero, the code falls back to <PrUFO> and renames the column header to
            ' match. The PrUFO value is printed but is not stored in any Wg total.
            If Getal <> 0 Then
                Tabel(1, 4) = FormatNumber(Getal, 0, False, False, False, 0)
            Else
                Z3 = ZoekInX("<PrUFO>", Z1, Z2)
                If Z3 > 0 Then
                    Tabel(0, 4) = "PrUFO"
                    Tabel(1, 4) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                Else
                    Tabel(1, 4) = "0"
                End If
            End If

            Fase = 79
            Z3 = ZoekInX("<TotWghZvw>", Z1, Z2)
            If Z3 > 0 Then
                Tabel(1, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If JeBentInPrintCorr = False Then WgWghZvw = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                Tabel(1, 5) = "0"
            End If
            Fase = 80
            Z3 = ZoekInX("<IngBijdrZvw>", Z1, Z2)
            If Z3 > 0 Then
                Tabel(1, 6) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
                If JeBentInPrintCorr = False Then WgBijdrZvw = Val(Mid(Ber(Z3), P1, P2 - P1))
            Else
                Tabel(1, 6) = "0"
            End If
            Getal = 0
            Fase = 89
            ' There is no "0" fallback here, so without <TotTeBet> the total cell stays empty.
            ' This value is not stored in any Wg total.
            Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
            If Z3 > 0 Then
                Tabel(1, 7) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            End If

            With TabCumla
                .BreakAfter = 3
                .X = "20mm"
                .Y = "prev.bottom + 10mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                ' The header row is shaded grey unless character 17 of WG(40) is "1". All four
                ' tables use the same test.
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray

                End If
                .Width = Unit.Auto
                ' Eight columns of 20mm each make the table 160mm wide, starting 20mm from the
                ' left margin.
                For Kk As Integer = 0 To Kolom
                    .Cols(Kk).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSize
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                For j As Integer = 0 To Rijen
                    For i = 0 To Kolom
                        .Cells(j, i).Text = Tabel(j, i)
                    Next
                Next
            End With
            ' Once appended, this table becomes the "prev" element that the next table is
            ' positioned below.
            CP.Body.Children.Add(TabCumla)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelCollectiefLoonheffingen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one row per employee flagged in EmpsDone, between a header row and a final totals
    ''' row. Amounts are shown with two decimals.
    ''' </summary>
    Private Sub PrintCumlaTabelCumulatievenPerWerkn()
        Try
            Dim TotAantWkn As Integer
            ErBnaam = ""
            Fase = 90
            Dim TabCumla As New C1.C1Preview.RenderTable(CP)
            Dim Rijen As Integer = 1
            Dim Kolom As Integer = 7

            Dim i As Integer
            ' The first pass only counts flagged employees so the array can be sized. Rijen =
            ' count + 1 gives rows 0..count+1, so 3 employees produce 5 rows.
            For i = 1 To 9999
                If EmpsDone(i) Then TotAantWkn += 1
            Next
            Rijen = TotAantWkn + 1
            ' TotAantWkn is reset so it can serve as the row index in the second pass. That pass
            ' visits employees in the same order as the count, so the rows line up.
            TotAantWkn = 0
            Dim Tabel(Rijen, Kolom) As String
            Tabel(0, 0) = "Totalen p wn"
            Tabel(0, 1) = "IngLbPh"
            Tabel(0, 2) = "PrWaoAof"
            Tabel(0, 3) = "PrWhk"
            Tabel(0, 4) = "PrAwf"
            Tabel(0, 5) = "SectPr"
            Tabel(0, 6) = "Zvw-beiden"
            Tabel(0, 7) = "HefLoon"

            Fase = 76
            Dim j As Integer
            For i = 1 To 9999
                If EmpsDone(i) Then
                    TotAantWkn += 1
                    Oude = ""
                    ' The name is found by matching EmpDex entries 1..EmpLaatste against the
                    ' employee number i. If nothing matches, the name cell stays empty.
                    For j = 1 To EmpLaatste
                        If ConvertToInt32(EmpDex(j)) = i Then
                            Oude = Naamdex(j).Trim
                            ' Names longer than 33 characters are cut to their first 32
                            ' characters.
                            If Oude.Length > 33 Then Oude = Oude.Substring(0, 32)
                            Exit For
                        End If
                    Next
                    Tabel(TotAantWkn, 0) = Oude

                    ' The per-employee arrays are indexed by the employee number i, with first
                    ' index 1 and last index 0. PrWgf takes one extra 0 index.
                    Tabel(TotAantWkn, 1) = FormatNumber(IngLbPh(1, i, 0), 2, False, False, False, 0)
                    Tabel(TotAantWkn, 2) = FormatNumber(PrWAOAof(1, i, 0), 2, False, False, False, 0)
                    Tabel(TotAantWkn, 3) = FormatNumber(PrWgaWhk(1, i, 0), 2, False, False, False, 0)
                    Tabel(TotAantWkn, 4) = FormatNumber(PrAwf(1, i, 0), 2, False, False, False, 0)
                    Tabel(TotAantWkn, 5) = FormatNumber(PrWgf(1, i, 0, 0), 2, False, False, False, 0)
                    ' The Zvw column is computed here as WghZvw plus BijdrZvw for the employee.
                    Tabel(TotAantWkn, 6) = FormatNumber((WghZvw(1, i, 0) + BijdrZvw(1, i, 0)), 2, False, False, False, 0)
                    Tabel(TotAantWkn, 7) = FormatNumber(LnLbPh(1, i, 0), 2, False, False, False, 0)
                End If
            Next

            ' After the loop TotAantWkn equals the first-pass count, so this increment lands on
            ' the last row, Rijen. That row's name cell stays empty, and its totals come from the
            ' E fields rather than from adding up the rows above.
            TotAantWkn += 1
            Tabel(TotAantWkn, 1) = FormatNumber(Einglbph, 2, False, False, False, 0)
            Tabel(TotAantWkn, 2) = FormatNumber(Eprwaoaof, 2, False, False, False, 0)
            Tabel(TotAantWkn, 3) = FormatNumber(Eprwgawhk, 2, False, False, False, 0)
            Tabel(TotAantWkn, 4) = FormatNumber(Eprawf, 2, False, False, False, 0)
            Tabel(TotAantWkn, 5) = FormatNumber(Eprwgf, 2, False, False, False, 0)
            Tabel(TotAantWkn, 6) = FormatNumber(Ezvwbeiden, 2, False, False, False, 0)
            Tabel(TotAantWkn, 7) = FormatNumber(Elnlbph, 2, False, False, False, 0)
            With TabCumla
                .BreakAfter = 3
                .X = "20mm"
                .Y = "prev.bottom + 6mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .Width = Unit.Auto
                ' The name column is 44mm wide and left-aligned. The seven amount columns are 17mm
                ' each.
                .Cols(0).Width = "44mm"
                For Kk As Integer = 1 To Kolom
                    .Cols(Kk).Width = "17mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSize
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                For i = 0 To Rijen
                    For j = 0 To Kolom
                        .Cells(i, j).Text = Tabel(i, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(TabCumla)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelCumulatievenPerWerkn"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one row per period from 13-element lists, followed by a totals row. Amounts are
    ''' rounded to whole numbers.
    ''' </summary>
    Private Sub PrintCumlaTabelTotalenPerSoort()
        Try
            ErBnaam = ""
            Fase = 90
            Dim TabCumla As New C1.C1Preview.RenderTable(CP)
            ' 14 rows: the header, 13 period rows (1..13) and the totals row at index 14.
            Dim Rijen As Integer = 14
            Dim Kolom As Integer = 8

            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            k = 0
            Dim Tabel(Rijen, Kolom) As String
            Tabel(0, 0) = "Totalen p soort"
            Tabel(0, 1) = "IngLbPh"
            Tabel(0, 2) = "PrWaoAof"
            Tabel(0, 3) = "PrWhk"
            Tabel(0, 4) = "PrAwf"
            Tabel(0, 5) = "SectPr"
            Tabel(0, 6) = "BijdrZvw"
            Tabel(0, 7) = "HefLoon"
            Tabel(0, 8) = "TotZvw"

            Fase = 76
            ' List index i goes to table row i + 1 with the period label tijdVak(i + 1), so labels
            ' 1..13 sit beside list items 0..12.
            For i = 0 To 12
                k += 1
                Tabel(k, 0) = tijdVak(i + 1)
                Tabel(k, 1) = FormatNumber(Ainglbph.Item(i), 0, False, False, False, 0)
                Tabel(k, 2) = FormatNumber(Aprwaoaof.Item(i), 0, False, False, False, 0)
                Tabel(k, 3) = FormatNumber(Aprwgawhk.Item(i), 0, False, False, False, 0)
                Tabel(k, 4) = FormatNumber(Aprawf.Item(i), 0, False, False, False, 0)
                Tabel(k, 5) = FormatNumber(Aprwgf.Item(i), 0, False, False, False, 0)
                Tabel(k, 6) = FormatNumber(AIngBijdrZvw.Item(i), 0, False, False, False, 0)
                Tabel(k, 7) = FormatNumber(ATotLnLbPh.Item(i), 0, False, False, False, 0)
                ' TotZvw is computed rather than read: ATotWghZvw plus AIngBijdrZvw for the
                ' period. The totals row does the same with the TA fields.
                Tabel(k, 8) = FormatNumber(ATotWghZvw.Item(i) + AIngBijdrZvw.Item(i), 0, False, False, False, 0)
            Next

            k += 1
            Tabel(k, 1) = FormatNumber(TAinglbph, 0, False, False, False, 0)
            Tabel(k, 2) = FormatNumber(TAprwaoaof, 0, False, False, False, 0)
            Tabel(k, 3) = FormatNumber(TAprwgawhk, 0, False, False, False, 0)
            Tabel(k, 4) = FormatNumber(TAprawf, 0, False, False, False, 0)
            Tabel(k, 5) = FormatNumber(TAprwgf, 0, False, False, False, 0)
            Tabel(k, 6) = FormatNumber(TAIngBijdrZvw, 0, False, False, False, 0)
            Tabel(k, 7) = FormatNumber(TATotLnLbPh, 0, False, False, False, 0)
            Tabel(k, 8) = FormatNumber(TATotWghZvw + TAIngBijdrZvw, 0, False, False, False, 0)

            With TabCumla
                .BreakAfter = 3
                .X = "20mm"
                .Y = "prev.bottom + 6mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray

                End If
                .Width = Unit.Auto
                .Cols(0).Width = "20mm"
                For Kk As Integer = 1 To Kolom
                    .Cols(Kk).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSize
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                For i = 0 To Rijen
                    For j = 0 To Kolom
                        .Cells(i, j).Text = Tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(TabCumla)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelTotalenPerSoort"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same layout as the per-period totals table, but for subsidies and deductions: 13
    ''' period rows and a totals row. Any cell not filled below stays empty.
    ''' </summary>
    Private Sub PrintCumlaTabelAfdrachtverminderingen()
        Try
            ErBnaam = ""
            Fase = 90
            Dim TabCumla As New C1.C1Preview.RenderTable(CP)
            Dim Rijen As Integer = 14
            Dim Kolom As Integer = 8

            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            k = 0
            Dim Tabel(Rijen, Kolom) As String
            Tabel(0, 0) = "Subsidies"
            Tabel(0, 1) = "PkAgh"
            Tabel(0, 2) = "PkJong"
            Tabel(0, 3) = "Pk50"
            Tabel(0, 4) = "ArboNP"
            Tabel(0, 5) = "Zeev"
            Tabel(0, 6) = "Vrij(ond)"
            Tabel(0, 7) = "Speur"

            Fase = 76
            For i = 0 To 12
                k += 1
                Tabel(k, 0) = tijdVak(i + 1)
                Tabel(k, 1) = FormatNumber(ApkAgh.Item(i), 0, False, False, False, 0)
                Tabel(k, 2) = FormatNumber(ApkJong.Item(i), 0, False, False, False, 0)
                Tabel(k, 3) = FormatNumber(ApkNw.Item(i), 0, False, False, False, 0)
                ' The AV arrays and VrlAVSO are two-dimensional. They are read with first index 0
                ' and the period as the second index, unlike the lists used above.
                Tabel(k, 4) = FormatNumber(AVArboNP(0, i), 0, False, False, False, 0)
                Tabel(k, 5) = FormatNumber(AVZeev(0, i), 0, False, False, False, 0)
                Tabel(k, 7) = FormatNumber(VrlAVSO(0, i), 0, False, False, False, 0)
            Next

            k += 1
            Tabel(k, 1) = FormatNumber(TAPkAgh, 0, False, False, False, 0)
            Tabel(k, 2) = FormatNumber(TAPkoud, 0, False, False, False, 0)
            Tabel(k, 3) = FormatNumber(TAPkNw, 0, False, False, False, 0)
            Tabel(k, 4) = FormatNumber(taAVArboNP, 0, False, False, False, 0)
            Tabel(k, 5) = FormatNumber(taAVZeev, 0, False, False, False, 0)
            Tabel(k, 7) = FormatNumber(taVrlAVSO, 0, False, False, False, 0)

            With TabCumla
                .BreakAfter = 3
                .X = "20mm"
                .Y = "prev.bottom + 6mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray

                End If
                .Width = Unit.Auto
                .Cols(0).Width = "20mm"
                For Kk As Integer = 1 To Kolom
                    .Cols(Kk).Width = "20mm"
                Next
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSize
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                For i = 0 To Rijen
                    For j = 0 To Kolom
                        .Cells(i, j).Text = Tabel(i, j)
                    Next
                Next
            End With

            ' Like the other tables, this one is placed 6mm below whatever was last added to
            ' CP.Body.
            CP.Body.Children.Add(TabCumla)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintCumlaTabelAfdrachtverminderingen"
            ErPres()
        End Try
    End Sub
End Class
