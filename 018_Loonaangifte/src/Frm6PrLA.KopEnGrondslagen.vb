Imports LogiSal.GeneralFunctions
Imports LogiSal.Publiek
Imports LogiSal.GeneralFunctions2

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

#Region "Private Subs"
    ''' <summary>
    ''' Builds a 10-row, 3-column header table; column 0 holds labels, column 1 is an empty 5 mm
    ''' spacer and column 2 holds values, and rows that no branch fills stay blank.
    ''' </summary>
    Private Sub PrintKopTabel()
        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 0
            Dim tbl1 As New C1.C1Preview.RenderTable(CP)

            Dim x, y As Integer
            Dim rowMax As Integer = 9
            Dim colMax As Integer = 2
            Dim strTbl(rowMax, colMax) As String
            ' With JopBel set, only the title rows, employer, tax number and period are filled;
            ' the payment rows 6 to 9 get their labels only in the other case.
            If JopBel Then
                strTbl(1, 0) = "JAARLOONOPGAAF"
                strTbl(1, 2) = "BELASTINGDIENST"
            Else
                strTbl(1, 2) = "LOONAANGIFTE"
            End If
            Fase = 27
            strTbl(0, 1) = " "
            strTbl(2, 0) = " "
            strTbl(3, 0) = "Werkgever"
            Oude = Trim(WG(01))
            Oude2 = Trim(WG(35))
            ' A name in WG(35) longer than two characters takes priority over WG(01); a value of
            ' two characters or fewer keeps the WG(01) name.
            If Len(Oude2) > 2 Then Oude = Oude2
            strTbl(3, 2) = WgNr & " " + Oude
            strTbl(4, 0) = "Loonheffingen nr."
            strTbl(4, 2) = Lhnrtje
            If JopBel = False Then
                strTbl(6, 0) = "Betaalkenmerk"
                strTbl(6, 2) = BetKenmerk
                strTbl(7, 0) = "Bankrek belastingdienst Apeldoorn"
                strTbl(7, 2) = "Iban: " + IbanBeldienstNorm + " Bic: " + BicBeldienstNorm
                strTbl(8, 0) = "Vanaf G-rekening"
                strTbl(8, 2) = "Iban: " + IbanBeldienstGrek + " Bic: " + BicBeldienstGrek

                strTbl(9, 0) = "Betaling moet ontvangen zijn"
                strTbl(9, 2) = "uiterlijk 1 maand na datum einde tijdvak"
            End If
            Fase = 29
            Fase = 13
            ' If either bound is 0 the period row stays empty and row 9 keeps whatever text the
            ' JopBel branch gave it.
            If TA1 = 0 Or TA2 = 0 Then
            Else
                Fase = 20
                Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                Oude = "Geen tijdvak gevonden."
                ' Each date is read from Ber at the found index, from position p1 for p2 - p1
                ' characters; the pair is joined with " tm ", or the row shows the not-found
                ' message when either tag is missing.
                If Z1 > 0 And Z2 > 0 Then
                    Oude = Mid(Ber(Z1), p1, p2 - p1) & " tm " & Mid(Ber(Z2), p1, p2 - p1)
                End If
                strTbl(5, 0) = "Tijdvak"
                strTbl(5, 2) = Oude
                Fase = 211

                ' The due date is worked out only when the period end text passes isDatum;
                ' otherwise row 9 gets the fixed text.
                If Z2 > 0 AndAlso isDatum(Mid(Ber(Z2), p1, p2 - p1)) Then
                    Dim D1 As Date = CDatum(Mid(Ber(Z2), p1, p2 - p1), "00/00/0000")
                    Fase = 212
                    ' Monthly filers get exactly one month after the period end, and DateAdd moves
                    ' to the last valid day when the target month is shorter, so an end on the
                    ' 31st before a 30-day month gives the 30th.
                    If Strings.Left(WG(21), 1) = "1" Then ' maandelijks
                        D1 = DateAdd("m", 1, D1)
                    Else
                        ' Adding two months and then subtracting that date's day number lands on
                        ' the last day of the month after the period, for example a March period
                        ' end gives April 30.
                        D1 = D1.AddMonths(2)
                        D1 = D1.AddDays(-D1.Day)
                    End If
                    ' The SEPA debit date is five days before the due date.
                    Dim D2 As Date = D1.AddDays(-5)
                    SepaBetaalDd = D2.ToString("dd-MM-yyyy")

                    ' Fout is cleared first, so that only a value of 8 set after this point makes
                    ' row 9 fall back to the fixed text instead of the long date.
                    Fout = 0
                    Fase = 888
                    strTbl(9, 2) = FormatDateTime(D1, vbLongDate)
                    If Fout = 8 Then strTbl(9, 2) = "uiterlijk 1 maand na datum einde tijdvak"
                    Fase = 213
                Else
                    Fase = 214
                    strTbl(9, 2) = "uiterlijk 1 maand na datum einde tijdvak"
                End If

            End If
            ' A grid line width of 0mm, together with fixed 6 mm rows, gives a tight single-spaced
            ' block; the columns add up to 165 mm and start 20 mm from the left.
            With tbl1
                .X = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "70mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "90mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0mm", Color.Gray)

                For x = 0 To rowMax
                    .Rows(x).Height = "6mm"
                Next
                ' y walks the rows and x the columns here, the reverse of the row-height loop
                ' above, so strTbl(y, x) maps directly onto Cells(y, x).
                For y = 0 To rowMax
                    For x = 0 To colMax
                        .Cells(y, x).Text = strTbl(y, x)
                    Next
                Next
            End With
            CP.Body.Children.Add(tbl1)

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - PrintKopTabel"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds two bold 7-point lines at 20 mm from the left; the second uses "prev.bottom + 2mm" and
    ''' so must be added directly after the first.
    ''' </summary>
    Private Sub PrintCumlaKop()
        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 0

            Dim strTeksWerkgever As New C1.C1Preview.RenderText(CP)
            With strTeksWerkgever
                .Y = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Werkgever " & WgNaam
            End With
            CP.Body.Children.Add(strTeksWerkgever)

            Dim strTeksCumLa As New C1.C1Preview.RenderText(CP)
            With strTeksCumLa
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Cumulatieven van de gemaakte loonaangiften (niet van de boekingen) "
            End With
            CP.Body.Children.Add(strTeksCumLa)
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - PrintCumLa"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The total is looked up inside the &lt;CollectieveAangifte&gt; block, which is itself
    ''' searched between TA1 and TA2, so it is never taken from outside that block.
    ''' </summary>
    Private Sub PrintTabelTotaalTeBetalen()
        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 0
            Dim tbl1 As New C1.C1Preview.RenderTable(CP)

            Dim x, y As Integer
            Dim rowMax As Integer = 1
            Dim colMax As Integer = 1
            Dim strTbl(rowMax, colMax) As String
            strTbl(0, 0) = "Loonaangifte"
            strTbl(0, 1) = "Euro"

            strTbl(1, 0) = "Totaal all-in te betalen"
            Z1 = ZoekInX("<CollectieveAangifte>", TA1, TA2)
            Z2 = ZoekInX("</CollectieveAangifte>", TA1, TA2)

            Z3 = ZoekInX("<TotGen>", Z1, Z2)
            ' Val reads only the leading numeric part of the text and yields 0 when there is none,
            ' so a missing or empty value shows as 0.
            If Z3 > 0 Then
                strTbl(1, 1) = LogiSal.GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), p1, p2 - p1)), 0, False, False, False, 0)
                ETotTeBetalen = Mid(Ber(Z3), p1, p2 - p1)
            Else
                strTbl(1, 1) = "0"
                ETotTeBetalen = "0"
            End If

            With tbl1
                .Y = "prev.bottom + 10mm"
                .X = "20mm"
                ' The page break after this table makes the next added block start on a new page.
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                ' When the 17th character of WG(40) is "1", the header row stays white; otherwise
                ' it is shaded light gray.
                If Mid(WG(40), 17, 1) = "1" Then
                Else
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "70mm"
                .Cols(1).Width = "30mm"
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .Cells(1, 1).Style.FontBold = True
                For y = 0 To rowMax
                    For x = 0 To colMax
                        .Cells(y, x).Text = strTbl(y, x)
                    Next
                Next
            End With
            CP.Body.Children.Add(tbl1)
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - PrintTabelTotaalTeBetalen"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other routines, this one searches only between XrB and XrE, so the caller chooses
    ''' which collective block is shown.
    ''' </summary>
    Private Sub PrintTabelCollectiefGrondslagen(XrB As Integer, XrE As Integer)
        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            Fase = 0
            Dim tbl1 As New C1.C1Preview.RenderTable(CP)

            Dim x, y As Integer
            Dim rowMax As Integer = 1
            Dim colMax As Integer = 2
            Dim strTbl(rowMax, colMax) As String

            Z1 = ZoekInX("<CollectieveAangifte>", XrB, XrE)
            Z2 = ZoekInX("</CollectieveAangifte>", XrB, XrE)
            strTbl(0, 0) = "LnLbPh"
            strTbl(0, 1) = "LnSV"
            strTbl(0, 2) = "PrLnSectP"
            Fase = 72
            Z3 = ZoekInX("<TotLnLbPh>", Z1, Z2)
            ' A tag that is not found leaves its value cell empty; the header text above it is
            ' still printed.
            If Z3 > 0 Then
                strTbl(1, 0) = LogiSal.GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), p1, p2 - p1)), 0, False, False, False, 0)
            End If
            Z3 = ZoekInX("<TotLnSV>", Z1, Z2)
            If Z3 > 0 Then
                strTbl(1, 1) = LogiSal.GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), p1, p2 - p1)), 0, False, False, False, 0)
            End If

            Getal = 0
            ' Up to three <PrLnWgf> values are added up, with each search starting one entry after
            ' the previous hit; any fourth value is ignored. For example, 100 and 250 give 350.
            Z3 = ZoekInX("<PrLnWgf>", Z1, Z2)
            If Z3 > 0 Then
                Getal = Val(Mid(Ber(Z3), p1, p2 - p1))
                Z3 = ZoekInX("<PrLnWgf>", Z3 + 1, Z2)
                If Z3 > 0 Then
                    Getal = Getal + Val(Mid(Ber(Z3), p1, p2 - p1))
                    Z3 = ZoekInX("<PrLnWgf>", Z3 + 1, Z2)
                    If Z3 > 0 Then Getal = Getal + Val(Mid(Ber(Z3), p1, p2 - p1))
                End If
            End If
            ' A non-zero sum is shown under PrLnSectP. A sum of zero swaps the header to
            ' PrLnUFO and shows that value instead, or "0" when the tag is absent.
            If Getal <> 0 Then
                strTbl(1, 2) = LogiSal.GeneralFunctions.FormatNumber(Getal, 0, False, False, False, 0)
                strTbl(0, 2) = "PrLnSectP"
            Else
                strTbl(0, 2) = "PrLnUFO"
                Z3 = ZoekInX("<PrLnUFO>", Z1, Z2)
                If Z3 > 0 Then
                    strTbl(1, 2) = LogiSal.GeneralFunctions.FormatNumber(Val(Mid(Ber(Z3), p1, p2 - p1)), 0, False, False, False, 0)
                Else
                    strTbl(1, 2) = "0"
                End If
            End If

            With tbl1
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                ' All three columns are right-aligned so the amounts line up under their short
                ' headers.
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "20mm"
                .Cols(1).Width = "20mm"
                .Cols(2).Width = "20mm"
                If Mid(WG(40), 17, 1) = "1" Then
                Else
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                For y = 0 To rowMax
                    For x = 0 To colMax
                        .Cells(y, x).Text = strTbl(y, x)
                    Next
                Next
            End With
            CP.Body.Children.Add(tbl1)
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelCollectiefGrondslagen"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub


#End Region
End Class
