Imports System.Drawing.Printing
Imports C1.C1Preview
Imports C1.C1Report
Imports LogiSal
Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts an OLE colour integer to a .NET Color with ColorTranslator.FromOle and fills a 100
    ''' by 100 square at the top-left corner of the paint surface passed in the event arguments.
    ''' </summary>
    Public Sub FromOle_Example(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' &H0000FF00&
        ' &H0000FF00&
        Dim OleColor As Integer = &HFF00
        Dim NETColor As Color
        NETColor = ColorTranslator.FromOle(OleColor)
        Using br As New SolidBrush(NETColor)
            e.Graphics.FillRectangle(br, 0, 0, 100, 100)
        End Using
    End Sub
    ''' <summary>
    ''' Builds the whole preview in a fixed order: units and document info, page layout, header and
    ''' footer, the heading lines, then either the analysis or the journal body. Reflow runs last,
    ''' and only then is the document handed to Prev.
    ''' </summary>
    Private Sub PrintDoc1()
        Try 'In preview scherm gevraagd
            ErBnaam = ""
            ' Fase and ErBnaam are reset here and updated at each step, so they describe the last
            ' step reached when an exception falls through to the catch block.
            Fase = 0
            Dim KT As Integer ' kolomtotaal
            ' Sets millimetres as the unit for any measurement given without an explicit unit;
            ' positions below also spell out "mm" themselves.
            CP.DefaultUnit = UnitTypeEnum.Millimeter

            Fase = 711
            CP.DocumentInfo.Title = "Renvofen "
            CP.DocumentInfo.Subject = "Journaal"

            ' ShrinkOnly scales pages down when they don't fit the paper, but never enlarges them.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ShrinkOnly
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            GetHeaderFooterGegevens(Kop, False)

            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop)

            Call PrintKopTabel()
            ' The same Analyse flag also picks the title text in PrintKopTabel, so the heading and
            ' the body always match.
            If Analyse Then Call PrintAnalyse() Else PrintJournaal()

            ' Reflow lays out all appended render objects, whose positions are relative
            ' ("prev.bottom"). If any earlier step throws, the catch skips both this and the
            ' assignment to Prev.
            CP.Reflow()
            Prev.Document = CP

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - Sub PrintDoc1"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the heading block at the top of the body. The title sits at 20mm, and each optional
    ''' line is placed 6mm below the previous object, so they stack in the order they are added.
    ''' </summary>
    Private Sub PrintKopTabel()
        Try
            ErBnaam = ""
            Fase = 0
            Dim sec1 As New Rendertext(CP)
            With sec1
                .Y = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                If Analyse Then .Text = "ANALYSE JOURNAAL" Else .Text = "JOURNAAL"
            End With
            CP.Body.Children.Add(sec1)
            ' Only when JPPop is set does a line naming the single employee EmpNaam appear.
            If JPPop Then
                Fase = 20
                Dim sec2 = New Rendertext(CP)
                With sec2
                    .Y = "prev.bottom + 6mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = "Alleen:   " + EmpNaam
                End With
                CP.Body.Children.Add(sec2)
            End If
            ' Any non-zero Keuze adds the date-range line. PrintJournaal uses the same value to
            ' decide whether each period heading carries its date.
            If Keuze <> 0 Then ' Nietwaar incl. TRD 18-08-2009 , En Paging
                Fase = 23
                Dim sec2 = New Rendertext(CP)
                With sec2
                    .Y = "prev.bottom + 6mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    ' Switches the current thread to the Dutch culture so ToShortDateString uses
                    ' its short date pattern. Nothing here restores the old culture, so later
                    ' formatting on this thread keeps the Dutch settings.
                    Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("nl-NL")
                    .Text = "Tijdvak van " + DDvan.ToShortDateString + " t/m " + DDtm.ToShortDateString
                End With
                CP.Body.Children.Add(sec2)
            End If

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - PrintKopTabel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Walks periods 1 to 100 and prints only those between Pvan and Ptm that have a PerList entry.
    ''' For each such period it flags departments with amounts, writes a heading, and emits tables
    ''' of up to five department columns plus a subtotal column. Afterwards it adds the closing
    ''' notes and, if Spec is set, the sorted payslip list.
    ''' </summary>
    Private Sub PrintJournaal()
        Try
            Fase = 0
            ErBnaam = ""

            Dim MAXGT, k0, kolom, GTH As Integer
            MAXGT = 0
            ' Numeric copy of the table cells (row = table row, column = table column), used only
            ' to decide which rows are kept.
            Dim grtot(100, 100) As Double
            GTH = 1
            EerstePeriode = True
            Do
                Fase = 3
                ' Gives the period as a four-digit label for error context; for example, GTH = 3
                ' gives "Periode 1003".
                ErBnaam = "Periode " + (1000 + GTH).ToString
                PerPr = GTH
                Per = GTH
                Fase = 5
                ' AfdT restarts each period and then carries over between the five-column tables,
                ' so each table resumes at the next department.
                AfdT = 0
                If PerList(PerPr) = "" Then
                    'geen periode

                ElseIf GTH >= Pvan And PerPr <= Ptm Then
                    Fase = 11
                    Oude = ""
                    For V = 1 To 100
                        TransP(V) = 0
                    Next V

                    'Indien Aa(x,0,0) wel/niet gev.  boek vinden 
                    Fase = 15
                    ' Aa(V, 0, 0) becomes the flag "department V has an amount in this period". It
                    ' is set to 1 at the first account whose AfdrondXDec(…, 2) result is non-zero,
                    ' and recomputed for every period, so flags never carry over from an earlier
                    ' one.
                    For V = 1 To 100
                        Aa(V, 0, 0) = 0 ' Aa stabiel
                        For I = 1 To 100 ' grootboek

                            ' Indien Aa(x,0,PerPr) wel/niet gev. rekeningnummer ophoge 
                            If AfrondXDec(Aa(V, I, PerPr), 2) <> 0 Then ' aanv. of gebo.
                                ' afdgetal omd. naar leeg maken bij volgende afd
                                Aa(V, 0, 0) = 1 ' Aa(x,0,0) = 1 : wel een afd gevuld x afd stabiel
                                Exit For
                            End If
                        Next I
                    Next V

                    'Eerste header en kop
                    Fase = 19
                    ' With PaginaPerPeriode, every period except the first starts on a new page
                    ' through an empty text that forces a page break after itself.
                    If PaginaPerPeriode And Not EerstePeriode Then
                        Dim sec0 = New Rendertext(CP)
                        With sec0
                            .BreakAfter = BreakEnum.Page
                        End With
                        CP.Body.Children.Add(sec0)
                    Else
                        EerstePeriode = False
                    End If
                    Fase = 22
                    ' The period heading includes the PerList date only when Keuze is 0, that is,
                    ' when no date-range line was printed above.
                    Dim sec1 = New Rendertext(CP)
                    With sec1
                        .Y = "prev.bottom + 6mm"
                        .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                        .X = "20mm"
                        .Style.FontBold = True
                        If Keuze = 0 Then
                            .Text = WgNr & " " + WG(1) + Oude + " Periode: " + IntegerToString(PerPr) + ".  Datum: " _
                            + PerList(PerPr) + "."
                        Else
                            .Text = WgNr & " " + WG(1) + Oude + " Periode: " + IntegerToString(PerPr)
                        End If
                    End With
                    CP.Body.Children.Add(sec1)
                    Fase = 31
                    ' Counts accounts in use (plus one for the total row) across all periods, or
                    ' for this period alone when Pvan equals Ptm. MAXGT is recomputed from the
                    ' current period at the start of the loop below.
                    GT = 1
                    For I = 1 To 100 ' grootboek
                        If Aa(0, I, 0) <> 0 Then GT = GT + 1
                    Next I
                    ' zoekt bedr.post 5. paging. tijdvak niet
                    If Pvan = Ptm Then
                        GT = 1
                        For I = 1 To 100 ' grootboek
                            If Aa(0, I, Per) <> 0 Then GT = GT + 1
                        Next I
                    End If
                    ' page header or specifieke afdeling
                    If Not JPPop Then
                        If GT < MAXGT Then GT = MAXGT Else MAXGT = GT
                    Else
                        MAXGT = GT
                    End If
                    ' Each pass builds one table with at most five department columns. Because
                    ' TransP keeps accumulating across passes, the subtotal column of a later
                    ' table includes departments from earlier tables too.
                    Do
                        kolom = 0
                        ' zoekt transacties 6
                        For I = 1 To 100
                            If Aa(0, I, Per) <> 0 Then kolom = kolom + 1
                        Next I
                        ' Table rows are the accounts used in this period plus one total row. For
                        ' example, 7 accounts give MAXGT = 8, and "a" gets rows 0 to 10.
                        MAXGT = kolom + 1
                        'Print journaal 

                        Fase = 51
                        Array.Clear(grtot, 0, grtot.Length)
                        Dim tbl1 As New RenderTable(CP)
                        Dim iMaxRow, iMaxCol As Integer
                        iMaxRow = MAXGT
                        iMaxCol = 6
                        ' Cell texts: row 0 holds headers and column 0 holds account names;
                        ' columns 1 to 5 are departments and column 6 is the running subtotal.
                        Dim a(iMaxRow + 2, iMaxCol) As String


                        Fase = 52
                        'kolom 0 opbouwen
                        a(0, 0) = "Rekeningnr. en naam"


                        ' END LABELS
                        Fase = 55

                        kolom = 0 'MAXGT  > 50 ? omzetten in tekstvakFactor
                        ' Rows are assigned with the same account filter and order as every value
                        ' column below, so row k always refers to the same account.
                        For I = 1 To 100  'Aa(x,0,Per)
                            If Aa(0, I, Per) <> 0 Then
                                kolom = kolom + 1
                                a(kolom, 0) = grt(I)
                            End If
                        Next I

                        Fase = 56
                        k0 = 1
                        Do

                            Fase = 58
                            AfdTot = 0
                            ' Stops after the fifth department column, before AfdT is advanced, so
                            ' the next table starts at the following department.
                            If k0 >= 6 Then Exit Do
                            AfdT = AfdT + 1
                            If AfdT <= 100 Then
                            Else
                                Exit Do
                            End If

                            Fase = 54
                            Getal = Aa(AfdT, 0, 0)
                            ' Only departments flagged above get a column. For example, if
                            ' departments 2, 5, 9, 12, 20 and 31 are flagged, the first table
                            ' shows 2 to 20 and the second shows 31, with its subtotal covering
                            ' all six.
                            If Aa(AfdT, 0, 0) = 1 Then
                                '  transact.bedrag(variabele) sommeren.
                                ' 1 binnen Aa(AfdT, 0, periode) index lege regels])
                                ' 2 kolom verschuiven.(K0) 3 gehele Aa voor afdelin
                                ' split 5.7 paging. tijdvak als afdeling wordt geto
                                AfdOpNwBlad = True
                                a(0, k0) = Afd(AfdT)
                                kolom = 0
                                For I = 1 To 100  'Aa(x,0,Per)
                                    Getal = Aa(0, I, PerPr)
                                    If Aa(0, I, PerPr) <> 0 Then
                                        kolom = kolom + 1
                                        a(kolom, k0) = FormatNumber(Aa(AfdT, I, PerPr), 2, False, False, False, 0)
                                        grtot(kolom, k0) = Aa(AfdT, I, PerPr)
                                        TransP(I) = TransP(I) + Aa(AfdT, I, PerPr)
                                        AfdTot = AfdTot + Aa(AfdT, I, PerPr)
                                    End If
                                Next I
                                ' The row after the last account holds the department total and is
                                ' labelled "Totaal" in column 0.
                                a(kolom + 1, k0) = FormatNumber(AfdTot, 2, False, False, False, 0)
                                grtot(kolom + 1, k0) = AfdTot
                                a(kolom + 1, 0) = "Totaal"
                                k0 = k0 + 1
                            End If
                        Loop
                        AfdTot = 0
                        a(0, 6) = "(sub)Totaal"

                        kolom = 0
                        Fase = 57
                        For I = 1 To 100
                            If Aa(0, I, Per) <> 0 Then
                                kolom = kolom + 1
                                ' Column 6 shows TransP, which is the sum over all departments
                                ' printed so far in this period, not just the ones in this table.
                                a(kolom, 6) = FormatNumber(TransP(I), 2, False, False, False, 0)
                                grtot(kolom, 6) = TransP(I)
                                AfdTot = AfdTot + TransP(I)
                            End If
                        Next I

                        Fase = 5711
                        ErBnaam = kolom.ToString

                        a(kolom + 1, 6) = FormatNumber(AfdTot, 2, False, False, False, 0)
                        Fase = 571
                        ErBnaam = ""
                        ' "b" receives only the rows that are kept; R is the next free row in it.
                        Dim b(iMaxRow + 1, iMaxCol) As String
                        Dim R As Integer = -1 ' regelvolgorde 8
                        For K = 0 To iMaxRow
                            Dim tot As Double = 0
                            Fase = 572
                            For I = 2 To iMaxCol
                                tot = tot + grtot(K, I)
                            Next
                            Fase = 573
                            Fase = 2000 + K
                            ErBnaam = Fase.ToString + " * " + iMaxRow.ToString
                            ' A row is kept if columns 2 to 6 of grtot sum to non-zero, if it is
                            ' the header row or the "Totaal" row, or if grtot(1, 2) is non-zero,
                            ' in which case every row is kept.
                            If tot <> 0 Or K = 0 Or UCase(a(K, 0)) = "TOTAAL" Or grtot(1, 2) <> 0 Then
                                R = R + 1
                                For I = 0 To iMaxCol
                                    b(R, I) = a(K, I)
                                Next I
                            End If
                            Fase = 575
                        Next K
                        Fase = 577

                        'met lege regels tandvul
                        iMaxRow = R + 1
                        Fase = 578
                        ' The table is added only if some cell in rows 1 and below, columns 1 to
                        ' 5, gives a non-zero Val; the header row and the subtotal column are not
                        ' checked.
                        Dim Gevuld As Boolean = False
                        For R = 1 To iMaxRow
                            For I = 1 To 5
                                If Val(b(R, I)) <> 0 Then Gevuld = True : Exit For
                            Next I
                        Next R
                        If Gevuld = True Then
                            Fase = 58
                            With tbl1
                                .BreakAfter = BreakEnum.Line
                                .X = "20mm"
                                .Y = "prev.bottom + 7mm"
                                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                                .Style.TextAlignVert = AlignVertEnum.Center 'CenterLeft
                                .Style.TextAlignHorz = AlignHorzEnum.Right
                                .Rows(0).Style.FontBold = True
                                ' The grey header background is skipped when the 17th character of
                                ' WG(40) is "1".
                                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                                .CellStyle.Padding.All = "1mm"
                                .RowSizingMode = TableSizingModeEnum.Auto
                                .Width = Unit.Auto
                                .Cols(0).Width = "45mm"
                                .Cols(1).Width = "22mm"

                                .Cols(2).Width = "22mm"
                                .Cols(3).Width = "22mm"
                                .Cols(4).Width = "22mm"
                                .Cols(5).Width = "22mm"
                                .Cols(6).Width = "22mm"
                                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)

                                ' Marks row 0 as a page header, so it repeats at the top of each
                                ' page when the table splits.
                                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                                For R = 0 To iMaxRow
                                    For I = 0 To iMaxCol
                                        .Cells(R, I).Text = b(R, I)
                                    Next I
                                Next R
                            End With
                            CP.Body.Children.Add(tbl1)
                        End If

                        ' Further five-column tables follow only while AfdOpNwBlad is True and
                        ' AfdT has not passed 100 (or reached 99).
                        If AfdOpNwBlad = False Then Exit Do
                    Loop While AfdT <= 100 AndAlso AfdT <> 99
                End If
                GTH = GTH + 1
            Loop While GTH <= 100
            ' The office name is trimmed and uppercased before comparing, so case and surrounding
            ' spaces don't matter. For this office, the supplementary and booked notes are left
            ' out, but the subsidy note is not.
            If instellingen.naamKantoor.ToUpper.Trim = "RALNENO" Then
            Else
                If Aanv Then
                    Fase = 522
                    Dim sec = New Rendertext(CP)
                    With sec
                        .Y = "prev.bottom + 10mm"
                        .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                        .X = "20mm"
                        .Style.FontBold = False
                        .Text = "Dit is een aanvullende journaalpost"
                    End With
                    CP.Body.Children.Add(sec)
                End If

                If PrintIsGeboekt Then
                    Fase = 523
                    Dim sec = New Rendertext(CP)
                    With sec
                        .Y = "prev.bottom + 4mm"
                        .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                        .X = "20mm"
                        .Style.FontBold = False
                        .Text = "Deze journaalpost is geboekt."
                    End With
                    CP.Body.Children.Add(sec)

                End If
            End If
            Fase = 525
            If SubsidiesGeprint Then
                Fase = 523
                Dim sec = New Rendertext(CP)
                With sec
                    .Y = "prev.bottom + 4mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = "De subsidies zijn gebaseerd op voorlopige berekeningen en kunnen afwijken door afrondingen en samenloop."
                End With
                CP.Body.Children.Add(sec)

            End If
            Fase = 527
            ' Lists the SpT payslips held in Specs(0 to 3, 1 to SpT), with one row each under four
            ' headings.
            If Spec Then
                Dim sec = New Rendertext(CP)
                With sec
                    .Y = "prev.bottom + 10mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = "Specificatie van de slips"
                End With
                CP.Body.Children.Add(sec)

                Dim tbl1 As New RenderTable(CP)

                Dim iMaxRow, iMaxCol As Integer
                iMaxRow = SpT
                iMaxCol = 3

                Dim K As Integer
                Dim J As Integer

                Fase = 528
                ' An exchange sort puts entries in ascending order of the text Specs(0) &
                ' Specs(1). Because the comparison is on strings, "10" & "1" = "101" sorts before
                ' "9" & "12" = "912". All four fields of an entry move together through O.
                For K = 1 To SpT - 1 'Printenverwijs
                    For J = K To SpT
                        If (Specs(0, J) & Specs(1, J)) < (Specs(0, K) & Specs(1, K)) Then
                            For R = 0 To 3
                                O(R) = Specs(R, K)
                                Specs(R, K) = Specs(R, J)
                                Specs(R, J) = O(R)
                            Next R
                        End If
                    Next J
                Next K
                Fase = 529
                ' Row 0 holds the headings, and rows 1 to SpT hold the sorted entries.
                Dim a(iMaxRow + 1, iMaxCol) As String
                'kolom 0 opbouwen
                a(0, 0) = "Wg"
                a(0, 1) = "Per"
                a(0, 2) = "PerDd"
                a(0, 3) = "MaakDatum"

                For J = 1 To SpT
                    a(J, 0) = Specs(0, J)
                    a(J, 1) = Specs(1, J)
                    a(J, 2) = Specs(2, J)
                    a(J, 3) = Specs(3, J)
                Next J

                Fase = 530

                With tbl1
                    .BreakAfter = BreakEnum.Line
                    .X = "20mm"
                    .Y = "prev.bottom + 7mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = AlignVertEnum.Center 'CenterLeft
                    .Style.TextAlignHorz = AlignHorzEnum.Right
                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = TableSizingModeEnum.Auto
                    .Width = Unit.Auto
                    .Cols(0).Width = "10mm"
                    .Cols(1).Width = "10mm"

                    .Cols(2).Width = "20mm"
                    .Cols(3).Width = "35mm"
                    .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)

                    .RowGroups(0, 1).Header = TableHeaderEnum.Page

                    ' Only rows 0 to SpT are written to the table.
                    For R = 0 To iMaxRow
                        For I = 0 To iMaxCol
                            .Cells(R, I).Text = a(R, I)
                        Next I
                    Next R
                End With

                CP.Body.Children.Add(tbl1)
            End If
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - PrintJournaal"
            ErPres()

        End Try
    End Sub

    ' laatste opdrachten zomaar?

End Class
