Imports C1.C1Report
Imports C1.C1Preview
Imports System.IO
Imports LogiSal
''' <summary>
''' Builds a print preview of a submitted wage tax return and lets the user print it, pick a
''' printer, save it as PDF or pass it on for email. On load the form styles the preview, has
''' LeesXML read the return named by AangifteZien, and then calls PrintDoc1. PrintDoc1 fills the
''' tag/label tables A to G and writes a heading block. Then, for each Inkomstenverhouding inside
''' TijdvakAangifte, it calls the PrintTabel methods in a fixed order, and it ends with the employer
''' table before generating the pages. The PrintTabel methods take no parameters: they read the
''' bounds Z1, Z2, TA1, TA2 and the counters that PrintDoc1 leaves in shared variables, so they only
''' work when called from its loop or right after it. Each value is found with ZoekInX and cut out
''' of Ber with Mid, and a tag that is not found prints as "*".
''' </summary>
Public Class FrmPrWebLA
    ''' <summary>
    ''' True from a Ctrl key-down until the matching key-up; FrmPrWebLA_MouseWheel zooms only while
    ''' this is set, so a plain wheel turn is left to the preview for scrolling.
    ''' </summary>
    Dim CtrlIsIn As Boolean
    ''' <summary>
    ''' Replaced in Load by the defaults from ReportFunctions.GetReportDefaultItems; the same object
    ''' then sets the margins and the header/footer of CP, so both use one set of report settings.
    ''' </summary>
    Dim reportItems As LogiSal.ReportLayOutItems = New LogiSal.ReportLayOutItems()
    Dim ReportFunctions As New LogiSal.ReportFunctions

    Dim SectT As Double
    ''' <summary>
    ''' Ber positions of opening and closing tags for the sector, collective return, Wgf and
    ''' correction blocks; PrintDoc1 and PrintTabelWerkgever both reassign them before each search,
    ''' so no value carries meaning between the two methods.
    ''' </summary>
    Dim D1, D2, D3, D4 As Integer
    ''' <summary>
    ''' Each of A to F pairs an XML tag in column 0 with its printed label in column 1; row 0 is
    ''' never filled or read, the loops run from 1 to the matching Aantal count, and the bound of 20
    ''' leaves room above the 14 rows used at most.
    ''' </summary>
    Dim A(20, 1) As String, AantalA As Integer
    Dim B(20, 1) As String, AantalB As Integer
    Dim C(20, 1) As String, AantalC As Integer
    Dim D(20, 1) As String, AantalD As Integer
    Dim E(20, 1) As String, AantalE As Integer
    Dim F(20, 1) As String, AantalF As Integer
    ''' <summary>
    ''' G holds the sector fund rows; unlike A to F it also fills row 0, but the table loop starts
    ''' at 1, so that row never reaches the page.
    ''' </summary>
    Dim G(6, 1) As String, AantalG As Integer
    ''' <summary>
    ''' NumIV value of the employment being printed, shown in the header row beside each section
    ''' title; stays empty when the tag is missing, so the header cell is then blank.
    ''' </summary>
    Dim FigID As String
    ''' <summary>
    ''' Count of Wgf blocks (at most three checked) plus correction blocks, built at the end of
    ''' PrintDoc1 and added to 38 in PrintTabelWerkgever.
    ''' </summary>
    Dim STel As Integer
    ''' <summary>
    ''' Width used for both columns of every table; PrintDoc1 sets it to 60mm before the first table
    ''' is built, so the tables cover 120 mm starting 20 mm from the left edge.
    ''' </summary>
    Dim KolomBreedte As String

    ''' <summary>
    ''' Resets the error context and restores the default cursor each time the form comes to the
    ''' front.
    ''' </summary>
    Private Sub FrmPrWebLA_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_Activated"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard handling for the preview: Enter acts as Tab, F1 and F2 open the help page, Ctrl is
    ''' tracked for wheel zoom, PageUp/PageDown scroll and the keypad plus/minus keys zoom.
    ''' </summary>
    Private Sub FrmPrWebLA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Sending a Tab moves focus to the next control; SuppressKeyPress stops the Enter
                ' itself from reaching the focused control, so a focused button is not pressed as
                ' well.
                SendKeys.Send("{TAB}") : e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' Both F1 and F2 open the same help page for this form.
                Help.ShowHelp(Me, "https://www.payroll-help.example/html/helpdesk/Loonaangifte.htm")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                ' The Ctrl press is swallowed so the focused control gets no key press for it; the
                ' flag is cleared again only in FrmPrWebLA_KeyUp.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One PageDown is 113 single scroll steps of the preview pane; PageUp below uses
                ' the same count, so both loops must change together to keep the two keys
                ' symmetric.
                For t1 = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For t1 = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Keys.Add and Keys.Subtract are the numeric keypad keys, so the plus and minus on
                ' the main keyboard do not zoom.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrWebLA_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            ' Only the Ctrl release matters here; other key releases leave the wheel-zoom flag as
            ' it is.
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the preview and fills it in a fixed order: preview buttons, form position and
    ''' margins first, then colours, page settings and document info, then the return is read and
    ''' PrintDoc1 adds the content. The margins must be set on CP before PrintDoc1 adds body
    ''' objects.
    ''' </summary>
    Private Sub FrmPrWebLA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ErBnaam = "" : Fase = 0
            ReportFunctions.SetPreviewControlButtons(Me.Prev)
            GetReportPosition(Me)
            ' The default report items are fetched before SetReportMargins, which applies them to
            ' CP.
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)
            ' Fase is set to a new number before each step, so when the Catch runs, Fase holds the
            ' last step reached.
            Fase = 123
            Dim KK, KL, KP As Integer
            ' The setting holds slash-separated segments such as "/KNO255/". With that value,
            ' InStr finds "/KNO" at 1, so KL = 4, which as a zero-based Substring start points at
            ' "2". The next "/" is found at 1-based position 8, so KP = 8, and the length is 8 - 4
            ' - 1 = 3, giving "255".
            Dim stt As String = instellingen.KnoppenHoofdmenu
            KL = InStr(stt, "/KNO") + 3 : KP = InStr(KL + 1, stt, "/")
            KK = ConvertToInt32(stt.Substring(KL, KP - KL - 1))
            ' When the KNO value is exactly 123456, the colour is instead read from the "/LOA"
            ' segment, parsed the same way.
            If KK = 123456 Then
                KL = InStr(stt, "/LOA") + 3 : KP = InStr(KL + 1, stt, "/")
                KK = ConvertToInt32(stt.Substring(KL, KP - KL - 1))
            End If

            ' FromOle reads the number as an OLE colour with red in the low byte, so 255 gives
            ' pure red; all six buttons get the same colour.
            Me.cmdPrint.BackColor = ColorTranslator.FromOle(KK)
            Me.cmdSetup.BackColor = ColorTranslator.FromOle(KK)
            Me.cmdPDF.BackColor = ColorTranslator.FromOle(KK)
            Me.cmdEmail.BackColor = ColorTranslator.FromOle(KK)
            Me.cmdTerug.BackColor = ColorTranslator.FromOle(KK)
            Me.CmdEinde.BackColor = ColorTranslator.FromOle(KK)

            ' Every panel and toolbar of the preview control is set to white so the whole window
            ' matches the white form background.
            Fase = 129 : Me.BackColor = Color.White
            Me.Prev.LeftToolStripPanel.BackColor = Color.White
            Me.Prev.PreviewNavigationPanel.BackColor = Color.White
            Me.Prev.PreviewOutlineView.BackColor = Color.White
            Me.Prev.PreviewPane.BackColor = Color.White
            Me.Prev.PreviewStatusText.BackColor = Color.White
            Me.Prev.PreviewStatusBar.BackColor = Color.White
            Me.Prev.PreviewTextSearchPanel.BackColor = Color.White
            Me.Prev.PreviewThumbnailView.BackColor = Color.White
            Me.Prev.RightToolStripPanel.BackColor = Color.White
            Me.Prev.TopToolStripPanel.BackColor = Color.White
            ' The toolbars are cast to PreviewToolBar to reach the ToolStrip behind each one,
            ' because the colour has to be set on that ToolStrip.
            Me.Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.Prev.BottomToolStripPanel.BackColor = Color.White
            Me.Prev.ContentPanel.BackColor = Color.White

            Fase = 711
            ' Title and subject are stored in the document information of CP.
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Loonaangifte voor handaangifte"
            ' ShrinkOversize scales only pages that are larger than the printable area; pages that
            ' fit are printed at their own size.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ShrinkOversize
            ' Portrait A4 is 210 mm wide, which leaves room for tables starting at X = 20mm with
            ' two 60 mm columns, so 140 mm in total.
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            ' The window title shows the current year, taken from Jaar.
            Me.Text = "Web-Loonaangifte " & Jaar

            Fase = 10
            ' The employee (ET) and employer (Wg) totals start from zero before this return is
            ' read.
            ETIngLbPh = 0 : ETPrWaoAof = 0 : ETPrWgaWhk = 0
            ETPrAwf = 0 : ETPrWgf = 0 : ETBijdrZvw = 0
            WgIngLbPh = 0 : WgPrWaoAof = 0 : WgPrWgaWhk = 0
            WgPrAwf = 0 : WgPrWgf = 0 : ETBijdrZvw = 0
            WgWghZvw = 0 : WgBijdrZvw = 0

            Fase = 106
            ' ErBnaam carries the name of the return to be read and is also the argument passed to
            ' LeesXML, so an error raised while reading reports that name.
            ErBnaam = AangifteZien
            ' The return must be read before PrintDoc1 runs, because every table is filled by
            ' searching what was read.
            LeesXML(ErBnaam, False)

            Fase = 110

            Fase = 212
            ' Load runs once per form instance, so the document is built only once and each print,
            ' PDF export or email reuses the same generated pages.
            PrintDoc1()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA-Load"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrWebLA_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            If CtrlIsIn Then
                ' A negative Delta is a wheel turn toward the user and zooms out; any other delta,
                ' including zero, zooms in.
                If e.Delta < 0 Then
                    Prev.PreviewPane.DoZoomOut()
                Else
                    Prev.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrWebLA_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' Fits the preview control to the new form size so the pages use the space gained or
            ' lost.
            ReportFunctions.SetPreviewControlSize(Me.Prev, Me)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(sender As System.Object, e As System.EventArgs) Handles cmdPDF.Click
        Try
            ' Default file name built from "Loonaangifte" and XmlAangTijdvak; ErBnaam is reused
            ' first as this name and later as the chosen path.
            Fase = 0 : ErBnaam = "Loonaangifte" & XmlAangTijdvak & ".pdf"

            Fase = 3
            ' With AddExtension and DefaultExt set, a name typed without an extension gets ".pdf"
            ' added, so "maart" is saved as "maart.pdf".
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            ' Opens in the folder held in WG(36) when that folder exists, and otherwise in the
            ' root of drive C.
            If IO.Directory.Exists(WG(36)) Then SaveFileDialog1.InitialDirectory = WG(36) Else SaveFileDialog1.InitialDirectory = "C:\"
            Fase = 5
            ' Cancelling the dialog writes nothing.
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Fase = 7 : ErBnaam = SaveFileDialog1.FileName
                Fase = 9
                ' Export writes the already generated pages, choosing the PDF format from the file
                ' extension that the dialog enforces.
                CP.Export(ErBnaam)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole preview document. It fills the tag tables and writes the heading texts. It
    ''' then walks every Inkomstenverhouding between the TijdvakAangifte tags, adding one page per
    ''' table, and finishes with the employer table and Generate. The bounds it leaves in Z1, Z2,
    ''' TA1 and TA2 are read by the PrintTabel methods.
    ''' </summary>
    Private Sub PrintDoc1()

        Try
            ErBnaam = "" : Fase = 0
            ' Set before any table is built, because every PrintTabel method reads it for both
            ' column widths.
            KolomBreedte = "60mm"

            A(1, 0) = "<Voorl>"
            A(1, 1) = "Voorletters"
            A(2, 0) = "<Voorv>"
            A(2, 1) = "Tussenvoegsels"
            A(3, 0) = "<SignNm>"
            A(3, 1) = "Achternaam"
            A(4, 0) = "<Gesl>"
            A(4, 1) = "Geslacht 1=M 2=V"
            A(5, 0) = "<Gebdat>"
            A(5, 1) = "Geboortedatum"
            A(6, 0) = "<SofiNr>"
            A(6, 1) = "BSN"
            A(7, 0) = "<PersNr>"
            A(7, 1) = "Personeelsnummer"
            A(8, 0) = "<Nat>"
            A(8, 1) = "Nationaliteit"
            A(9, 0) = "<NumIV>"
            A(9, 1) = "Nummer Inkomstenverhouding"
            ' Each Aantal value is the last filled row of its table; the table built from it has
            ' one more row, because row 0 is the header.
            AantalA = 9

            B(1, 0) = "<Str>"
            B(1, 1) = "Straat"
            B(2, 0) = "<HuisNr>"
            B(2, 1) = "Huisnummer"
            B(3, 0) = "<HuisNrToev>"
            B(3, 1) = "Toevoeging huisnr"
            B(4, 0) = "<Pc>"
            B(4, 1) = "Postcode"
            B(5, 0) = "<Woonpl>"
            B(5, 1) = "Woonplaats"
            AantalB = 5

            C(1, 0) = "<DatAanv>"
            C(1, 1) = "Begindatum Inkomstenverhouding"
            C(2, 0) = "<DatEind>"
            C(2, 1) = "Einddatum Inkomstenverhouding"
            C(3, 0) = "<SrtIV>"
            C(3, 1) = "Loonkode (soort ink.verh.) "
            C(4, 0) = "<CdAard>"
            C(4, 1) = "Code dienstbetrekking (aard)"
            C(5, 0) = "<CdAard>"
            C(5, 1) = "Code dienstbetrekking (aard)"
            C(6, 0) = "<CdBepTd>"
            C(6, 1) = "Soort contract (on)bepaald"
            C(7, 0) = "<CAO>"
            C(7, 1) = "Cao"
            C(8, 0) = "<CdAGH>"
            C(8, 1) = "Code premiecckorting (agh)"
            C(9, 0) = "<CdZvw>"
            C(9, 1) = "Code Zorgverzekeringswet"
            C(10, 0) = "<LbTab>"
            C(10, 1) = "Code loonbelastingtabel"
            C(11, 0) = "<AantSV>"
            C(11, 1) = "Aantal SV dagen"
            C(12, 0) = "<AantVerlU>"
            C(12, 1) = "Aantal verloonde uren"
            C(13, 0) = "<Ctrctln>"
            C(13, 1) = "Contractloon"
            C(14, 0) = "<AantCtrcturenPWk>"
            C(14, 1) = "Contract uren per week"
            AantalC = 14

            ' D mixes indicator flags with the incidental income reduction code and is printed as
            ' the second employment page.
            D(1, 0) = "<IndSA03>"
            D(1, 1) = "Indicatie vervoer door werkgever"
            D(2, 0) = "<IndLhKort>"
            D(2, 1) = "Indicatie Loonheffingkorting"
            D(3, 0) = "<IndWAO>"
            D(3, 1) = "Verzekerd WAO"
            D(4, 0) = "<IndWW>"
            D(4, 1) = "Verzekerd WW"
            D(5, 0) = "<IndZW>"
            D(5, 1) = "Verzekerd ZW"
            D(6, 0) = "<IndVakBn>"
            D(6, 1) = "Ind. vakantiebon"
            D(7, 0) = "<IndSA71>"
            D(7, 1) = "Inbegrepen AOW alleenst."
            D(8, 0) = "<IndSA72>"
            D(8, 1) = "Inbegrepen Wajong uitk."
            D(9, 0) = "<IndSA43>"
            D(9, 1) = "Ind. lening werkgever"
            D(10, 0) = "<CdIncInkVerm>"
            D(10, 1) = "Code incidentele ink. vermindering"
            AantalD = 10

            ' E holds wage amounts and car-related values for the LOON table, which is printed
            ' right-aligned.
            E(1, 0) = "<LnInGld>"
            E(1, 1) = "Loon in geld"
            E(2, 0) = "<LnOwrk>"
            E(2, 1) = "Loon uit overwerk"
            E(3, 0) = "<LnTabBB>"
            E(3, 1) = "Loon bijzondere tabel"
            E(4, 0) = "<WrdLn>"
            E(4, 1) = "Waarde loon niet in geld (natura)"
            E(5, 0) = "<OpgRchtVakBsl>"
            E(5, 1) = "Vakantiegeld reservering"
            E(6, 0) = "<VakBsl>"
            E(6, 1) = "Vakantiegeld"
            E(7, 0) = "<OpgRchtExtrSal>"
            E(7, 1) = "Extra salaris reservering"
            E(8, 0) = "<ExtrSal>"
            E(8, 1) = "Extra Salaris"
            E(9, 0) = "<Reisk>"
            E(9, 1) = "Reiskosten"
            E(10, 0) = "<LvLpReg>"
            E(10, 1) = "Levensloop premie"
            E(11, 0) = "<WrdPrGebrAut>"
            E(11, 1) = "Waarde Prive gebruik auto"
            E(12, 0) = "<WrknBijdrAut>"
            E(12, 1) = "Eigen bijdrage auto"
            E(13, 0) = "<CdRdnGnBijt>"
            E(13, 1) = "Code reden geen bijt. auto"
            E(14, 0) = "<VerstrAanv>"
            E(14, 1) = "Aanvulling arbeidsongeschiktheid"
            AantalE = 14

            ' F holds the premium, contribution and tax values for the PREMIES table.
            F(1, 0) = "<LnSv>"
            F(1, 1) = "SVW-loon"
            F(2, 0) = "<PrAWF>"
            F(2, 1) = "Premie Awf Werkloosheid"
            F(3, 0) = "<PrUFO>"
            F(3, 1) = "Premie Ufo"
            F(4, 0) = "<PrWAOAof>"
            F(4, 1) = "Premie WaoAof Basis"
            F(5, 0) = "<PrGediffWhk>"
            F(5, 1) = "Premie Whk"
            F(6, 0) = "<BijdrZvw>"
            F(6, 1) = "Bijdrage Zvw"
            F(7, 0) = "<WghZvw>"
            F(7, 1) = "Werkgeververg. Zvw"
            F(8, 0) = "<LnLbPh>"
            F(8, 1) = "Loon voor de Loonheffing"
            F(9, 0) = "<IngLbPh>"
            F(9, 1) = "Ingehouden Loonheffing"

            F(10, 0) = "<VerrArbKrt>"
            F(10, 1) = "Arbeidskorting"
            F(11, 0) = "<IndTijdHk>"
            F(11, 1) = "Indicatie THK"
            F(12, 0) = "<BedrZdAftr>"
            F(12, 1) = "Zeedagenaftrek"
            AantalF = 12

            ' Only rows 1 to AantalG are printed, so the "<PrWGF>" entry in row 0 never appears.
            G(0, 0) = "<PrWGF>"
            G(0, 1) = "Premie Sectorfonds"
            G(1, 0) = "<DatAanv>"
            G(1, 1) = "Begindatum"
            G(2, 0) = "<DatEind>"
            G(2, 1) = "Einddatum"
            G(3, 0) = "<Sect>"
            G(3, 1) = "Sector"
            G(4, 0) = "<RisGrp>"
            G(4, 1) = "Risicopremiegroep"
            G(5, 0) = "<PrLnPrSectFnds>"
            G(5, 1) = "Premieloon"
            G(6, 0) = "<PrWgf>"
            G(6, 1) = "Premie"
            ' With AantalG = 6 the sector table has seven rows: the header and six values.
            AantalG = 6

            ' SectT starts at zero for each build of the document.
            Fase = 8 : SectT = 0

            Fase = 10 : Oude = "Geen LH nummer aangetroffen in bestand"
            Dim Lhnr As Int32 = ZoekInX("<LhNr>", 1, BerLaatste)
            If Lhnr > 0 Then
                Oude = Mid(Ber(Lhnr), P1, P2 - P1)
            End If
            ' With millimetres as the default unit, a bare number in a position also means
            ' millimetres; the position strings here carry "mm" explicitly as well.
            CP.DefaultUnit = UnitTypeEnum.Mm

            Fase = 5
            ' These bounds are searched again before each use below, so later code does not depend
            ' on this first search.
            TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)

            ' The header and footer are built from Kop as prepared by GetHeaderFooterGegevens and
            ' applied to CP before the body is filled.
            Fase = 7 : GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)

            ' The first body text is placed at a fixed 30 mm from the top; every later object uses
            ' "prev.bottom + n", so each one sits below the body child added just before it, and
            ' the order of the Add calls is the order on the page.
            Dim Txt = New RenderText(CP)
            With Txt
                .Y = "30mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Specificatie loonaangifte"
            End With
            CP.Body.Children.Add(Txt)

            Dim T1 = New C1.C1Preview.RenderText(CP)
            With T1
                ' The employer line sits 4 mm below the heading and shows WgNr, WG(1) and WG(12).
                .Y = "prev.bottom + 4mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Werkgever " & WgNr & " " & WG(1) & "  Lbnr: " & WG(12)
            End With
            CP.Body.Children.Add(T1)

            Fase = 13
            TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
            ' A missing TijdvakAangifte only produces a message box; building the document carries
            ' on after it.
            If TA1 = 0 Or TA2 = 0 Then
                Fase = 15 : MsgBox("GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN.") : Fase = 801
            End If

            Fase = 17
            ' Geef informatie over tijdvak
            Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
            ' Both period dates are searched only inside the TijdvakAangifte block.
            Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
            Oude = "Geen tijdvak gevonden."
            ' The period line needs both dates; if either is missing, the text "Geen tijdvak
            ' gevonden." is printed instead.
            If Z1 > 0 And Z2 > 0 Then
                Oude = "Tijdvak :" & Mid(Ber(Z1), P1, P2 - P1) & " tm " & Mid(Ber(Z2), P1, P2 - P1)
            End If
            Dim T2 = New C1.C1Preview.RenderText(CP)
            With T2
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = Oude
            End With
            CP.Body.Children.Add(T2)


            ' Bericht gevonden
            Fase = 19
            ' Both the contact person line and the phone line are added only when a Bericht block
            ' exists; inside it, a missing tag still gives a "Geen ..." line, so the layout stays
            ' the same.
            TA1 = ZoekInX("<Bericht>", 1, BerLaatste)
            TA2 = ZoekInX("</Bericht>", TA1, BerLaatste)
            If TA1 = 0 Or TA2 = 0 Then
            Else
                Fase = 31
                Z1 = ZoekInX("<ContPers>", TA1, TA2)
                Oude = "Geen contactpersoon gevonden."
                If Z1 > 0 Then
                    Oude = "Contactpersoon :" & Mid(Ber(Z1), P1, P2 - P1)
                End If
                Dim S3 = New C1.C1Preview.RenderText(CP)
                With S3
                    .Y = "prev.bottom + 2mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = Oude
                End With
                CP.Body.Children.Add(S3)
                Z1 = ZoekInX("<TelNr>", TA1, TA2)
                Oude = "Geen telnr gevonden."
                If Z1 > 0 Then
                    Oude = "Telnr :" & Mid(Ber(Z1), P1, P2 - P1)
                End If
                Dim T4 = New C1.C1Preview.RenderText(CP)
                With T4
                    .Y = "prev.bottom + 2mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = Oude
                End With
                CP.Body.Children.Add(T4)
            End If

            Fase = 41
            ' The bounds are searched again here because TA1 and TA2 were overwritten by the
            ' Bericht search above.
            TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
            ' Starting Z2 at TA1 - 1 makes the first search begin at TA1. Each later search begins
            ' one entry after the previous closing tag. For example, with TA1 = 10 and a first
            ' employment from 12 to 80, the next search starts at 81.
            Z2 = TA1 - 1
            Z1 = 0
            Do While Z1 < TA2
                Z1 = ZoekInX("<Inkomstenverhouding", Z2 + 1, TA2)
                Z2 = ZoekInX("</Inkomstenverhouding", Z1, TA2)
                ' The loop ends as soon as no further opening or closing tag is found, so an
                ' employment without its closing tag is not printed.
                If Z1 = 0 Or Z2 = 0 Then Exit Do
                ' Each PrintTabel method reads Z1 and Z2 as the bounds of this employment. This
                ' call order is the page order, and each table forces a page break after itself,
                ' so every section starts on a new page.
                PrintTabelPersoonsgegevens()
                PrintTabelAdresgegevens()
                PrintTabelDienstbetrekking1()
                PrintTabelDienstbetrekking2()
                PrintTabelLoon()
                PrintTabelPremies()
                ' The sector table is added only when this employment contains a SectorRisicogroep
                ' block.
                D1 = ZoekInX("<SectorRisicogroep", Z1, Z2)
                D2 = ZoekInX("</SectorRisicogroep", Z1, Z2)
                If D1 > 0 And D2 > 0 Then
                    PrintTabelSector()
                End If
            Loop
            STel = 0
            ' Counting starts from the Z1 and Z2 that remain after the loop; each later Wgf search
            ' starts at the previous closing tag D4, so up to three successive blocks are counted.
            D1 = ZoekInX("<CollectieveAangifte", Z1, Z2)
            D2 = ZoekInX("</CollectieveAangifte", Z1, Z2)
            D3 = ZoekInX("<Wgf>", D1, D2)
            D4 = ZoekInX("</Wgf>", D1, D2)
            If D3 <> 0 And D4 <> 0 Then STel = STel + 1
            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then STel = STel + 1
            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then STel = STel + 1
            ' Corrections are counted over the whole TijdvakAangifte block. Each opening tag is
            ' searched from the previous closing position, and each closing tag from one entry
            ' past it, so every pair is counted once.
            D2 = TA1
            Do
                D1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", D2, TA2)
                D2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", D2 + 1, TA2)
                If D1 = 0 Or D2 = 0 Then Exit Do
                STel = STel + 1
            Loop

            ' The employer table comes last and has no page break after it, so the document ends
            ' on it.
            PrintTabelWerkgever()

            ' Generate lays out all body children into pages; it must run after the last Add, or
            ' the preview would lack the objects added later.
            CP.Generate()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - MaakDoc1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the personal details page for the employment between Z1 and Z2, with FigID in the
    ''' header row beside the title.
    ''' </summary>
    Sub PrintTabelPersoonsgegevens()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T10 = New C1.C1Preview.RenderTable(CP)
            ' For A, ZZ1 = 9 and K = 1, so S01 is dimensioned (9, 1): ten rows of two columns, row
            ' 0 holding the title.
            Dim ZZ1 = AantalA, K = 1
            Dim S01(ZZ1, K) As String

            S01(0, 0) = "PERSOONSGEGEVENS WERKNEMER"
            S01(0, 1) = FigID
            For Z4 = 1 To AantalA
                ' The search is limited to this employment, and the first match between Z1 and Z2
                ' is used.
                Z3 = ZoekInX(A(Z4, 0), Z1, Z2)
                ' "*" marks a tag that is not present in this employment.
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S01(Z4, 0) = A(Z4, 1) : S01(Z4, 1) = Oude
            Next

            With T10
                ' The page break after the table puts the next section on a fresh page.
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                ' Placed 7 mm below the previous body child.
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                ' When the 17th character of WG(40) is anything other than "1", the header row
                ' gets a light gray background; with "1" it stays white.
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                ' GrowOnly lets a row grow taller when its text needs more room, but never shrink.
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                ' Row 0 is marked as a page header, so it repeats at the top of each page the
                ' table runs onto.
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                ' Copies the array into the table cell by cell, giving ZZ1 + 1 rows and two
                ' columns.
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S01(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T10)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelPersoonsgegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the address page: the same layout as the personal details page, filled from B, so it
    ''' has six rows including the header.
    ''' </summary>
    Sub PrintTabelAdresgegevens()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T11 = New C1.C1Preview.RenderTable(CP)
            Dim ZZ1 = AantalB, K = 1
            Dim S02(ZZ1, K) As String

            S02(0, 0) = "ADRESGEGEVENS WERKNEMER"
            S02(0, 1) = FigID
            For Z4 = 1 To AantalB
                Z3 = ZoekInX(B(Z4, 0), Z1, Z2)
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S02(Z4, 0) = B(Z4, 1) : S02(Z4, 1) = Oude
            Next

            With T11
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S02(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T11)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelAdresgegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the first employment page from C, including start and end dates, codes, days, hours and
    ''' contract wage.
    ''' </summary>
    Sub PrintTabelDienstbetrekking1()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T12 = New C1.C1Preview.RenderTable(CP)
            Dim ZZ1 = AantalC, K = 1
            Dim S03(ZZ1, K) As String

            S03(0, 0) = "DIENSTBETREKKING 1/2" : S03(0, 1) = FigID
            For Z4 = 1 To AantalC
                ' The end date is searched only from Z1 up to five entries past the position just
                ' found for the start date (C(1) comes right before it). For example, a start date
                ' at Ber(120) limits the search to Z1..125, so a DatEind further down in the same
                ' employment, such as one inside a sector block, is not taken.
                If C(Z4, 0) = "<DatEind>" Then
                    Z3 = ZoekInX(C(Z4, 0), Z1, Z3 + 5)
                Else
                    ' Every other tag is searched across the whole employment range.
                    Z3 = ZoekInX(C(Z4, 0), Z1, Z2)
                End If
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S03(Z4, 0) = C(Z4, 1) : S03(Z4, 1) = Oude
            Next

            With T12
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S03(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T12)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelDienstbetrekking1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the second employment page from D. D contains no "&lt;DatEind&gt;", so the narrowed
    ''' search never applies here and every tag is searched from Z1 to Z2.
    ''' </summary>
    Sub PrintTabelDienstbetrekking2()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T12 = New C1.C1Preview.RenderTable(CP)
            Dim ZZ1 = AantalD, K = 1
            Dim S03(ZZ1, K) As String

            ' The title marks this as page two of the employment details, following the table
            ' added by PrintTabelDienstbetrekking1.
            S03(0, 0) = "DIENSTBETREKKING 2/2" : S03(0, 1) = FigID
            For Z4 = 1 To AantalD
                If D(Z4, 0) = "<DatEind>" Then
                    Z3 = ZoekInX(D(Z4, 0), Z1, Z3 + 5)
                Else
                    Z3 = ZoekInX(D(Z4, 0), Z1, Z2)
                End If
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S03(Z4, 0) = D(Z4, 1) : S03(Z4, 1) = Oude
            Next

            With T12
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S03(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T12)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelDienstbetrekking2"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the wage page from E, with the whole table right-aligned so the amounts line up.
    ''' </summary>
    Sub PrintTabelLoon()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T13 = New C1.C1Preview.RenderTable(CP)
            Dim ZZ1 = AantalE, K = 1
            Dim S04(ZZ1, K) As String

            S04(0, 0) = "LOON" : S04(0, 1) = FigID
            For Z4 = 1 To AantalE
                Z3 = ZoekInX(E(Z4, 0), Z1, Z2)
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S04(Z4, 0) = E(Z4, 1) : S04(Z4, 1) = Oude
            Next

            With T13
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                ' Right alignment applies to both columns, labels included.
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S04(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T13)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelLoon"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the premium page from F: thirteen rows including the header, also right-aligned.
    ''' </summary>
    Sub PrintTabelPremies()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T14 = New C1.C1Preview.RenderTable(CP)
            Dim ZZ1 = AantalF, K = 1
            Dim S05(ZZ1, K) As String

            S05(0, 0) = "PREMIES"
            S05(0, 1) = FigID
            For Z4 = 1 To AantalF
                Z3 = ZoekInX(F(Z4, 0), Z1, Z2)
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S05(Z4, 0) = F(Z4, 1) : S05(Z4, 1) = Oude
            Next

            With T14
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S05(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T14)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelPremies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the sector fund page from G; PrintDoc1 calls it only when this employment has a
    ''' SectorRisicogroep block.
    ''' </summary>
    Sub PrintTabelSector()
        Try
            Fase = 0 : ErBnaam = EmpNr

            ' Geef informatie over werknemer
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            FigID = ""
            If Z3 <> 0 Then
                FigID = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Dim T14 = New C1.C1Preview.RenderTable(CP)
            Dim ZZ1 = AantalG, K = 1
            Dim S06(ZZ1, K) As String

            S06(0, 0) = "PREMIE SECTORFONDS"
            S06(0, 1) = FigID
            For Z4 = 1 To AantalG
                ' The lookups are narrowed to the sector block held in D1 and D2; each tag is
                ' searched within that block, and the first match is used.
                Z3 = ZoekInX(G(Z4, 0), D1, D2)
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S06(Z4, 0) = G(Z4, 1) : S06(Z4, 1) = Oude
            Next

            With T14
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S06(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T14)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelPremies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the employer totals table. Row by row it collects the collective return totals, up to
    ''' four Wgf blocks, the reductions, withheld tax, the amount to pay, every correction of an
    ''' earlier period and the grand total. Rows are counted in H, so the table size follows what
    ''' was found.
    ''' </summary>
    Sub PrintTabelWerkgever()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim T14 = New C1.C1Preview.RenderTable(CP)
            Dim H As Integer = 0, K = 1
            ' A fixed buffer of 1001 rows; H marks the last row written, and only rows 0 to H are
            ' copied into the table.
            Dim S07(1000, 2) As String
            Dim ZZ1 As Integer = 38 + STel

            ' The collective block is searched within the Z1..Z2 range that PrintDoc1 leaves after
            ' its loops.
            D1 = ZoekInX("<CollectieveAangifte", Z1, Z2)
            D2 = ZoekInX("</CollectieveAangifte", Z1, Z2)
            Z3 = ZoekInX("<TotLnSV>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            ' H is raised before each write, so row 0 stays free for the "WERKGEVER" header set
            ' further down.
            H = H + 1 : S07(H, 0) = "Totaal SVW-loon" : S07(H, 1) = Oude
            Z3 = ZoekInX("<TotLnLbPh>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal loon voor de loonheffing" : S07(H, 1) = Oude
            Z3 = ZoekInX("<PrLnUFO>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal premieloon Ufo" : S07(H, 1) = Oude
            Z3 = ZoekInX("<TotWghZvw>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal werkgeversverg. Zvw" : S07(H, 1) = Oude
            ' For each Wgf block, a row is added only for a tag that is present; unlike the fixed
            ' totals, a missing tag here gives no "*" row.
            D3 = ZoekInX("<Wgf>", D1, D2)
            D4 = ZoekInX("</Wgf>", D1, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Risicopremiegroep" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Premieloon Sectorpr" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Sectorpremie" : S07(H, 1) = Oude
                End If
            End If
            ' The next Wgf block is searched from the previous closing tag D4, so the four checks
            ' walk through successive blocks.
            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Risicopremiegroep" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Premieloon Sectorpr" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Sectorpremie" : S07(H, 1) = Oude
                End If
            End If
            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Risicopremiegroep" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Premieloon Sectorpr" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Sectorpremie" : S07(H, 1) = Oude
                End If
            End If
            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Risicopremiegroep" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Premieloon Sectorpr" : S07(H, 1) = Oude
                End If
                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                    H = H + 1 : S07(H, 0) = "Sectorpremie" : S07(H, 1) = Oude
                End If
            End If
            ' These totals always get a row, with "*" when the tag is missing, so their place in
            ' the table stays fixed.
            Z3 = ZoekInX("<PrAWF>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal premie WW-Awf" : S07(H, 1) = Oude
            Z3 = ZoekInX("<PrWAOAof>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal basispremie WAO" : S07(H, 1) = Oude
            Z3 = ZoekInX("<TotPrGediffWhk>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal Whk" : S07(H, 1) = Oude
            ' A blank row separates the groups of totals.
            H = H + 1 : S07(H, 0) = " " : S07(H, 1) = " "
            Z3 = ZoekInX("<EHPubUitk>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Eindh Publ uitkeringen" : S07(H, 1) = Oude
            Z3 = ZoekInX("<EHVUT>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Eindh Vut en pensioen" : S07(H, 1) = Oude
            Z3 = ZoekInX("<EhOvsFrfWrkkstrg>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Eindh Werkkostenreg" : S07(H, 1) = Oude
            Z3 = ZoekInX("<EHGebrAuto>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Eindh Bestelauto" : S07(H, 1) = Oude
            H = H + 1 : S07(H, 0) = " " : S07(H, 1) = " "
            Z3 = ZoekInX("<AVZeev>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Afdrachtverm Zeevaart" : S07(H, 1) = Oude
            Z3 = ZoekInX("<VrlAVSO>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Afdrachtverm Speur en Ontw." : S07(H, 1) = Oude
            H = H + 1 : S07(H, 0) = " " : S07(H, 1) = " "
            Z3 = ZoekInX("<IngLbPh>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Ingehouden loonheffing" : S07(H, 1) = Oude
            H = H + 1 : S07(H, 0) = " " : S07(H, 1) = " "
            Z3 = ZoekInX("<TotTeBet>", D1, D2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal te betalen" : S07(H, 1) = Oude
            H = H + 1 : S07(H, 0) = " " : S07(H, 1) = " "

            ' Walks the corrections of earlier periods over the whole TijdvakAangifte block, the
            ' same way the count in PrintDoc1 does, adding one row per correction.
            D2 = TA1
            Do
                D1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", D2, TA2)
                D2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", D2 + 1, TA2)
                If D1 = 0 Or D2 = 0 Then Exit Do
                Oude = ""
                Z3 = ZoekInX("<DatAanvTv>", D1, D2)
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                Z3 = ZoekInX("<DatEindTv>", D1, D2)
                ' The row label reads "Corr <start> tm <end>"; without DatEindTv, the label is
                ' only the start date, or empty if that is missing too.
                If Z3 <> 0 Then Oude = "Corr " & Oude & " tm " & Mid(Ber(Z3), P1, P2 - P1)
                H = H + 1 : S07(H, 0) = Oude
                Z3 = ZoekInX("<Saldo>", D1, D2)
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                S07(H, 1) = Oude
            Loop
            H = H + 1 : S07(H, 0) = " " : S07(H, 1) = " "

            ' The grand total is searched across the whole TijdvakAangifte block, not only the
            ' collective block.
            Z3 = ZoekInX("<TotGen>", TA1, TA2)
            Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
            H = H + 1 : S07(H, 0) = "Totaal generaal" : S07(H, 1) = Oude

            ' ZZ1 is set to H, so the table gets exactly the rows written; the earlier 38 + STel
            ' value is not used for sizing.
            ZZ1 = H : K = 1
            ' Header row with the title only; the second column stays empty.
            S07(0, 0) = "WERKGEVER" : S07(0, 1) = ""
            With T14
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                ' Alignment is set per column, so labels stay left and amounts right, unlike the
                ' other tables, which align the whole table one way.
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = KolomBreedte
                .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                Dim i1, j1 As Integer
                For j1 = 0 To ZZ1
                    For i1 = 0 To K
                        .Cells(j1, i1).Text = S07(j1, i1)
                    Next
                Next
            End With
            CP.Body.Children.Add(T14)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelWerkgever"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Closes the form; the generated document goes with it.
    ''' </summary>
    Private Sub cmdTerug_Click(sender As System.Object, e As System.EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - cmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the document to a PDF file, records it as an attachment in a mail list for the
    ''' current login, and then starts LogiMail.exe with that login name.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As System.Object, e As System.EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim bestand As String
            Dim MailLijst As List(Of LogiSal.objMailGegevens) = New List(Of LogiSal.objMailGegevens)()
            Dim objMail As LogiSal.objMailGegevens = New LogiSal.objMailGegevens()

            Fase = 10
            ' A fixed file name inside the Pad and WgNr folder, so every send from this employer
            ' uses the same file.
            bestand = Pad & WgNr & "\LMail" & WgNr & "WebLA.pdf"
            ' The export runs first, so the attachment file exists before CheckBijlages and
            ' WriteFile are called.
            CP.Export(bestand, True)

            ' The mail goes to the address held in WG(10).
            objMail.Email = WG(10)
            objMail.Onderwerp = "Details webloonaangifte"
            ' The body reuses the subject in lower case, so it reads "Bijgaand uw details
            ' webloonaangifte".
            objMail.BodyTekst = "Bijgaand uw " & objMail.Onderwerp.ToLower
            objMail.listAttachments.Add(bestand)
            objMail.CheckBijlages()
            MailLijst.Add(objMail)
            ' The mail list is written for the current login before LogiMail.exe is started with
            ' the same login name, so the list is in place when that process starts.
            objMail.WriteFile(MailLijst, objMail.eOptie.teMail, gebruiker.loginNaam)

            Fase = 30 : ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa-cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the generated document. The wait cursor and the disabled button stop a second click
    ''' while printing, and Refresh paints both changes before CP.Print blocks the form.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrwebLa - CmdPrint_Click"
            ErPres()
        Finally
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Shows the print dialog for CP so the user can choose a printer and its settings, with the
    ''' same wait cursor and disabled button as the print button.
    ''' </summary>
    Private Sub cmdSetup_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetup.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrwebLa - CmdSetup_Click"
            ErPres()
        Finally
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        End Try
    End Sub

    Private Sub CmdEinde_Click(sender As System.Object, e As System.EventArgs) Handles CmdEinde.Click

    End Sub

End Class
