' Stand-in for ComponentOne's print document engine (C1.C1Preview, C1.C1Preview.Export, C1.C1Pdf).
' The document keeps its render objects, lays them out as simple text pages (lines and table rows),
' prints the pages through System.Drawing.Printing and writes them as a PDF with PDFsharp 6.2.4.
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace C1.C1Preview

    Public Enum AlignHorzEnum
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertEnum
        Center
    End Enum

    Public Enum BreakEnum
        None
        Auto
        Line
        Page
    End Enum

    Public Enum TableSizingModeEnum
        Auto
        AutoSize
        GrowOnly
    End Enum

    Public Enum TableHeaderEnum
        None
        Page
    End Enum

    Public Enum PageScalingEnum
        None
        Fit
        FitToPage
        FitToPrintableArea
        ContentFitToPageWidth
        ScaleToPrinter
        ShrinkOnly
        ShrinkOversize
    End Enum

    Public Enum UnitTypeEnum
        Mm
        Millimeter
    End Enum

    ''' <summary>A length such as "20mm" or "0.5pt", or a place such as "prev.bottom + 6mm".</summary>
    Public Structure Unit
        Friend Tekst As String
        Public Shared ReadOnly Auto As Unit = "auto"

        Public Shared Widening Operator CType(tekst As String) As Unit
            Return New Unit With {.Tekst = tekst}
        End Operator

        ''' <summary>The length in mm after the last "+"; 0 for "auto", "prev.bottom" or nothing.</summary>
        Friend ReadOnly Property Mm As Single
            Get
                Dim s = If(Tekst, "").ToLower.Replace(" ", "")
                s = s.Substring(s.LastIndexOf("+"c) + 1)
                ' Val reads only the leading number, so any unit other than pt is taken as mm
                ' here. "2cm" gives 2 and "1in" gives 1, whereas ComponentOne's Unit converts
                ' centimetres and inches. "prev.bottom + 6mm" gives 6.
                Dim getal = CSng(Val(s))
                Return If(s.EndsWith("pt"), getal * 25.4F / 72, getal)
            End Get
        End Property
    End Structure

    Public Class LineDef
        Friend ReadOnly Breedte As Unit, Kleur As Color

        Public Sub New(breedte As String, kleur As Color)
            Me.Breedte = breedte
            Me.Kleur = kleur
        End Sub
    End Class

    Public Class GridLinesDef
        Public All As LineDef
    End Class

    Public Class PaddingDef
        Public All As Unit
    End Class

    Public Class Style
        Public Font As Font
        Public BackColor As Color
        Public TextAlignVert As AlignVertEnum
        Public ReadOnly GridLines As New GridLinesDef
        Public ReadOnly Padding As New PaddingDef
        Friend Vet As Boolean?
        Friend Uitlijning As AlignHorzEnum?

        Public Property FontBold As Boolean
            Get
                Return Vet.GetValueOrDefault
            End Get
            Set(value As Boolean)
                Vet = value
            End Set
        End Property

        Public Property TextAlignHorz As AlignHorzEnum
            Get
                Return Uitlijning.GetValueOrDefault
            End Get
            Set(value As AlignHorzEnum)
                Uitlijning = value
            End Set
        End Property
    End Class

    ''' <summary>One laid-out box on a page, in mm: a text line, a table cell or a frame.</summary>
    Friend Class Vak
        Friend X, Y, B, H, Pad As Single
        Friend Regels As New List(Of String)
        Friend Letter As Font
        Friend Uitlijning As AlignHorzEnum
        Friend Achtergrond As Color
        Friend Lijn As LineDef

        Friend ReadOnly Property RegelHoogte As Single
            Get
                Return Letter.SizeInPoints * 0.441F
            End Get
        End Property

        ''' <summary>Takes font, alignment and colour from the styles, the nearest first.</summary>
        Friend Sub Pas(doc As C1PrintDocument, ParamArray stijlen() As Style)
            Letter = doc.Style.Font
            Dim vet As Boolean? = Nothing
            For i = stijlen.Length - 1 To 0 Step -1
                If stijlen(i).Font IsNot Nothing Then Letter = stijlen(i).Font
                If stijlen(i).Vet.HasValue Then vet = stijlen(i).Vet
                If stijlen(i).Uitlijning.HasValue Then Uitlijning = stijlen(i).Uitlijning.Value
                If Not stijlen(i).BackColor.IsEmpty Then Achtergrond = stijlen(i).BackColor
            Next
            If vet.HasValue AndAlso vet.Value <> Letter.Bold Then Letter = New Font(Letter, If(vet.Value, FontStyle.Bold, FontStyle.Regular))
        End Sub

        ''' <summary>Splits the text into lines that fit the width (about 0.55 em a character).</summary>
        Friend Sub Vul(tekst As String)
            If B <= 2 * Pad Then Exit Sub
            ' Wrapping counts characters instead of measuring the text as ComponentOne does. At 10
            ' pt a character counts as 1.94 mm, so a 50 mm box with 2 mm padding holds Int(46 /
            ' 1.94) = 23 characters a line.
            Dim max = Math.Max(1, CInt(Int((B - 2 * Pad) / (Letter.SizeInPoints * 0.194F))))
            tekst = If(tekst, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            If tekst.EndsWith(vbLf) Then tekst = tekst.Substring(0, tekst.Length - 1)
            For Each alinea In tekst.Split(ChrW(10))
                Do While alinea.Length > max
                    Dim knip = alinea.LastIndexOf(" "c, max)
                    If knip <= 0 Then knip = max
                    Regels.Add(alinea.Substring(0, knip))
                    alinea = alinea.Substring(knip).TrimStart
                Loop
                Regels.Add(alinea)
            Next
        End Sub

        Friend Function Op(x As Single, y As Single) As Vak
            Dim kopie = CType(MemberwiseClone(), Vak)
            kopie.X += x
            kopie.Y = y
            Return kopie
        End Function
    End Class

    ''' <summary>A line of text or a table row: boxes side by side, all H high.</summary>
    Friend Class Rij
        Friend H As Single
        Friend Vakken As New List(Of Vak)
    End Class

    Public MustInherit Class RenderObject
        Public X, Y, Width As Unit
        Public BreakAfter As BreakEnum
        Public ReadOnly Style As New Style

        Friend MustOverride Function Rijen(doc As C1PrintDocument, breedte As Single) As List(Of Rij)

        Friend Overridable ReadOnly Property KopRijen As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Public Class RenderText
        Inherits RenderObject
        Public Text As String = ""

        Public Sub New(doc As C1PrintDocument)
        End Sub

        Friend Overrides Function Rijen(doc As C1PrintDocument, breedte As Single) As List(Of Rij)
            Dim v As New Vak With {.B = If(Width.Mm > 0, Width.Mm, breedte)}
            v.Pas(doc, Style)
            v.Vul(Text)
            Dim uit As New List(Of Rij)
            For Each regel In v.Regels
                Dim r = v.Op(0, 0)
                r.Regels = New List(Of String) From {regel}
                r.H = v.RegelHoogte
                uit.Add(New Rij With {.H = r.H, .Vakken = New List(Of Vak) From {r}})
            Next
            Return uit
        End Function
    End Class

    Public Class TableCell
        Public Text As String = ""
        Public ReadOnly Style As New Style
    End Class

    Public Class TableVector
        Public Width, Height As Unit
        Public ReadOnly Style As New Style
    End Class

    Public Class TableRowGroup
        Public Header As TableHeaderEnum
        Friend Aantal As Integer
    End Class

    Public Class RenderTable
        Inherits RenderObject
        Public Name As String
        Public RowSizingMode As TableSizingModeEnum
        Public ReadOnly CellStyle As New Style
        Private ReadOnly cellen As New Dictionary(Of Point, TableCell)
        Private ReadOnly rijVectoren As New Dictionary(Of Integer, TableVector), kolomVectoren As New Dictionary(Of Integer, TableVector)
        Private kop As TableRowGroup

        Public Sub New(doc As C1PrintDocument)
        End Sub

        Public ReadOnly Property Cells(rij As Integer, kolom As Integer) As TableCell
            Get
                Dim p As New Point(kolom, rij)
                If Not cellen.ContainsKey(p) Then cellen(p) = New TableCell
                Return cellen(p)
            End Get
        End Property

        Public ReadOnly Property Rows(rij As Integer) As TableVector
            Get
                Return Vector(rijVectoren, rij)
            End Get
        End Property

        Public ReadOnly Property Cols(kolom As Integer) As TableVector
            Get
                Return Vector(kolomVectoren, kolom)
            End Get
        End Property

        Public ReadOnly Property RowGroups(eerste As Integer, aantal As Integer) As TableRowGroup
            Get
                ' Each call replaces the single group kept, and KopRijen counts its header rows
                ' from row 0. So RowGroups(2, 1) repeats rows 0 to 2 on later pages, where
                ' ComponentOne repeats only the group's own row 2.
                kop = New TableRowGroup With {.Aantal = eerste + aantal}
                Return kop
            End Get
        End Property

        Private Shared Function Vector(lijst As Dictionary(Of Integer, TableVector), i As Integer) As TableVector
            If Not lijst.ContainsKey(i) Then lijst(i) = New TableVector
            Return lijst(i)
        End Function

        Friend Overrides ReadOnly Property KopRijen As Integer
            Get
                Return If(kop IsNot Nothing AndAlso kop.Header = TableHeaderEnum.Page, kop.Aantal, 0)
            End Get
        End Property

        Friend Overrides Function Rijen(doc As C1PrintDocument, breedte As Single) As List(Of Rij)
            Dim aantalRijen = rijVectoren.Keys.Concat(cellen.Keys.Select(Function(p) p.Y)).DefaultIfEmpty(-1).Max + 1
            Dim aantalKolommen = kolomVectoren.Keys.Concat(cellen.Keys.Select(Function(p) p.X)).DefaultIfEmpty(-1).Max + 1
            Dim pad = CellStyle.Padding.All.Mm
            Dim uit As New List(Of Rij)
            For r = 0 To aantalRijen - 1
                Dim rij As New Rij
                Dim x As Single = 0
                For k = 0 To aantalKolommen - 1
                    ' A column without a width is 20 mm wide here, and RowSizingMode is never
                    ' read. ComponentOne sizes such columns itself.
                    Dim v As New Vak With {.X = x, .B = If(Cols(k).Width.Tekst Is Nothing, 20, Cols(k).Width.Mm), .Pad = pad, .Lijn = Style.GridLines.All}
                    v.Pas(doc, Cells(r, k).Style, Rows(r).Style, Cols(k).Style, Style)
                    v.Vul(Cells(r, k).Text)
                    rij.H = Math.Max(rij.H, Math.Max(v.Regels.Count * v.RegelHoogte + 2 * pad, Rows(r).Height.Mm))
                    rij.Vakken.Add(v)
                    x += v.B
                Next
                For Each v In rij.Vakken
                    v.H = rij.H
                Next
                uit.Add(rij)
            Next
            Return uit
        End Function
    End Class

    Public Class RenderArea
        Public ReadOnly Children As New List(Of RenderObject)
    End Class

    Public Class DocumentInfo
        Public Title, Subject, Creator As String
    End Class

    Public Class DocumentPageSettings
        Public Landscape As Boolean
        Public PaperKind As PaperKind = PaperKind.A4
        Public LeftMargin, TopMargin, RightMargin, BottomMargin As Unit
    End Class

    Public Class PageLayout
        Public ReadOnly PageSettings As New DocumentPageSettings
        Public PageHeader, PageFooter As RenderObject
    End Class

    Public Class C1PrintDocument
        Public ReadOnly DocumentInfo As New DocumentInfo
        Public ReadOnly PageLayout As New PageLayout
        Public ReadOnly Body As New RenderArea
        Public ReadOnly Style As New Style With {.Font = New Font("Arial", 10)}
        Public DefaultUnit As UnitTypeEnum
        Friend Event Gewijzigd()

        Public Sub Clear()
            Body.Children.Clear()
            Generate()
        End Sub

        Public Sub Generate()
            ' Generate only tells a bound preview pane to refresh. Pages are laid out again by
            ' Opmaak each time they are shown, printed or exported, while ComponentOne builds its
            ' pages in Generate.
            RaiseEvent Gewijzigd()
        End Sub

        Public Sub Reflow()
            Generate()
        End Sub

        Friend ReadOnly Property Breedte As Single
            Get
                ' The page is always A4, either 210 by 297 mm or turned for landscape. PaperKind
                ' is never read, unlike ComponentOne, which lays out on the chosen paper size.
                Return If(PageLayout.PageSettings.Landscape, 297, 210)
            End Get
        End Property

        Friend ReadOnly Property Hoogte As Single
            Get
                Return If(PageLayout.PageSettings.Landscape, 210, 297)
            End Get
        End Property

        ''' <summary>Lays the body out on A4 pages: an object at "prev..." follows the one before, others
        ''' start where their Y says on the current page; rows that do not fit go on the next page
        ''' (a table repeats its header rows there).</summary>
        Friend Function Opmaak() As List(Of List(Of Vak))
            Dim ps = PageLayout.PageSettings
            Dim links = ps.LeftMargin.Mm
            Dim romp = Breedte - links - ps.RightMargin.Mm
            Dim kop = If(PageLayout.PageHeader?.Rijen(Me, romp), New List(Of Rij))
            Dim voet = If(PageLayout.PageFooter?.Rijen(Me, romp), New List(Of Rij))
            Dim top = ps.TopMargin.Mm + kop.Sum(Function(r) r.H)
            Dim onderkant = Hoogte - ps.BottomMargin.Mm - voet.Sum(Function(r) r.H)
            Dim paginas As New List(Of List(Of Vak)) From {New List(Of Vak)}
            Dim vorigeBoven, vorigeOnder As Single
            For Each obj In Body.Children
                Dim y As Single, vrij = True
                Dim plaats = If(obj.Y.Tekst, "").ToLower
                If plaats.StartsWith("prev.top") Then
                    y = vorigeBoven + obj.Y.Mm
                ElseIf plaats = "" OrElse plaats.StartsWith("prev") Then
                    y = vorigeOnder + obj.Y.Mm
                Else
                    y = obj.Y.Mm
                    vrij = False
                End If
                vorigeBoven = y
                Dim rijen = obj.Rijen(Me, romp - obj.X.Mm)
                For i = 0 To rijen.Count - 1
                    If (vrij OrElse i > 0) AndAlso y > 0 AndAlso top + y + rijen(i).H > onderkant Then
                        paginas.Add(New List(Of Vak))
                        y = 0
                        vorigeBoven = 0
                        For k = 0 To Math.Min(obj.KopRijen, i) - 1
                            Zet(paginas.Last, rijen(k), links + obj.X.Mm, top + y)
                            y += rijen(k).H
                        Next
                    End If
                    Zet(paginas.Last, rijen(i), links + obj.X.Mm, top + y)
                    y += rijen(i).H
                Next
                vorigeOnder = y
                If obj.BreakAfter = BreakEnum.Page Then
                    paginas.Add(New List(Of Vak))
                    vorigeBoven = 0
                    vorigeOnder = 0
                End If
            Next
            If paginas.Count > 1 AndAlso paginas.Last.Count = 0 Then paginas.RemoveAt(paginas.Count - 1)
            For Each pagina In paginas
                Dim y = ps.TopMargin.Mm
                For Each r In kop
                    Zet(pagina, r, links, y)
                    y += r.H
                Next
                y = onderkant
                For Each r In voet
                    Zet(pagina, r, links, y)
                    y += r.H
                Next
            Next
            Return paginas
        End Function

        Private Shared Sub Zet(pagina As List(Of Vak), rij As Rij, x As Single, y As Single)
            For Each v In rij.Vakken
                pagina.Add(v.Op(x, y))
            Next
        End Sub

        ''' <summary>The pages as plain text: each line where its y falls, at 2 mm a character.</summary>
        Friend Function Tekst() As String
            Dim uit As New System.Text.StringBuilder
            For Each pagina In Opmaak()
                If uit.Length > 0 Then uit.Append(New String("-"c, 60) & vbCrLf)
                Dim stukken = From v In pagina, i In Enumerable.Range(0, v.Regels.Count)
                              Where v.Regels(i).Trim <> ""
                              Select y = CInt(v.Y + v.Pad + i * v.RegelHoogte), x = CInt(v.X / 2), t = v.Regels(i)
                              Order By y, x
                For Each groep In stukken.GroupBy(Function(s) s.y)
                    Dim regel = ""
                    For Each s In groep
                        regel = If(regel = "" OrElse regel.Length < s.x, regel.PadRight(s.x), regel & " ") & s.t
                    Next
                    uit.Append(regel & vbCrLf)
                Next
            Next
            Return uit.ToString
        End Function

        Public Sub Print()
            Afdrukken(New PrinterSettings)
        End Sub

        Public Sub PrintDialog()
            Using dialoog As New System.Windows.Forms.PrintDialog With {.PrinterSettings = New PrinterSettings, .UseEXDialog = True}
                If dialoog.ShowDialog = DialogResult.OK Then Afdrukken(dialoog.PrinterSettings)
            End Using
        End Sub

        Private Sub Afdrukken(printer As PrinterSettings)
            Dim paginas = Opmaak()
            Dim nummer = 0
            Using pd As New PrintDocument With {.PrinterSettings = printer, .DocumentName = If(DocumentInfo.Title, "")}
                pd.DefaultPageSettings.Landscape = PageLayout.PageSettings.Landscape
                AddHandler pd.PrintPage, Sub(s, e)
                                             TekenPagina(e.Graphics, paginas(nummer))
                                             nummer += 1
                                             e.HasMorePages = nummer < paginas.Count
                                         End Sub
                pd.Print()
            End Using
        End Sub

        ''' <summary>Draws in the printer's 1/100 inch; Mono's printing takes (and measures) text in points.</summary>
        Private Shared Sub TekenPagina(g As Graphics, pagina As List(Of Vak))
            Const k = 100 / 25.4F, kt = 72 / 25.4F
            For Each v In pagina.Where(Function(b) b.B > 0)
                If Not v.Achtergrond.IsEmpty Then g.FillRectangle(New SolidBrush(v.Achtergrond), v.X * k, v.Y * k, v.B * k, v.H * k)
                If v.Lijn IsNot Nothing Then g.DrawRectangle(New Pen(v.Lijn.Kleur, v.Lijn.Breedte.Mm * k), v.X * k, v.Y * k, v.B * k, v.H * k)
                For i = 0 To v.Regels.Count - 1
                    Dim rest = (v.B - 2 * v.Pad) * kt - g.MeasureString(v.Regels(i), v.Letter).Width
                    g.DrawString(v.Regels(i), v.Letter, Brushes.Black, (v.X + v.Pad) * kt + Math.Max(0, rest) * v.Uitlijning / 2, (v.Y + v.Pad + i * v.RegelHoogte) * kt)
                Next
            Next
        End Sub

        Public Sub Export(bestand As String, Optional toonVoortgang As Boolean = False)
            ' The output is always a PDF and the progress flag is ignored, whereas ComponentOne's
            ' Export chooses the format from the file's extension.
            SchrijfPdf(bestand, Nothing)
        End Sub

        Friend Sub SchrijfPdf(bestand As String, beveiliging As Global.C1.C1Preview.Export.PdfSecurityOptions)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New DejaVuLetters
            Dim pt = Function(mm As Single) mm * 72 / 25.4
            Using pdf As New PdfDocument
                pdf.Info.Title = If(DocumentInfo.Title, "")
                pdf.Info.Subject = If(DocumentInfo.Subject, "")
                For Each pagina In Opmaak()
                    Dim blad = pdf.AddPage
                    blad.Width = XUnit.FromMillimeter(Breedte)
                    blad.Height = XUnit.FromMillimeter(Hoogte)
                    Using g = XGraphics.FromPdfPage(blad)
                        For Each v In pagina.Where(Function(b) b.B > 0)
                            Dim vak As New XRect(pt(v.X), pt(v.Y), pt(v.B), pt(v.H))
                            If Not v.Achtergrond.IsEmpty Then g.DrawRectangle(New XSolidBrush(XColor.FromArgb(v.Achtergrond.ToArgb)), vak)
                            If v.Lijn IsNot Nothing Then g.DrawRectangle(New XPen(XColor.FromArgb(v.Lijn.Kleur.ToArgb), pt(v.Lijn.Breedte.Mm)), vak)
                            Dim letter As New XFont(v.Letter.Name, v.Letter.SizeInPoints, If(v.Letter.Bold, XFontStyleEx.Bold, XFontStyleEx.Regular))
                            Dim vorm = {XStringFormats.TopLeft, XStringFormats.TopCenter, XStringFormats.TopRight}(v.Uitlijning)
                            For i = 0 To v.Regels.Count - 1
                                If v.Regels(i) <> "" Then g.DrawString(v.Regels(i), letter, XBrushes.Black, New XRect(pt(v.X + v.Pad), pt(v.Y + v.Pad + i * v.RegelHoogte), pt(v.B - 2 * v.Pad), pt(v.RegelHoogte)), vorm)
                            Next
                        Next
                    End Using
                Next
                If beveiliging IsNot Nothing AndAlso Not String.IsNullOrEmpty(beveiliging.UserPassword) Then
                    With pdf.SecuritySettings
                        .UserPassword = beveiliging.UserPassword
                        .PermitModifyDocument = beveiliging.AllowEditContent
                        .PermitAnnotations = beveiliging.AllowEditAnnotations
                        .PermitExtractContent = beveiliging.AllowCopyContent
                    End With
                End If
                pdf.Save(bestand)
            End Using
        End Sub
    End Class

    ''' <summary>PDFsharp finds no system fonts on Linux: every family is set in DejaVu Sans
    ''' (Debian's fonts-dejavu-core).</summary>
    Friend Class DejaVuLetters
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return System.IO.File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/" & faceName & ".ttf")
        End Function
    End Class

End Namespace

Namespace C1.C1Preview.Export

    Public Class PdfSecurityOptions
        Public UserPassword As String
        Public AllowEditContent, AllowEditAnnotations, AllowCopyContent As Boolean
    End Class

    Public Class PdfExporter
        Public Document As C1PrintDocument
        Public ReadOnly Security As New PdfSecurityOptions
        ''' <summary>
        ''' ShowOptions is never read, so no export options dialog is shown, unlike ComponentOne.
        ''' </summary>
        Public ShowOptions As Boolean

        Public Sub Export(bestand As String)
            Document.SchrijfPdf(bestand, Security)
        End Sub
    End Class

    Public Class ExportProviders
        Public Class PdfExportProvider
            Public Shared Function NewExporter() As PdfExporter
                Return New PdfExporter
            End Function
        End Class
    End Class

End Namespace

Namespace C1.C1Pdf

    ''' <summary>Only placed on forms by their designers; nothing is called on it.</summary>
    Public Class C1PdfDocument
    End Class

End Namespace
