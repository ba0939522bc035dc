#Region "Imports"
Imports System.Reflection.Assembly
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports C1.C1Pdf
Imports LogiSal.CustomControls
Imports LogiSal.Data
Imports LogiSal.GeneralFunctions
Imports Loonaangifte.ModLA
#End Region

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

#Region "PrintTabelCorrectieTotalen"
    ''' <summary>
    ''' Prints a heading and a 4-by-8 table that compares the employer totals (Wg…) with the summed
    ''' employee totals (ET…), but only when at least one field differs by more than its tolerance.
    ''' </summary>
    Private Sub PrintTabelVerschillen()
        Try
            ' WG(40) is padded with ten spaces so that Mid always has a 19th character to read,
            ' even when the string is short; the table is skipped when that character is "2" and
            ' neither FataalFout nor VermoedFout is set.
            If Mid(WG(40) & Space(10), 19, 1) = "2" And FataalFout = False And VermoedFout = False Then Exit Sub
            ' Tweedekeer makes the rounding and the comparison run once; later calls reuse
            ' VerschilTell and do not truncate the ET totals again.
            If Tweedekeer = False Then
                ' Int rounds down to a whole number, so an ET total of 1234.8 becomes 1234, and
                ' -3.5 becomes -4; the comparison and the printed row both use these truncated
                ' values.
                ETIngLbPh = Int(ETIngLbPh)
                ETPrWaoAof = Int(ETPrWaoAof)
                ETPrWgaWhk = Int(ETPrWgaWhk)
                ETPrAwf = Int(ETPrAwf)
                ETPrWgf = Int(ETPrWgf)
                ETBijdrZvw = Int(ETBijdrZvw)
                ETWghZvw = Int(ETWghZvw)

                VerschilTell = False
                ' A difference of exactly 1 is tolerated; for example, employer 1236 against
                ' employees 1234 gives 2, which is more than 1 and sets VerschilTell.
                If Math.Abs(ETIngLbPh - WgIngLbPh) > 1 Then VerschilTell = True
                If Math.Abs(ETPrWaoAof - WgPrWaoAof) > 1 Then VerschilTell = True
                If Math.Abs(ETPrWgaWhk - WgPrWgaWhk) > 1 Then VerschilTell = True
                If Math.Abs(ETPrAwf - WgPrAwf) > 1 Then VerschilTell = True
                ' Wgf is the only field with a tolerance of 2, so a difference of 2 passes here
                ' and a difference of 3 is flagged.
                If Math.Abs(ETPrWgf - WgPrWgf) > 2 Then VerschilTell = True
                If Math.Abs(ETBijdrZvw - WgBijdrZvw) > 1 Then VerschilTell = True
                If Math.Abs(ETWghZvw - WgWghZvw) > 1 Then VerschilTell = True
                Tweedekeer = True
            End If

            ' Output needs a difference and JopBel to be False; when it prints, TellingFout is
            ' set, and otherwise the method leaves before any table is built.
            If VerschilTell = True And JopBel = False Then
                TellingFout = True
                Dim tekst As New C1.C1Preview.RenderText(CP)
                With tekst
                    .Y = "prev.bottom + 10mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    .Text = "FOUT: Totaal van de werknemers wijkt af van Werkgever:"
                End With
                CP.Body.Children.Add(tekst)
            Else
                Exit Sub
            End If

            Dim tab2 As New C1.C1Preview.RenderTable(CP)
            Dim xm As Integer = 3, xn As Integer = 7
            ' VB array bounds are upper bounds, so (3, 7) gives 4 rows (header, employer,
            ' employees, difference) and 8 columns (description plus seven fields).
            Dim PrintArr(xm, xn) As String
            PrintArr(0, 0) = "Omschrijving"
            PrintArr(0, 1) = "IngLbPh"
            PrintArr(0, 2) = "PrWaoAof"
            PrintArr(0, 3) = "PrWhk"
            PrintArr(0, 4) = "PrAWF"
            PrintArr(0, 5) = "Wgf"
            PrintArr(0, 6) = "BijdrZvw"
            PrintArr(0, 7) = "WghZvw"
            PrintArr(1, 0) = "Werkgever"
            PrintArr(2, 0) = "Werknemers"
            PrintArr(3, 0) = "Verschil"
            PrintArr(1, 1) = DoubleToString(WgIngLbPh)
            PrintArr(1, 2) = DoubleToString(WgPrWaoAof)
            PrintArr(1, 3) = DoubleToString(WgPrWgaWhk)
            PrintArr(1, 4) = DoubleToString(WgPrAwf)
            PrintArr(1, 5) = DoubleToString(WgPrWgf)
            PrintArr(1, 6) = DoubleToString(WgBijdrZvw)
            PrintArr(1, 7) = DoubleToString(WgWghZvw)
            PrintArr(2, 1) = DoubleToString(ETIngLbPh)
            PrintArr(2, 2) = DoubleToString(ETPrWaoAof)
            PrintArr(2, 3) = DoubleToString(ETPrWgaWhk)
            PrintArr(2, 4) = DoubleToString(ETPrAwf)
            PrintArr(2, 5) = DoubleToString(ETPrWgf)
            PrintArr(2, 6) = DoubleToString(ETBijdrZvw)
            PrintArr(2, 7) = DoubleToString(ETWghZvw)
            ' The difference row shows the absolute value, so the sign is lost; employer 100
            ' against employees 103 prints 3, the same as 103 against 100.
            PrintArr(3, 1) = DoubleToString(Math.Abs(WgIngLbPh - ETIngLbPh))
            PrintArr(3, 2) = DoubleToString(Math.Abs(WgPrWaoAof - ETPrWaoAof))
            PrintArr(3, 3) = DoubleToString(Math.Abs(WgPrWgaWhk - ETPrWgaWhk))
            PrintArr(3, 4) = DoubleToString(Math.Abs(WgPrAwf - ETPrAwf))
            PrintArr(3, 5) = DoubleToString(Math.Abs(WgPrWgf - ETPrWgf))
            PrintArr(3, 6) = DoubleToString(Math.Abs(WgBijdrZvw - ETBijdrZvw))
            PrintArr(3, 7) = DoubleToString(Math.Abs(WgWghZvw - ETWghZvw))

            Oude = "FouteBoel"
            With tab2
                .BreakAfter = 3
                .X = "20mm"
                .Y = "prev.bottom + 1mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ' Mid returns an empty string when WG(40) is shorter than 17 characters, which
                ' also counts as not "1", so the header row is then shaded gray.
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "25mm"
                For i = 1 To xn
                    .Cols(i).Width = "17mm"
                Next
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                ' Marks row 0 as a page header, so the column titles repeat when the table runs
                ' over a page break.
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                ' The cells are filled by index from PrintArr, so the array bounds xm and xn set
                ' how many rows and columns the table gets.
                For I = 0 To xm
                    For j = 0 To xn
                        .Cells(I, j).Text = PrintArr(I, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(tab2)

        Catch ex As Exception
            ' ErModule names this method for ErPres, which is called instead of letting the
            ' exception leave the print run.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelVerschillen"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Prints the collected error messages from PrFouten as a one-column table under a bold header
    ''' row.
    ''' </summary>
    Private Sub PrintTabelFoutmeldingen()
        Try
            ' Fase is raised step by step through the method, so its value marks the last step
            ' reached before any exception.
            Fase = 3
            ' With no messages (Pft is 0) nothing is printed, not even the header row.
            If Pft = 0 Then Exit Sub
            Fase = 5
            Dim tab As New C1.C1Preview.RenderTable(CP)
            Fase = 7
            Dim PftE As Integer = Pft
            Dim I As Integer = 0

            Fase = 9
            With tab
                .BreakAfter = 3
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "180mm"
                ' The grid lines are 0pt wide, so this table shows no cell borders, unlike the
                ' other tables.
                .Style.GridLines.All = New C1.C1Preview.LineDef("0pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Fase = 124
                .Cells(0, 0).Text = "Foutmeldingen (het nummer links is het werknemernummer):"
                ' At most 100 messages are printed; with Pft at 250, only PrFouten(1) to
                ' PrFouten(100) appear, in 101 rows counting the header.
                If PftE > 100 Then PftE = 100
                For I = 1 To PftE
                    ' PrFouten is read from index 1, since row 0 holds the header text.
                    .Cells(I, 0).Text = PrFouten(I)
                Next
            End With
            Fase = 125
            Fase = 135
            CP.Body.Children.Add(tab)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelFoutmeldingen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Counts the correction blocks in the return, prints the totals-excluding-corrections table
    ''' first, and then lists each correction's period start, period end and amount.
    ''' </summary>
    Private Sub PrintTabelCorrectieTotalen()
        Try
            Fase = 0
            ErBnaam = ""
            Dim X As Integer
            Dim TeltCor As Integer
            TeltCor = 0
            X = 0
            Fase = 6
            ' The first pass only counts, because TeltCor is needed to size PrintArr before any
            ' row can be filled.
            Do
                Z3 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", X, Z2)
                If Z3 > 0 Then TeltCor += 1
                ' Each search starts one past the last hit, and the loop ends when ZoekInX returns
                ' zero or less.
                X = Z3 + 1
            Loop Until Z3 <= 0

            Fase = 11
            If TeltCor > 0 Then
                Fase = 15
                ' Called before the heading is added, so the table of totals without corrections
                ' appears above the correction list.
                PrintTabelTotaalExclCorr()
                Fase = 19
                Dim tekst As New C1.C1Preview.RenderText(CP)
                With tekst
                    .Y = "prev.bottom + 10mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    .Text = "Totaalbedragen van de in deze aangifte opgenomen correcties:"
                End With
                CP.Body.Children.Add(tekst)

                Fase = 21
                Dim tab As New C1.C1Preview.RenderTable(CP)

                ' With two correction blocks, TeltCor is 2 and PrintArr(2, 2) gives 3 rows: the
                ' header plus one row per block.
                Dim xm As Integer = TeltCor
                Fase = 27
                Dim xn As Integer = 2
                Dim PrintArr(xm, xn) As String
                Fase = 30
                PrintArr(0, 0) = "Tijdvak van"
                PrintArr(0, 1) = "Tijdvak t/m"
                PrintArr(0, 2) = "Euro"
                Dim TellVullen As Integer = 0
                ' The fill pass starts from Z1, and every tag search inside it is bounded by Z2.
                X = Z1

                Do
                    'SaldoCorrectiesVoorgaandTijdvak
                    Fase = 41
                    Z3 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", X, Z2)
                    If Z3 > 0 Then
                        'DatAanvTv
                        Z4 = ZoekInX("<DatAanvTv>", Z3, Z2)
                        If Z3 > 0 Then
                            ' TellVullen moves to the next row for each block found, so rows 1 to
                            ' TeltCor are filled in the order they appear in the document.
                            TellVullen += 1
                            ' Mid takes P2 - P1 characters of Ber(Z4), starting at position P1.
                            If Z4 > 0 Then PrintArr(TellVullen, 0) = Mid(Ber(Z4), P1, P2 - P1)
                        End If
                        'DatEindTv
                        Z4 = ZoekInX("<DatEindTv>", Z3, Z2)
                        ' The end date and the amount are searched from the same block start Z3,
                        ' so they land in the same row as the start date.
                        If Z4 > 0 Then PrintArr(TellVullen, 1) = Mid(Ber(Z4), P1, P2 - P1)
                        'Saldo
                        Z4 = ZoekInX("<Saldo>", Z3, Z2)
                        If Z4 > 0 Then PrintArr(TellVullen, 2) = Mid(Ber(Z4), P1, P2 - P1)
                    End If
                    X = Z3 + 1
                Loop Until Z3 <= 0

                Fase = 63
                With tab
                    .BreakAfter = 3
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                    .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                    .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                    .CellStyle.Padding.All = "1mm"
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                    .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                    .Width = C1.C1Preview.Unit.Auto
                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "30mm"
                    .Cols(2).Width = "20mm"
                    .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                    .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                    ' X is reused here as the row index; the search passes that used it are
                    ' already finished.
                    For X = 0 To xm
                        For Y = 0 To xn
                            .Cells(X, Y).Text = PrintArr(X, Y)
                        Next
                    Next
                End With
                CP.Body.Children.Add(tab)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelCorrectieTotalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-row table whose only value is the amount found under &lt;TotTeBet&gt; between
    ''' Z1 and Z2.
    ''' </summary>
    Private Sub PrintTabelTotaalExclCorr()
        Try
            ErBnaam = ""
            Fase = 0
            Dim tab As New C1.C1Preview.RenderTable(CP)

            Fase = 3
            Dim xm As Integer = 1
            Dim xn As Integer = 1
            Fase = 7
            Dim PrintArr(xm, xn) As String

            PrintArr(0, 0) = "Totalen dit tijdvak"
            PrintArr(0, 1) = "Euro"
            PrintArr(1, 0) = "Totaal exclusief correcties"


            Fase = 12
            Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
            ' Val reads the leading number and stops at the first character that is not numeric,
            ' so "1234abc" gives 1234 and an empty string gives 0; when the tag is not found, the
            ' cell is left unset.
            If Z3 > 0 Then PrintArr(1, 1) = LogiSal.GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 0, False, False, False, 0)
            Fase = 16
            With tab
                .BreakAfter = 3
                .X = "20mm"
                ' The 7mm gap places this table below whatever was added before it, which is ahead
                ' of the correction heading in PrintTabelCorrectieTotalen.
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "60mm"
                .Cols(1).Width = "20mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                For X = 0 To xm
                    For y = 0 To xn
                        .Cells(X, y).Text = PrintArr(X, y)
                    Next
                Next
            End With
            CP.Body.Children.Add(tab)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelTotaalExclCorr"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Collects every withdrawal block between XrB and Xre, keeping its PersNr and NumIV in slot 0
    ''' of IntrekP and IntrekN, and prints them as a two-column table.
    ''' </summary>
    Private Sub PrintTabelIntrekkingen(ByVal XrB As Integer, ByVal Xre As Integer)
        Try
            ' When JopBel is set, nothing is collected, so IntrekTeller(0) keeps its previous
            ' value.
            If JopBel = True Then
                Exit Sub
            End If
            Dim X As Integer
            ' The counter is reset on each call, so an earlier run's entries are overwritten
            ' rather than added to.
            IntrekTeller(0) = 0
            ' Co2 is shared state, and it bounds the opening and closing tag searches to Xre.
            Co2 = Xre
            X = XrB
            Do

                'grens
                Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", X, Co2)
                ' The closing tag is searched from the opening position, so Z1 to Z2 bounds the
                ' PersNr and NumIV searches to one block.
                Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)
                If Z1 > 0 And Z2 > 0 Then
                    Fase = 710
                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                    If Z3 > 0 Then
                        ' The counter is increased only when a PersNr is found, and that count
                        ' becomes the row number in the printed table.
                        IntrekTeller(0) += 1

                        IntrekP(0, IntrekTeller(0)) = Mid(Ber(Z3), P1, P2 - P1)

                    End If
                    Z3 = ZoekInX("<NumIV>", Z1, Z2)
                    If Z3 > 0 Then

                        IntrekN(0, IntrekTeller(0)) = Mid(Ber(Z3), P1, P2 - P1)
                    End If
                End If
                ' The next search resumes just past the closing tag; the loop ends once no opening
                ' tag is found.
                X = Z2 + 1
            Loop Until Z1 <= 0
            ' When no withdrawals were found, neither the heading nor the table is added.
            If IntrekTeller(0) > 0 Then
                Dim tekst As New C1.C1Preview.RenderText(CP)
                With tekst
                    .Y = "prev.bottom + 10mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    .Text = "Intrekkingen in dit (correctie)tijdvak:"
                End With
                CP.Body.Children.Add(tekst)

                Dim tab2 As New C1.C1Preview.RenderTable(CP)
                ' xm equals the count, so the array holds the header row plus one row for each
                ' withdrawal.
                Dim xm As Integer = IntrekTeller(0), xn As Integer = 1
                Dim PrintArr(xm, xn) As String
                PrintArr(0, 0) = "PersNr"
                PrintArr(0, 1) = "NumIV"

                ' Copies the stored values from index 1 upward, because index 0 of the second
                ' dimension is never filled by the scan.
                For i = 1 To IntrekTeller(0)
                    PrintArr(i, 0) = IntrekP(0, i)
                    PrintArr(i, 1) = IntrekN(0, i)
                Next
                With tab2
                    .BreakAfter = 3
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                    .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                    If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                    .Width = C1.C1Preview.Unit.Auto
                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "30mm"
                    .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                    .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page

                    For X = 0 To xm
                        For Y = 0 To xn
                            .Cells(X, Y).Text = PrintArr(X, Y)
                        Next
                    Next
                End With
                CP.Body.Children.Add(tab2)
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelIntrekkingen"
            ErPres()
        End Try
    End Sub
#End Region

End Class
