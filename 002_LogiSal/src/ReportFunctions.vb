' Builds a C1PrintDocument from text blocks, boxes, blank lines and tables, and sets up the
' margins, the page header and footer, and the preview control. Every Add method reads the
' ReportLayOutItems it is given at the moment of the call. The caller therefore changes font,
' position or table settings between calls, and later items inherit them. Plaats places each text,
' box and table by turning the items into X and Y expressions relative to the page or to the
' previous body child. A table is added with only its header row and is filled afterwards by name
' through FillTableCell and FindTable.
Imports C1.C1Preview
Imports C1.Win.C1Preview

''' <summary>
''' De opmaak van een rapport. De waarden blijven staan tot de aanroeper ze wijzigt, dus elke
''' AddText/AddTable gebruikt wat op dat moment is ingesteld. Posities en breedtes in mm.
''' </summary>
Public Class ReportLayOutItems
    Public positionLeft As Integer = 10
    Public positionTop As Integer               'vanaf de bovenkant, als niet positionToPreviousControl
    Public positionOnSameLine As Boolean        'op dezelfde regel als het vorige item
    Public positionToPreviousControl As Boolean 'onder het vorige item
    Public alignToRight As Boolean              'tabel/kader: positionLeft is de rechterkant
    Public fontSize As Single = 10
    Public fontBold As Boolean
    Public lineSpacing As Integer = 1           'mm boven een item onder het vorige
    Public lineWidth As String = "0.5pt"
    Public backColor As Color = Color.LightGray 'kopregel van een tabel, gevuld kader
    ''' <summary>
    ''' Key under which FindTable and FillTableCell find the table later; reusing a name addresses
    ''' the most recently added table.
    ''' </summary>
    Public tableName As String = ""
    Public tableHeaderFontBold As Boolean
    Public tableColumnHeaders As String() = {}
    ''' <summary>
    ''' Each width is a length string with a unit, such as "30mm", set directly as the column width;
    ''' AddTable also sums their leading numbers with Val to know the table width for right
    ''' alignment.
    ''' </summary>
    Public tableColumnWidths As String() = {}
    ''' <summary>
    ''' One entry per column, starting at column 0; columns beyond the last entry are left
    ''' unchanged.
    ''' </summary>
    Public alignment As AlignHorzEnum() = {}
End Class

''' <summary>Vult een C1PrintDocument met tekst, tabellen en kaders en richt de printpreview in.</summary>
Public Class ReportFunctions

    ''' <summary>
    ''' A fresh instance with the field defaults (left 10mm, font 10pt, line spacing 1mm), so
    ''' nothing set for a previous report carries over.
    ''' </summary>
    Public Function GetReportDefaultItems() As ReportLayOutItems
        Return New ReportLayOutItems
    End Function

    ''' <summary>
    ''' Sets all four margins to 10mm; KopRegel assumes these two 10mm side margins when it divides
    ''' the page width.
    ''' </summary>
    Public Sub SetReportMargins(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems)
        Try
            Fase = 0
            With report.PageLayout.PageSettings
                .LeftMargin = "10mm"
                .RightMargin = "10mm"
                .TopMargin = "10mm"
                .BottomMargin = "10mm"
            End With
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - SetReportMargins"
            ErPres()
        End Try
    End Sub

    ''' <summary>Kop(1..3) boven en Kop(4..6) onder elke pagina, links, midden en rechts.</summary>
    Public Sub SetHeaderFooter(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal kop() As String, Optional ByVal extra() As String = Nothing)
        Try
            Fase = 0
            ' kop is read at indexes 1 to 6, so the array needs at least seven elements; a shorter
            ' array throws, which lands in the Catch and ErPres.
            report.PageLayout.PageHeader = KopRegel(report, kop, 1)
            report.PageLayout.PageFooter = KopRegel(report, kop, 4)
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - SetHeaderFooter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-row, three-column table at 7pt from kop(eerste) onwards: eerste 1 for the page
    ''' header, 4 for the footer.
    ''' </summary>
    Private Function KopRegel(ByVal report As C1PrintDocument, ByVal kop() As String, ByVal eerste As Integer) As RenderTable
        Dim regel As New RenderTable(report)
        regel.Style.Font = New Font(report.Style.Font.FontFamily, 7)
        For i = 0 To 2
            ' Each column gets a third of the page width minus the two 10mm margins, rounded by
            ' CInt: portrait (210 - 20) / 3 = 63.33 gives 63mm, landscape (297 - 20) / 3 = 92.33
            ' gives 92mm.
            regel.Cols(i).Width = CInt((If(report.PageLayout.PageSettings.Landscape, 297, 210) - 20) / 3) & "mm"
            ' Column i gets the AlignHorzEnum member whose value is i, which the left, middle and
            ' right order of the summary relies on.
            regel.Cols(i).Style.TextAlignHorz = CType(i, AlignHorzEnum)
            regel.Cells(0, i).Text = kop(eerste + i)
        Next
        Return regel
    End Function

    Public Sub AddText(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal tekst As String, Optional ByVal breedte As Integer = 0, Optional ByVal hoogte As Integer = 0)
        ' Plain text without border or fill; with hoogte 0 Blok makes a RenderText, otherwise a
        ' one-cell table.
        AddText(report, items, tekst, False, False, breedte, hoogte)
    End Sub

    ''' <summary>Tekst in een vak van breedte x hoogte mm, met een kader en/of gevuld met backColor.</summary>
    Public Sub AddText(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal tekst As String, ByVal kader As Boolean, ByVal gevuld As Boolean, ByVal breedte As Integer, ByVal hoogte As Integer)
        Try
            Fase = 0
            ' Passes width 0 to Plaats, so alignToRight has no effect on text and positionLeft
            ' stays its left edge.
            Plaats(report, items, Blok(report, items, tekst, kader, gevuld, breedte, hoogte), 0)
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - AddText"
            ErPres()
        End Try
    End Sub

    Public Sub AddKader(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal gevuld As Boolean, ByVal breedte As Integer, ByVal hoogte As Integer)
        Try
            Fase = 0
            ' The box width goes to Plaats so alignToRight can work: positionLeft 190 with breedte
            ' 60 places the box at X = 130mm.
            Plaats(report, items, Blok(report, items, "", True, gevuld, breedte, hoogte), breedte)
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - AddKader"
            ErPres()
        End Try
    End Sub

    Private Function Blok(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal tekst As String, ByVal kader As Boolean, ByVal gevuld As Boolean, ByVal breedte As Integer, ByVal hoogte As Integer) As RenderObject
        Dim blokje As RenderObject
        ' A border, a fill or a fixed height needs a one-cell RenderTable, whose grid lines, back
        ' colour and row height carry them; plain text uses a RenderText.
        If kader OrElse gevuld OrElse hoogte > 0 Then
            Dim vak As New RenderTable(report)
            vak.Cols(0).Width = breedte & "mm"
            vak.Rows(0).Height = hoogte & "mm"
            vak.Cells(0, 0).Text = tekst
            vak.CellStyle.Padding.All = "1mm"
            If kader Then vak.Style.GridLines.All = New LineDef(items.lineWidth, Color.Black)
            If gevuld Then vak.Style.BackColor = items.backColor
            blokje = vak
        Else
            Dim regel As New RenderText(report) With {.Text = tekst}
            ' Width is set only when given; otherwise the RenderText keeps its default width.
            If breedte > 0 Then regel.Width = breedte & "mm"
            blokje = regel
        End If
        ' The font family comes from the document style, and the size and bold come from items, so
        ' each block takes the settings current at the call.
        blokje.Style.Font = New Font(report.Style.Font.FontFamily, items.fontSize)
        blokje.Style.FontBold = items.fontBold
        Return blokje
    End Function

    ''' <summary>Een lege regel (of meer) onder het vorige item.</summary>
    Public Sub AddLegeRegel(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal aantal As Integer)
        Try
            Fase = 0
            ' aantal line feeds give aantal empty lines at the current font size, always directly
            ' under the previous child, whatever positionTop or positionOnSameLine say. aantal 0
            ' gives empty text; a negative count throws and is reported.
            Dim regel As New RenderText(report) With {.Text = New String(ChrW(10), aantal), .X = items.positionLeft & "mm", .Y = "prev.bottom"}
            regel.Style.Font = New Font(report.Style.Font.FontFamily, items.fontSize)
            report.Body.Children.Add(regel)
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - AddLegeRegel"
            ErPres()
        End Try
    End Sub

    ''' <summary>Een tabel met de kolomkoppen in rij 0 (herhaald op elke pagina); FillTableCell vult de rijen erna.</summary>
    Public Sub AddTable(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems)
        Dim breedte As Integer = 0
        Try
            Fase = 0
            Dim tabel As New RenderTable(report) With {.Name = items.tableName}
            tabel.Style.Font = New Font(report.Style.Font.FontFamily, items.fontSize)
            tabel.Style.GridLines.All = New LineDef(items.lineWidth, Color.Gray)
            tabel.CellStyle.Padding.All = "0.5mm"
            ' Val reads the leading number of each width: {"30mm", "50mm"} adds up to 80, the
            ' width Plaats subtracts when alignToRight is set.
            For i = 0 To items.tableColumnWidths.Length - 1
                tabel.Cols(i).Width = items.tableColumnWidths(i)
                breedte += CInt(Val(items.tableColumnWidths(i)))
            Next
            For i = 0 To items.tableColumnHeaders.Length - 1
                tabel.Cells(0, i).Text = items.tableColumnHeaders(i)
            Next
            For i = 0 To items.alignment.Length - 1
                tabel.Cols(i).Style.TextAlignHorz = items.alignment(i)
            Next
            ' Row 0 is the header row, bold per tableHeaderFontBold and filled with backColor, so
            ' data rows start at row 1.
            tabel.Rows(0).Style.FontBold = items.tableHeaderFontBold
            tabel.Rows(0).Style.BackColor = items.backColor
            ' Marks row 0 as the table's page header, so it repeats at the top of each page the
            ' table continues onto.
            tabel.RowGroups(0, 1).Header = TableHeaderEnum.Page
            Plaats(report, items, tabel, breedte)
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - AddTable"
            ErPres()
        End Try
    End Sub

    Public Sub FillTableCell(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal tekst As String, ByVal rij As Integer, ByVal kolom As Integer, ByVal vet As Boolean)
        Try
            Fase = 0
            ErBnaam = tableName
            ' FindTable returns Nothing for an unknown name, so this throws and ErPres reports it,
            ' with the table name shown as the file through ErBnaam.
            With FindTable(report, tableName).Cells(rij, kolom)
                .Text = tekst
                .Style.FontBold = vet
            End With
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - FillTableCell"
            ErPres()
        End Try
    End Sub

    ''' <summary>De laatst toegevoegde tabel met deze naam, of Nothing.</summary>
    Public Function FindTable(ByVal report As C1PrintDocument, ByVal tableName As String) As RenderTable
        ' Only direct children of the body are searched; LastOrDefault means a name used twice
        ' resolves to the newest table.
        Return report.Body.Children.OfType(Of RenderTable).LastOrDefault(Function(t) t.Name = tableName)
    End Function

    ''' <summary>Wat hierna komt begint op een nieuwe pagina.</summary>
    Public Sub AddPageBreak(ByVal report As C1PrintDocument, ByVal optie As Boolean)
        ' The break is attached to the last body child, so the call must come after the item that
        ' ends the page; on an empty body nothing happens.
        If report.Body.Children.Count > 0 Then report.Body.Children.Last.BreakAfter = BreakEnum.Page
    End Sub

    Private Sub Plaats(ByVal report As C1PrintDocument, ByVal items As ReportLayOutItems, ByVal blokje As RenderObject, ByVal breedte As Integer)
        ' X is positionLeft in mm, shifted left by breedte when alignToRight is set, so
        ' positionLeft becomes the right edge.
        blokje.X = (items.positionLeft - If(items.alignToRight, breedte, 0)) & "mm"
        ' positionOnSameLine takes precedence over positionToPreviousControl, which takes
        ' precedence over the absolute positionTop.
        If items.positionOnSameLine Then
            blokje.Y = "prev.top"
        ElseIf items.positionToPreviousControl Then
            ' With lineSpacing 1 this gives "prev.bottom + 1mm", one millimetre below the previous
            ' body child.
            blokje.Y = "prev.bottom + " & items.lineSpacing & "mm"
        Else
            blokje.Y = items.positionTop & "mm"
        End If
        report.Body.Children.Add(blokje)
    End Sub

    ''' <summary>De eigen knoppen van het formulier printen en maken de pdf: in de preview blijven bladeren en zoomen.</summary>
    Public Sub SetPreviewControlButtons(ByVal previewControl As C1PrintPreviewControl)
        Try
            Fase = 0
            ' Hides the file, page and text toolbars; the control's other toolbars stay visible.
            previewControl.ToolBars.File.ToolStrip.Visible = False
            previewControl.ToolBars.Page.ToolStrip.Visible = False
            previewControl.ToolBars.Text.ToolStrip.Visible = False
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - SetPreviewControlButtons"
            ErPres()
        End Try
    End Sub

    ''' <summary>De preview vult het formulier rechts en onder zijn plaats.</summary>
    Public Sub SetPreviewControlSize(ByVal previewControl As C1PrintPreviewControl, ByVal frm As Form)
        Try
            Fase = 0
            ' The control's Left serves as the margin on both sides and at the bottom: a client
            ' area of 800 x 600 with Left 10 and Top 40 gives 780 x 550. Math.Max keeps a very
            ' small form from producing a negative size.
            previewControl.Width = Math.Max(0, frm.ClientSize.Width - 2 * previewControl.Left)
            previewControl.Height = Math.Max(0, frm.ClientSize.Height - previewControl.Top - previewControl.Left)
        Catch ex As Exception
            ErModule = "LogiSal - ReportFunctions - SetPreviewControlSize"
            ErPres()
        End Try
    End Sub
End Class
